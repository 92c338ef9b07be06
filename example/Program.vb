' A borderless form that MakeMovableArea makes movable: drag it with the middle mouse button.
Module Program
    Sub Main()
        Dim form As New Form With {.FormBorderStyle = FormBorderStyle.None, .BackColor = Color.SteelBlue}
        Dim closeButton As New Button With {.Text = "Close", .Location = New Point(10, 10)}
        AddHandler closeButton.Click, Sub() form.Close()
        form.Controls.Add(closeButton)
        form.Controls.Add(New MakeMovableArea())
        Application.Run(form)
    End Sub
End Module
