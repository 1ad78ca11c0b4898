Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.DorreLio.ShippingPortal.FrmMain
        End Sub

    End Class

End Namespace
