' Stand-in for the maker's form-entry checks (NorthernApex.Windows.Forms.FormValidator and
' RegExFilters), which no registry serves. Each Add call fills a text box and holds its rule;
' IsValid checks the box's current text against that rule.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace NorthernApex.Windows.Forms

    Public Class FormValidator

        ''' <summary>Raised before a control that failed IsValid is given the focus.</summary>
        Public Event MovingFocusToControl(ctrl As Control)

        Private ReadOnly mRules As New Dictionary(Of Control, Func(Of String, Boolean))

        Public Sub AddNotBlank(box As TextBox, value As String)
            box.Text = value
            mRules(box) = Function(t) t.Trim().Length > 0
        End Sub

        ''' <summary>The whole text must match pattern.</summary>
        Public Sub AddCustomRegEx(box As TextBox, value As String, pattern As String, allowBlank As Boolean)
            box.Text = value
            Dim whole As New Regex("^(?:" & pattern & ")\z")
            AddRule(box, allowBlank, Function(t) whole.IsMatch(t))
        End Sub

        Public Sub AddInteger(box As TextBox, value As Integer, min As Integer, max As Integer, allowBlank As Boolean, isReadOnly As Boolean)
            box.Text = value.ToString(CultureInfo.CurrentCulture)
            box.ReadOnly = isReadOnly
            AddRule(box, allowBlank,
                    Function(t)
                        Dim n As Integer
                        Return Integer.TryParse(t, NumberStyles.Integer, CultureInfo.CurrentCulture, n) AndAlso n >= min AndAlso n <= max
                    End Function)
        End Sub

        ''' <summary>At most decimals digits may follow the current culture's decimal separator.</summary>
        Public Sub AddDouble(box As TextBox, value As Double, min As Double, max As Double, decimals As Integer, allowBlank As Boolean, isReadOnly As Boolean)
            If decimals < 0 Then decimals = 0
            box.Text = value.ToString(If(decimals = 0, "0", "0." & New String("#"c, decimals)), CultureInfo.CurrentCulture)
            box.ReadOnly = isReadOnly
            Dim separator As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            Dim styles As NumberStyles = NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite Or
                                         NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint
            AddRule(box, allowBlank,
                    Function(t)
                        Dim d As Double
                        If Not Double.TryParse(t, styles, CultureInfo.CurrentCulture, d) OrElse d < min OrElse d > max OrElse Double.IsNaN(d) Then Return False
                        Dim trimmed As String = t.Trim()
                        Dim at As Integer = trimmed.IndexOf(separator, StringComparison.Ordinal)
                        Return at < 0 OrElse trimmed.Length - at - separator.Length <= decimals
                    End Function)
        End Sub

        ''' <summary>
        ''' True only when ctrl holds a rule and its text meets it. Otherwise raises
        ''' MovingFocusToControl, focuses ctrl and returns False.
        ''' </summary>
        Public Function IsValid(ctrl As Control) As Boolean
            If ctrl Is Nothing Then Return False
            Dim rule As Func(Of String, Boolean) = Nothing
            If mRules.TryGetValue(ctrl, rule) AndAlso rule(If(ctrl.Text, "")) Then Return True
            RaiseEvent MovingFocusToControl(ctrl)
            If Not ctrl.Focus() Then ctrl.Select()
            Return False
        End Function

        Private Sub AddRule(box As TextBox, allowBlank As Boolean, check As Func(Of String, Boolean))
            mRules(box) = Function(t) (allowBlank AndAlso t.Trim().Length = 0) OrElse check(t)
        End Sub

    End Class

    Public Class RegExFilters

        ''' <summary>A dotted quad, each part 0-255, e.g. 192.168.1.20.</summary>
        Public Const IPv4 As String = "^((25[0-5]|2[0-4][0-9]|1[0-9][0-9]|[1-9]?[0-9])\.){3}(25[0-5]|2[0-4][0-9]|1[0-9][0-9]|[1-9]?[0-9])$"

        ''' <summary>Assembly suffixes, comma separated with optional spaces ("A3, A11,A15") or single-space separated ("A3 A11").</summary>
        Public Const Filters4 As String = "^[A-Za-z0-9]+( *, *[A-Za-z0-9]+)*$|^[A-Za-z0-9]+( [A-Za-z0-9]+)*$"

    End Class

End Namespace
