Imports System.Drawing.Imaging

Public Class DrawTests
    ''' <summary>
    ''' Draws onto a new white 500 x 400 bitmap on each call, so a bitmap from an earlier render
    ''' stays intact for comparison.
    ''' </summary>
    Private Shared Function Render(ByVal tabctl As OBJTabCtl) As Bitmap
        Dim bmp As New Bitmap(500, 400, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            tabctl.Draw(g, 0, 0, 500, 400)
        End Using
        Return bmp
    End Function

    Private Shared Function Rgb(ByVal col As Color) As Integer
        ' Drops the alpha byte so colours compare as RRGGBB; opaque black gives &H0.
        Return col.ToArgb() And &HFFFFFF
    End Function

    ''' <summary>Dark pixels in the header band of one tab button.</summary>
    Private Shared Function Ink(ByVal bmp As Bitmap, ByVal tabm As CTab) As Integer
        ' Counts pixels with brightness under 0.5 in rows 3 to 28, two pixels in from each edge of
        ' the button; the tests only compare these counts between renders.
        Dim n As Integer = 0
        For x As Integer = tabm.butoffset + 2 To tabm.butoffset + tabm.butwidth - 2
            For y As Integer = 3 To 28
                If bmp.GetPixel(x, y).GetBrightness() < 0.5 Then n += 1
            Next
        Next
        Return n
    End Function

    <Fact>
    Public Sub DrawShowsFrameShadowHeaderSeparatorsAndBracketedSelection()
        Dim kernel As CLMKernel = Nothing
        Dim tabctl As OBJTabCtl = NewTabCtl(kernel)
        Dim bmp As Bitmap = Render(tabctl)

        Assert.Equal(&H0, Rgb(bmp.GetPixel(0, 100)))                ' border
        Assert.Equal(&HD6DCE6, Rgb(bmp.GetPixel(20, 5)))            ' header band, GlobalColor2
        Assert.Equal(&HFFFFFF, Rgb(bmp.GetPixel(100, 100)))         ' body, GlobalColor1
        Assert.Equal(&H0, Rgb(bmp.GetPixel(20, 31)))                ' line under the header
        ' m_bmptabctl holds the rendered frame with its alpha; 128 is the alpha of the default
        ' shadow colour ARGB:80000000.
        Assert.Equal(128, tabctl.m_bmptabctl.GetPixel(492, 100).A)  ' shadow right of the frame
        Assert.Equal(128, tabctl.m_bmptabctl.GetPixel(200, 392).A)  ' and below it
        Assert.Equal(0, tabctl.m_bmptabctl.GetPixel(5, 392).A)      ' not on the lit side
        Dim tab0 As CTab = tabctl.tabs(0)
        Assert.Equal(&H0, Rgb(bmp.GetPixel(tab0.butoffset + tab0.butwidth, 15)))  ' separator

        Dim selectedFirst As Bitmap = bmp
        tabctl.selectTab(Children(tabctl)(1))
        Dim selectedSecond As Bitmap = Render(tabctl)
        ' The selected button carries more dark ink, so moving the selection lowers tab 0's count
        ' and raises tab 1's.
        Assert.True(Ink(selectedFirst, tabctl.tabs(0)) > Ink(selectedSecond, tabctl.tabs(0)))
        Assert.True(Ink(selectedSecond, tabctl.tabs(1)) > Ink(selectedFirst, tabctl.tabs(1)))

        Dim thumb As New Bitmap(100, 80, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(thumb)
            tabctl.DrawThumbnail(g, 100, 80)
        End Using
        Assert.Equal(Color.White.ToArgb(), thumb.GetPixel(40, 40).ToArgb())
        Assert.Equal(&HD6DCE6, Rgb(thumb.GetPixel(40, 3)))
    End Sub

    <Fact>
    Public Sub LightFromBottomRightCastsTheShadowUpAndLeft()
        Dim kernel As CLMKernel = Nothing
        Dim tabctl As OBJTabCtl = NewTabCtl(kernel)
        ' At 315 the shadow falls left and above, so the body moves in: BodyX 11 is the 10-pixel
        ' shadow plus the 1-pixel border, and BodyY 42 adds the 30-pixel header and its 1-pixel
        ' line.
        tabctl.m_LightAngle = 315
        tabctl.ReGenerate()
        Assert.Equal(128, tabctl.m_bmptabctl.GetPixel(5, 200).A)
        Assert.Equal(0, tabctl.m_bmptabctl.GetPixel(499, 200).A)
        Assert.Equal(11, tabctl.m_BodyX)
        Assert.Equal(42, tabctl.m_BodyY)
    End Sub

    <Fact>
    Public Sub ButtonSizingAndTitleAlignment()
        Dim kernel As CLMKernel = Nothing
        Dim tabctl As OBJTabCtl = NewTabCtl(kernel)
        tabctl.tabs(0).title = "A"
        tabctl.tabs(1).title = "A much longer title"

        ' Even sizing ignores the titles: 482 / 3 is 160.67, so each button gets 161, and the
        ' second one starts after a 1-pixel lead, the first button and a 1-pixel separator.
        tabctl.m_butSizing = 0
        tabctl.ReGenerate()
        Assert.Equal(161, tabctl.tabs(0).butwidth)               ' (500 - 4 - 14) / 3
        Assert.Equal(161, tabctl.tabs(1).butwidth)
        Assert.Equal(1 + 161 + 1, tabctl.tabs(1).butoffset)

        tabctl.m_butSizing = 1
        tabctl.ReGenerate()
        ' t0 and t1 are read after later ReGenerate calls, so these checks rely on ReGenerate
        ' updating the same CTab objects.
        Dim t0 As CTab = tabctl.tabs(0), t1 As CTab = tabctl.tabs(1)
        ' Fitted sizing makes the width differences match the title-width differences within a
        ' pixel, so each button is its title plus a shared padding, while the total stays near
        ' 482.
        Assert.InRange((t1.butwidth - t0.butwidth) - (t1.titlemetrics.Width - t0.titlemetrics.Width), -1, 1)
        Assert.InRange(t0.butwidth + t1.butwidth + CType(tabctl.tabs(2), CTab).butwidth, 481, 483)

        ' gap is half the header height left over by the title; alignment 0 insets the title by it
        ' from the left, 2 from the right, and 1 centres it within two pixels.
        Dim gap As Integer = CInt((30 - t0.titlemetrics.Height) / 2)
        tabctl.m_butAlign = 0
        tabctl.ReGenerate()
        Assert.Equal(gap, t0.titleoffsetx)
        tabctl.m_butAlign = 2
        tabctl.ReGenerate()
        Assert.Equal(t0.butwidth - gap - t0.titlemetrics.Width, t0.titleoffsetx)
        tabctl.m_butAlign = 1
        tabctl.ReGenerate()
        Assert.InRange(2 * t0.titleoffsetx + t0.titlemetrics.Width - t0.butwidth, 0, 2)
    End Sub

    <Fact>
    Public Sub EachGradientStyleFillsTheBodyDifferently()
        Dim kernel As CLMKernel = Nothing
        Dim tabctl As OBJTabCtl = NewTabCtl(kernel)
        tabctl.m_BodyGradientColor1 = "ARGB:FFFFFFFF"
        tabctl.m_BodyGradientColor2 = "ARGB:FF000000"
        Dim fills As New List(Of String)
        ' Each of the six styles paints the white-to-black body, sampled at four corners and the
        ' centre; six distinct strings mean no two styles fill alike, and style 0 uses only the
        ' first colour.
        For style As Integer = 0 To 5
            tabctl.m_BodyGradientStyle = style
            tabctl.ReGenerate()
            Dim f As String = ""
            For Each p As Point In {New Point(20, 50), New Point(460, 50), New Point(20, 370), New Point(460, 370), New Point(240, 210)}
                f &= Rgb(tabctl.m_bmptabctl.GetPixel(p.X, p.Y)).ToString("X6") & " "
            Next
            fills.Add(f)
        Next
        Assert.Equal(6, fills.Distinct().Count())
        Assert.Equal("FFFFFF FFFFFF FFFFFF FFFFFF FFFFFF ", fills(0))
    End Sub

    <Fact>
    Public Sub TransparentBorderDrawsNoFrame()
        Dim kernel As CLMKernel = Nothing
        Dim tabctl As OBJTabCtl = NewTabCtl(kernel)
        ' A fully transparent border draws no frame: the body starts at 0 and 31, and neither the
        ' left edge nor the row under the header turns black.
        tabctl.m_BorderColor = "ARGB:00000000"
        tabctl.ReGenerate()
        Assert.Equal(0, tabctl.m_BodyX)
        Assert.Equal(31, tabctl.m_BodyY)
        Assert.NotEqual(&H0, Rgb(tabctl.m_bmptabctl.GetPixel(1, 100)))
        Assert.NotEqual(&H0, Rgb(tabctl.m_bmptabctl.GetPixel(20, 30)))
    End Sub

    <Fact>
    Public Sub BlurFallsOffLinearlyFromEachSeed()
        Dim tabctl As New OBJTabCtl
        Dim shape As New Bitmap(9, 9, PixelFormat.Format32bppArgb)
        Dim shadow As New Bitmap(9, 9, PixelFormat.Format32bppArgb)
        shadow.SetPixel(4, 4, Color.FromArgb(128, 0, 0, 0))
        shape.SetPixel(4, 2, Color.FromArgb(128, 0, 0, 0))
        ' The seed at (4, 4) spreads and falls off with distance; (4, 2) is two pixels away and
        ' would get 43 like (6, 4), but the shape pixel there keeps it clear.
        tabctl.Blur(shape, shadow, 5, 128, 0, 0, 0)
        Assert.Equal(128, shadow.GetPixel(4, 4).A)
        Assert.Equal(85, shadow.GetPixel(5, 4).A)   ' 128 * (1 - 1/3)
        Assert.Equal(68, shadow.GetPixel(5, 5).A)   ' 128 * (1 - 1.414/3)
        Assert.Equal(43, shadow.GetPixel(6, 4).A)   ' 128 * (1 - 2/3)
        Assert.Equal(0, shadow.GetPixel(7, 4).A)    ' beyond the kernel
        Assert.Equal(0, shadow.GetPixel(4, 2).A)    ' under the shape
    End Sub

    <Fact>
    Public Sub SplitImageWritesTheThreeStripsIntoTheFolder()
        Dim kernel As CLMKernel = Nothing
        Dim tabctl As OBJTabCtl = NewTabCtl(kernel)
        ' Top and middle paths come back relative to the kernel's site folder with a forward
        ' slash, so that folder must hold img; the bottom path comes back in full and its height
        ' of 20 is kept.
        Dim site As String = TempFolder()
        Dim folder As String = IO.Path.Combine(site, "img")
        IO.Directory.CreateDirectory(folder)
        kernel.m_strSiteFolder = site
        Dim filetop As String = "", filemiddle As String = "", filebottom As String = ""
        Dim htop, hmiddle As Integer
        Dim hbottom As Integer = 20

        tabctl.SplitImage(IO.Path.Combine(folder, "frame.png"), 500, 400, filetop, htop, filemiddle, hmiddle, filebottom, hbottom)

        Assert.Equal(51, htop)
        Assert.Equal(2, hmiddle)
        Assert.Equal("img/frameTop.png", filetop)
        Assert.Equal("img/frameMiddle.png", filemiddle)
        Assert.Equal(IO.Path.Combine(folder, "frameBottom.png"), filebottom)
        For Each strip As String() In {New String() {"frameTop.png", "51"}, New String() {"frameMiddle.png", "2"}, New String() {"frameBottom.png", "20"}}
            Using img As Image = Image.FromFile(IO.Path.Combine(folder, strip(0)))
                Assert.Equal(New Size(500, CInt(strip(1))), img.Size)
            End Using
        Next
        IO.Directory.Delete(site, True)
    End Sub
End Class
