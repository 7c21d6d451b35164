''' <summary>
''' Gives focus feedback: each GotFocus handler paints its sender black on light green, and the
''' matching LostFocus handler restores it, so attach them in pairs. The sender is typed Object and
''' its colors are set by late binding.
''' </summary>
Public Class EventHandler

    'Forms
    Public Sub Form_Close()

    End Sub

    'TEXT BOX

    Public Sub TextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        ' These properties are resolved at runtime, so a sender without ForeColor or BackColor
        ' fails only when the handler runs.
        sender.Forecolor = Color.Black
        sender.Backcolor = Color.LightGreen
        ' Selecting the existing text lets the first keystroke replace it.
        sender.SelectAll()

    End Sub

    Public Sub TextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        sender.forecolor = Color.Black
        sender.backcolor = Color.White

    End Sub
    'Radio Button & Check Box

    Public Sub RadioButton_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        sender.Forecolor = Color.Black
        sender.Backcolor = Color.LightGreen

    End Sub

    Public Sub RadioButton_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        ' RGB packs red into the low byte (10 + 40*256 + 50*65536 = 3287050), and FromOle unpacks
        ' that as red 10, green 40, blue 50.
        sender.Forecolor = System.Drawing.ColorTranslator.FromOle(RGB(10, 40, 50))
        sender.Backcolor = Color.Transparent

    End Sub

    'BUTTON
    Public Sub Button_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        sender.Forecolor = Color.Black
        sender.Backcolor = Color.LightGreen

    End Sub

    Public Sub Button_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        sender.forecolor = Color.Black
        sender.backcolor = Color.White

    End Sub

    'COMBO BOX
    Public Sub ComboBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        sender.Forecolor = Color.Black
        sender.Backcolor = Color.LightGreen

    End Sub

    Public Sub ComboBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        sender.forecolor = Color.Black
        sender.backcolor = Color.White

    End Sub

    Public Sub Textbox_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The apostrophe keystroke is swapped out before the control receives it.
        If e.KeyChar = "'" Then e.KeyChar = ""

    End Sub

    Public Sub ComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub
End Class
