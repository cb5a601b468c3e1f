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

        ' A failed conversion skips to the next statement, so sum keeps its earlier value.
        On Error Resume Next

        ' The first operator found in this order wins. Only the first two pieces of the split are
        ' used.
        If expression.Contains("+") Then

            parts = expression.Split("+"c)

            sum = CDbl(parts(0).Trim()) + CDbl(parts(1).Trim())
            calculateMath = True
        ElseIf expression.Contains("-") Then

            parts = expression.Split("-"c)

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

        ' With no operator, calculatedSum keeps its previous value, and the form shows that.
        If calculateMath = True Then
            calculatedSum = sum.ToString()
        End If
    End Sub

    Public Sub MetricConversion()
        ' Example: 2 inches becomes 2 * 25.4 = 50.8 mm.
        calculatedSum = CStr(CDbl(expression) * 25.4)
    End Sub

    Public Sub InchConversion()
        calculatedSum = CStr(CDbl(expression) / 25.4)
    End Sub

End Module
