' Stand-in for the maker's large-print message box (NorthernApex.Windows.Forms.BigMessageBox),
' which no registry serves: a small form of its own, shown modally, so it is listed in
' Application.OpenForms while open.
Namespace NorthernApex.Windows.Forms

    Public NotInheritable Class BigMessageBox

        Private Sub New()
        End Sub

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon,
                                    defaultButton As MessageBoxDefaultButton, Optional owner As IWin32Window = Nothing) As DialogResult
            Using box As New BigMessageBoxForm(text, caption, buttons, icon, defaultButton, owner IsNot Nothing)
                Return box.ShowDialog(owner)
            End Using
        End Function

    End Class

    Friend Class BigMessageBoxForm
        Inherits Form

        Private Const Gap As Integer = 20
        Private Const MaxTextWidth As Integer = 700

        Public Sub New(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon,
                       defaultButton As MessageBoxDefaultButton, hasOwner As Boolean)
            Me.Text = caption
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False
            TopMost = True
            StartPosition = If(hasOwner, FormStartPosition.CenterParent, FormStartPosition.CenterScreen)

            Dim left As Integer = Gap
            Dim picture As Image = IconImage(icon)
            If picture IsNot Nothing Then
                Controls.Add(New PictureBox With {.Image = picture, .SizeMode = PictureBoxSizeMode.AutoSize, .Location = New Point(Gap, Gap)})
                left += picture.Width + Gap
            End If

            Dim messageFont As New Font("Arial", 18.0F)
            Dim textSize As Size = TextRenderer.MeasureText(If(text, ""), messageFont, New Size(MaxTextWidth, 0), TextFormatFlags.WordBreak)
            Dim lblMessage As New Label With {.Name = "lblMessage", .Text = text, .Font = messageFont, .UseMnemonic = False,
                                              .AutoSize = False, .Location = New Point(left, Gap),
                                              .Size = New Size(textSize.Width + 10, textSize.Height + 10)}
            Controls.Add(lblMessage)

            Dim buttonList As New List(Of Button)
            For Each pair As KeyValuePair(Of String, DialogResult) In ButtonsFor(buttons)
                buttonList.Add(New Button With {.Text = pair.Key, .DialogResult = pair.Value, .Font = New Font("Arial", 14.0F),
                                                .Size = New Size(140, 50)})
            Next

            Dim contentHeight As Integer = Math.Max(lblMessage.Bottom, If(picture Is Nothing, 0, Gap + picture.Height))
            Dim buttonsWidth As Integer = buttonList.Count * 140 + (buttonList.Count - 1) * 10
            Dim width As Integer = Math.Max(lblMessage.Right, buttonsWidth + Gap) + Gap
            Dim x As Integer = width - Gap - buttonsWidth
            For Each b As Button In buttonList
                b.Location = New Point(x, contentHeight + Gap)
                Controls.Add(b)
                x += 150
            Next
            ClientSize = New Size(width, contentHeight + Gap + 50 + Gap)

            Dim index As Integer = If(defaultButton = MessageBoxDefaultButton.Button3, 2, If(defaultButton = MessageBoxDefaultButton.Button2, 1, 0))
            If index >= buttonList.Count Then index = 0
            AcceptButton = buttonList(index)
            ActiveControl = buttonList(index)
            Dim cancel As Button = buttonList.FirstOrDefault(Function(b) b.DialogResult = DialogResult.Cancel)
            If cancel Is Nothing Then cancel = buttonList.FirstOrDefault(Function(b) b.DialogResult = DialogResult.No)
            If cancel IsNot Nothing Then CancelButton = cancel
        End Sub

        Private Shared Function ButtonsFor(buttons As MessageBoxButtons) As List(Of KeyValuePair(Of String, DialogResult))
            Dim list As New List(Of KeyValuePair(Of String, DialogResult))
            Dim add = Sub(t As String, r As DialogResult) list.Add(New KeyValuePair(Of String, DialogResult)(t, r))
            Select Case buttons
                Case MessageBoxButtons.OKCancel
                    add("OK", DialogResult.OK) : add("Cancel", DialogResult.Cancel)
                Case MessageBoxButtons.YesNo
                    add("&Yes", DialogResult.Yes) : add("&No", DialogResult.No)
                Case MessageBoxButtons.YesNoCancel
                    add("&Yes", DialogResult.Yes) : add("&No", DialogResult.No) : add("Cancel", DialogResult.Cancel)
                Case MessageBoxButtons.RetryCancel
                    add("&Retry", DialogResult.Retry) : add("Cancel", DialogResult.Cancel)
                Case MessageBoxButtons.AbortRetryIgnore
                    add("&Abort", DialogResult.Abort) : add("&Retry", DialogResult.Retry) : add("&Ignore", DialogResult.Ignore)
                Case Else
                    add("OK", DialogResult.OK)
            End Select
            Return list
        End Function

        Private Shared Function IconImage(icon As MessageBoxIcon) As Image
            Try
                Select Case icon
                    Case MessageBoxIcon.Error : Return SystemIcons.Error.ToBitmap()
                    Case MessageBoxIcon.Question : Return SystemIcons.Question.ToBitmap()
                    Case MessageBoxIcon.Warning : Return SystemIcons.Warning.ToBitmap()
                    Case MessageBoxIcon.Information : Return SystemIcons.Information.ToBitmap()
                End Select
            Catch
                ' No icon is better than no message.
            End Try
            Return Nothing
        End Function

    End Class

End Namespace
