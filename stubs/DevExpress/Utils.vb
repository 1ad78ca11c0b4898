' Stand-in for the DevExpress.Utils appearance types and the DevExpress.Data unbound column
' type, which no registry serves: plain holders the grid and tab stand-ins read when they lay out.

Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    ''' <summary>
    ''' Font, colours and text options of one part of a control. Font and FontSizeDelta
    ''' changes are reported through Changed, so the owner can lay itself out again.
    ''' </summary>
    Public Class AppearanceObject
        Private mFont As Font
        Private mFontSizeDelta As Integer

        Friend Event Changed As EventHandler

        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty

        Public Property Font As Font
            Get
                Return mFont
            End Get
            Set(value As Font)
                mFont = value
                Me.Options.UseFont = value IsNot Nothing
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Points added to the font size, e.g. 4 makes an 8.25 pt font 12.25 pt.</summary>
        Public Property FontSizeDelta As Integer
            Get
                Return mFontSizeDelta
            End Get
            Set(value As Integer)
                mFontSizeDelta = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' The font this appearance sets (when UseFont) or else baseFont, grown by
        ''' FontSizeDelta; Nothing when there is neither.
        ''' </summary>
        Friend Function GetFont(baseFont As Font) As Font
            Dim f As Font = If(mFont IsNot Nothing AndAlso Me.Options.UseFont, mFont, baseFont)
            If f Is Nothing OrElse mFontSizeDelta = 0 Then Return f
            Return New Font(f.FontFamily, f.Size + mFontSizeDelta, f.Style, f.Unit)
        End Function
    End Class

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseTextOptions As Boolean
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment = HorzAlignment.Default
    End Class

End Namespace

Namespace DevExpress.Data

    Public Enum UnboundColumnType
        Bound
        [Integer]
        [Decimal]
        [DateTime]
        [String]
        [Boolean]
        [Object]
    End Enum

End Namespace
