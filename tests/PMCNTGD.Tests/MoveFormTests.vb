Imports System.Drawing

''' <summary>
''' Placing a form on the working area (basMoveForm).
''' </summary>
Public Class MoveFormTests

    <Fact>
    Public Sub MoveWorkArea_KeepsTheCurrentSizeInsideTheWorkingArea()
        Using form As New Form() With {.StartPosition = FormStartPosition.Manual, .Size = New Size(300, 200)}
            Dim area As Rectangle = Screen.GetWorkingArea(form)

            ' Only a left position: the form goes to the top.
            MoveWorkArea(form, 10)
            Assert.Equal(New Rectangle(10, 0, 300, 200), form.DesktopBounds)

            ' Beyond the right and the bottom: the whole form stays on the working area.
            MoveWorkArea(form, area.Width + 500, area.Height + 500)
            Assert.Equal(New Rectangle(area.Width - 300, area.Height - 200, 300, 200), form.DesktopBounds)
        End Using
    End Sub

End Class
