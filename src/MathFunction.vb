Module MathFunction
    Public expression As String
    Public calculateMath As Boolean

    Public sum As Double = 0
    Public calculatedSum As String
    Public parts(1) As String

    Public operatorbool As Boolean

    Public NonNumericFlag As Boolean
    Public TextBoxInfo As String

    Public Sub Calculate()

        ' A failed conversion skips to the next statement, and Err then tells that no sum was worked out.
        On Error Resume Next

        ' The first operator found in this order wins. Only the first two pieces of the split are
        ' used.
        If expression.Contains("+") Then

            parts = expression.Split("+"c)

            sum = CDbl(parts(0).Trim()) + CDbl(parts(1).Trim())
            calculateMath = True
        ElseIf expression.LastIndexOf("-"c) > 0 Then

            ' A minus sign at the start belongs to the first number.
            parts = expression.Substring(1).Split("-"c)
            parts(0) = expression.Substring(0, 1) & parts(0)

            sum = CDbl(parts(0).Trim()) - CDbl(parts(1).Trim())
            calculateMath = True
        ElseIf expression.Contains("*") Then

            parts = expression.Split("*"c)

            sum = CDbl(parts(0).Trim()) * CDbl(parts(1).Trim())
            calculateMath = True
        ElseIf expression.Contains("/") Then

            parts = expression.Split("/"c)

            sum = CDbl(parts(0).Trim()) / CDbl(parts(1).Trim())
            calculateMath = True
        Else
            calculateMath = False
        End If
        If Err.Number <> 0 Then calculateMath = False

        ' With no operator or a number that doesn't convert, the expression stays as it is.
        If calculateMath = True Then
            calculatedSum = sum.ToString()
        Else
            calculatedSum = expression
        End If
    End Sub

    Public Sub MetricConversion()
        ' Example: 2 inches becomes 2 * 25.4 = 50.8 mm. Text that isn't a number stays as it is.
        On Error Resume Next
        calculatedSum = expression
        calculatedSum = CStr(CDbl(expression) * 25.4)
    End Sub

    Public Sub InchConversion()
        On Error Resume Next
        calculatedSum = expression
        calculatedSum = CStr(CDbl(expression) / 25.4)
    End Sub

End Module
