Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.DorreLio.ShippingPortal.FrmMain
        End Sub

        ' GDI+ text rendering: Mono's TextRenderer measures the AutoSize labels too short to draw their text.
        Protected Overrides Function OnInitialize(commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Boolean
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(True)
            Return MyBase.OnInitialize(commandLineArgs)
        End Function

    End Class

End Namespace
