Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports Math_in_TextBox
Imports Xunit

Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New Form1()

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    ' Puts text in the box and presses a key on it, as a key press in the program does.
    Private Function Press(text As String, key As Keys) As KeyEventArgs
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Dim e As New KeyEventArgs(key)
        form.TextBox1.Text = text
        form.OnKeyDownHandler(form.TextBox1, e)
        Return e
    End Function

    <Theory>
    <InlineData("2+3", "5")>
    <InlineData("7 - 10", "-3")>
    <InlineData("4*2.5", "10")>
    <InlineData("9/4", "2.25")>
    <InlineData("-5*2", "-10")>
    Public Sub EnterWorksOutTheExpression(expression As String, result As String)
        Press(expression, Keys.Enter)
        Assert.Equal(result, form.TextBox1.Text)
        Assert.Equal(result.Length, form.TextBox1.SelectionStart)
    End Sub

    <Fact>
    Public Sub MTurnsInchesIntoMillimetres()
        Press("2", Keys.M)
        Assert.Equal("50.8", form.TextBox1.Text)

        Press("2+3", Keys.M)
        Assert.Equal("2+3", form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub ITurnsMillimetresIntoInches()
        Press("254", Keys.I)
        Assert.Equal("10", form.TextBox1.Text)

        Press("", Keys.I)
        Assert.Equal("", form.TextBox1.Text)
    End Sub

    ' The Enter that the second operator queues reaches the box only through a running message
    ' loop, so this checks what the handler does at each operator.
    <Fact>
    Public Sub SecondOperatorQueuesEnterForTheExpressionBeforeIt()
        Press("", Keys.Enter)
        Assert.False(Press("2", Keys.Add).SuppressKeyPress)
        Assert.True(MathFunction.NonNumericFlag)
        Assert.Equal("2", form.TextBox1.Text)

        Assert.True(Press("2+3", Keys.Multiply).SuppressKeyPress)
        Assert.False(MathFunction.NonNumericFlag)
        Assert.Equal("2+3", form.TextBox1.Text)

        ' On the main keyboard, + and * are typed with Shift.
        Press("2", Keys.ShiftKey)
        Assert.True(MathFunction.NonNumericFlag)
    End Sub

    <Fact>
    Public Sub EnterWithoutAnOperatorOrWithABadNumberKeepsTheText()
        Press("2+3", Keys.Enter)
        Press("12", Keys.Enter)
        Assert.Equal("12", form.TextBox1.Text)

        Press("2+", Keys.Enter)
        Assert.Equal("2+", form.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub FirstOperatorInTheOrderPlusMinusTimesDivideWins()
        Press("-4+2", Keys.Enter)
        Assert.Equal("-2", form.TextBox1.Text)
    End Sub
End Class
