' Stand-in for the maker's on-screen keyboard button (NorthernApex.OnScreenKeyboardButton),
' which no registry serves: a button that opens the system's on-screen keyboard.
Imports System.Diagnostics

Namespace NorthernApex

    Public Class OnScreenKeyboardButton
        Inherits Button

        Public Sub New()
            Text = "Keyboard"
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            ' osk.exe on Windows; "onboard" where Mono runs on Linux.
            Dim program As String = If(Environment.OSVersion.Platform = PlatformID.Win32NT, "osk.exe", "onboard")
            Try
                Process.Start(program)
            Catch ex As Exception
                Logger.AppLogger.LogMsg(Logger.LogLevel.Information, "On-screen keyboard {0} could not be started.", program, ex)
            End Try
        End Sub

    End Class

End Namespace
