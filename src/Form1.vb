Imports System
Public Class Form1


    Public Sub OnKeyDownHandler(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        ' Read at KeyDown, before the pressed key's character reaches the box, so this text never
        ' includes that key.
        TextBoxInfo = TextBox1.Text

        If e.KeyCode = Keys.Enter Then

            NonNumericFlag = False
            expression = TextBoxInfo
            Calculate()
            TextBoxInfo = calculatedSum
        ElseIf e.KeyCode = Keys.M Then

            NonNumericFlag = False
            My.Computer.Keyboard.SendKeys("{BACKSPACE}")
            expression = TextBoxInfo
            MetricConversion()
            TextBoxInfo = calculatedSum
        ElseIf e.KeyCode = Keys.I Then

            NonNumericFlag = False
            My.Computer.Keyboard.SendKeys("{BACKSPACE}")
            expression = TextBoxInfo
            InchConversion()
            TextBoxInfo = calculatedSum
        Else

            If NonNumericFlag Then

                ' A second operator while one is pending queues Enter, which works out the first
                ' expression; the second operator is kept out of the box so that it isn't part of it.
                If e.KeyCode = Keys.Add Or e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Subtract Or e.KeyCode = Keys.Multiply Or e.KeyCode = Keys.Divide Then

                    NonNumericFlag = False
                    e.SuppressKeyPress = True
                    My.Computer.Keyboard.SendKeys("{ENTER}")
                End If
            Else

                If e.KeyCode = Keys.Add Or e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Subtract Or e.KeyCode = Keys.Multiply Or e.KeyCode = Keys.Divide Then

                    NonNumericFlag = True
                End If
            End If
        End If

        TextBox1.Text = TextBoxInfo
        ' Setting the text puts the caret at the start; after a result, typing goes on at the end.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.M Or e.KeyCode = Keys.I Then TextBox1.SelectionStart = TextBox1.TextLength
    End Sub
End Class
