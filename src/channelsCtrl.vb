Partial Public Class Channels
    ''' <summary>
    ''' Names a control of the channel panel letter &amp; index, places it at x, y with the width
    ''' given in parent, gives it the hint tip and moves x past it, so a row is laid out by passing
    ''' the same x to each call. Buttons and radio buttons report to ChManipulate_Click.
    ''' </summary>
    Function cfgCtrl(ByVal c As Control, ByVal letter As String, ByVal text As String, ByVal index As Integer, ByRef x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal parent As Control, ByVal tip As String) As Control
        c.Name = letter & index
        c.Text = text
        c.Location = New Point(x, y)
        c.Width = width
        c.Tag = tip
        AddHandler c.MouseHover, AddressOf main.mf.HoverHelp
        If TypeOf c Is Button OrElse TypeOf c Is RadioButton Then
            AddHandler c.Click, AddressOf ChManipulate_Click
        End If
        parent.Controls.Add(c)
        x += width
        Return c
    End Function
End Class
