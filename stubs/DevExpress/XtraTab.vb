' Stand-in for the DevExpress XtraTab XtraTabControl and XtraTabPage, which no registry serves:
' built on the WinForms TabControl and TabPage, with owner-drawn headers for the header font.
Imports DevExpress.Utils

Namespace DevExpress.XtraTab

    ''' <summary>
    ''' A TabControl whose header font comes from AppearancePage.Header; the pages keep the
    ''' control's own font, so the controls on them are not affected.
    ''' </summary>
    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize

        Private mSelectedTabPage As XtraTabPage

        Public Sub New()
            AddHandler Me.AppearancePage.Header.Changed, AddressOf Header_Changed
        End Sub

        Public ReadOnly Property AppearancePage As New PageAppearance

        ''' <summary>The shown page; one set before it is added is shown once it is.</summary>
        Public Property SelectedTabPage As XtraTabPage
            Get
                Return If(TryCast(Me.SelectedTab, XtraTabPage), mSelectedTabPage)
            End Get
            Set(value As XtraTabPage)
                mSelectedTabPage = value
                If value IsNot Nothing AndAlso Me.TabPages.Contains(value) Then Me.SelectedTab = value
            End Set
        End Property

        ''' <summary>Sizes the headers to the widest caption in the header font, or restores the default headers.</summary>
        Friend Sub UpdateHeaders()
            Dim headerFont As Font = Me.AppearancePage.Header.GetFont(Nothing)
            If headerFont Is Nothing Then
                Me.DrawMode = TabDrawMode.Normal
                Me.SizeMode = TabSizeMode.Normal
                Return
            End If

            Dim width As Integer = 40
            For Each page As TabPage In Me.TabPages
                width = Math.Max(width, TextRenderer.MeasureText(page.Text, headerFont).Width + 16)
            Next
            Me.DrawMode = TabDrawMode.OwnerDrawFixed
            Me.SizeMode = TabSizeMode.Fixed
            Me.ItemSize = New Size(width, headerFont.Height + 8)
        End Sub

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            Dim headerFont As Font = If(Me.AppearancePage.Header.GetFont(Nothing), Me.Font)
            Dim back As Color = If(e.Index = Me.SelectedIndex, SystemColors.Window, SystemColors.Control)
            Using brush As New SolidBrush(back)
                e.Graphics.FillRectangle(brush, e.Bounds)
            End Using
            TextRenderer.DrawText(e.Graphics, Me.TabPages(e.Index).Text, headerFont, e.Bounds, Me.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            MyBase.OnDrawItem(e)
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If e.Control Is mSelectedTabPage Then Me.SelectedTab = mSelectedTabPage
            UpdateHeaders()
        End Sub

        Private Sub Header_Changed(sender As Object, e As EventArgs)
            UpdateHeaders()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If mSelectedTabPage IsNot Nothing AndAlso Me.TabPages.Contains(mSelectedTabPage) Then Me.SelectedTab = mSelectedTabPage
            UpdateHeaders()
        End Sub
    End Class

    ''' <summary>A TabPage whose Text is its tab's caption.</summary>
    Public Class XtraTabPage
        Inherits TabPage

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Dim owner As XtraTabControl = TryCast(Me.Parent, XtraTabControl)
            If owner IsNot Nothing Then owner.UpdateHeaders()
        End Sub
    End Class

    Public Class PageAppearance
        Public ReadOnly Property Header As New AppearanceObject
    End Class

End Namespace
