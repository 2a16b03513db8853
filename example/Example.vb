Module Example
    ' Opens a form with ThreeDLine strips docked to its top: resize it and the lines follow.
    Sub Main()
        Dim form As New Form With {.Text = "ThreeDLine", .ClientSize = New Size(220, 72)}
        For Each line In {
                New ThreeDLine With {.HeaderText = "Caption"},
                New ThreeDLine With {.HeaderText = "Spacing 40", .Spacing = 40},
                New ThreeDLine With {.HeaderText = "LineStyle Raised", .LineStyle = Border3DStyle.Raised},
                New ThreeDLine With {.HeaderText = "A caption too long to leave room for a line"}}.Reverse()
            line.Dock = DockStyle.Top
            form.Controls.Add(line)
        Next
        Application.Run(form)
    End Sub
End Module
