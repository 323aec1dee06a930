Imports LMCanvas

Public Class InsertTests
    <Fact>
    Public Sub AddNewTabMakesThreeLockedCanvasesOnTheBody()
        Dim kernel As CLMKernel = Nothing
        Dim tabctl As OBJTabCtl = NewTabCtl(kernel)
        Dim names() As String = Children(tabctl)

        ' NewTabCtl leaves the wrapper at 500 x 400 with one child canvas for each default tab.
        Assert.Equal(500, tabctl.m_objectwrp.w)
        Assert.Equal(400, tabctl.m_objectwrp.h)
        Assert.Equal(3, names.Length)
        ' Worked size: width 500 - 10 - 3 - 1 - 1 = 485 and height 400 - 13 - 1 - 30 - 1 - 1 =
        ' 354, placed at x 1 and y 1 + 30 + 1 = 32; only the first canvas is edit-visible.
        For i As Integer = 0 To 2
            Dim objet As CLMObject = Nothing
            kernel.GetObjectFromName(names(i), objet)
            Dim canvas As OBJCanvas = objet.m_manage
            Assert.True(objet.Lock)
            Assert.Equal(i = 0, objet.IsEditVisible)
            Assert.Equal("Section " & (i + 1), tabctl.tabs(i).title)
            Assert.Equal("Section " & (i + 1), canvas.m_Title)
            Assert.Equal("ARGB:00FFFFFF", canvas.m_BackgroundColor1)
            ' 500 x 400 less the shadow (10) and half the blur (3), inside a border of 1, below a
            ' header of 30 and its line.
            Assert.Equal(New Rectangle(1, 32, 485, 354), New Rectangle(objet.x, objet.y, objet.w, objet.h))
        Next
        ' The first tab is selected, and its canvas becomes the kernel's active parent.
        Assert.Equal(names(0), tabctl.getSelectedTabName())
        Assert.Equal(names(0), kernel.ActiveParent)
    End Sub
End Class
