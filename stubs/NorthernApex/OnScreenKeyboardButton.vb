' Stand-in for the maker's on-screen keyboard button (NorthernApex.OnScreenKeyboardButton), which
' no registry serves. FrmOptions only constructs it, so a plain Button is all it takes.
Namespace NorthernApex

    Public Class OnScreenKeyboardButton
        Inherits Button
    End Class

End Namespace
