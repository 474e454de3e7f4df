' Stand-in for the maker's input control NnsTextBox, which can't be had: a TextBox that takes digits
' only (NnsMode DIGIT), or digits and "/" (YYYY_MM_DD). Leaving it empty puts NnsDefault back; in
' YYYY_MM_DD mode eight digits that make a date are written as yyyy/MM/dd. Enter moves to the next
' control when NnsNextFocus. The other Nns settings are held for the designer.
Namespace NnsTextBox

    Public Class NnsTextBox
        Inherits TextBox

        Public Enum CHAR_MODE
            HankakuOnry
        End Enum
        Public Enum USE_MODE
            DIGIT
            YYYY_MM_DD
        End Enum

        Public Property NnsCharMode As CHAR_MODE
        Public Property NnsDecimal As Integer
        Public Property NnsDefault As String = ""
        Public Property NnsErrValue As Boolean
        Public Property NnsExitCheck As Boolean
        Public Property NnsFormat As String = ""
        Public Property NnsMaxByte As Integer
        Public Property NnsMaxValue As Decimal
        Public Property NnsMinValue As Decimal
        Public Property NnsMode As USE_MODE
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso Not (NnsMode = USE_MODE.YYYY_MM_DD AndAlso e.KeyChar = "/"c) Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Enter AndAlso NnsNextFocus AndAlso Parent IsNot Nothing Then Parent.SelectNextControl(Me, True, True, True, True)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            subNormalize()
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            subNormalize()
            MyBase.OnLostFocus(e)
        End Sub

        Private Sub subNormalize()
            Dim dtm As Date
            Dim culture As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            If Text.Trim().Length = 0 Then
                Text = NnsDefault
            ElseIf NnsMode = USE_MODE.YYYY_MM_DD AndAlso Date.TryParseExact(Text.Replace("/", ""), "yyyyMMdd", culture, Globalization.DateTimeStyles.None, dtm) Then
                Text = dtm.ToString("yyyy/MM/dd", culture)
            End If
        End Sub
    End Class

End Namespace
