' Stand-in for the maker's large-print message box (NorthernApex.Windows.Forms.BigMessageBox),
' which no registry serves: a small form of its own, shown modally, so it is listed in
' Application.OpenForms while open.
Namespace NorthernApex.Windows.Forms

    Public NotInheritable Class BigMessageBox

        Private Sub New()
        End Sub

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon,
                                    defaultButton As MessageBoxDefaultButton, Optional owner As IWin32Window = Nothing) As DialogResult
            Using box As New BigMessageBoxForm(text, caption, icon, owner IsNot Nothing)
                Return box.ShowDialog(owner)
            End Using
        End Function

    End Class

    Friend Class BigMessageBoxForm
        Inherits Form

        Private Const Gap As Integer = 20
        Private Const MaxTextWidth As Integer = 700

        Public Sub New(text As String, caption As String, icon As MessageBoxIcon, hasOwner As Boolean)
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

            ' Every caller asks for OK alone.
            Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Font = New Font("Arial", 14.0F), .Size = New Size(140, 50)}
            Dim contentHeight As Integer = Math.Max(lblMessage.Bottom, If(picture Is Nothing, 0, Gap + picture.Height))
            Dim width As Integer = Math.Max(lblMessage.Right, btnOK.Width + Gap) + Gap
            btnOK.Location = New Point(width - Gap - btnOK.Width, contentHeight + Gap)
            Controls.Add(btnOK)
            ClientSize = New Size(width, contentHeight + Gap + 50 + Gap)
            AcceptButton = btnOK
            ActiveControl = btnOK
        End Sub

        Private Shared Function IconImage(icon As MessageBoxIcon) As Image
            Try
                Select Case icon
                    Case MessageBoxIcon.Error : Return SystemIcons.Error.ToBitmap()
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
