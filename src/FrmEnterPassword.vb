''' <summary>
''' The modal password dialog that FrmMain.CheckPasswordEntry shows before Options: a masked entry,
''' OK (also Enter) and Cancel (also Esc).
''' </summary>
Public Class FrmEnterPassword
    Inherits Form

    Friend WithEvents txtPassword As New TextBox
    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button

    Public Sub New()
        Dim lblPassword As New Label With {.Text = "Password", .AutoSize = True, .Location = New Point(12, 20)}

        Me.txtPassword.UseSystemPasswordChar = True
        Me.txtPassword.Location = New Point(130, 16)
        Me.txtPassword.Size = New Size(220, 29)

        Me.btnOK.Text = "OK"
        ' Because the button carries a DialogResult, clicking it closes a dialog opened with
        ' ShowDialog and returns OK without any Click handler, and Password can still be read
        ' afterwards.
        Me.btnOK.DialogResult = DialogResult.OK
        Me.btnOK.Location = New Point(150, 60)
        Me.btnOK.Size = New Size(95, 36)

        Me.btnCancel.Text = "Cancel"
        ' Returning Cancel lets the caller tell a dismissal from an entry, whatever text was
        ' typed.
        Me.btnCancel.DialogResult = DialogResult.Cancel
        Me.btnCancel.Location = New Point(255, 60)
        Me.btnCancel.Size = New Size(95, 36)

        Me.Font = New Font("Arial", 14.25!)
        Me.Text = "Enter Password"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(365, 110)
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        ' The label is a local, reached only through Controls once the constructor ends.
        Me.Controls.AddRange(New Control() {lblPassword, Me.txtPassword, Me.btnOK, Me.btnCancel})
    End Sub

    Public ReadOnly Property Password As String
        Get
            ' The text is returned as typed, without trimming, so leading or trailing spaces count
            ' as part of the entry.
            Return Me.txtPassword.Text
        End Get
    End Property

End Class
