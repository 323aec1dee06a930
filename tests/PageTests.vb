Imports LMCanvas
Imports LMIFrame
Imports LMHostPanels

''' <summary>Saving, loading, copying, publishing and the host's other calls.</summary>
Public Class PageTests
    ''' <summary>
    ''' Field names that are read and written by reflection; Customised pairs them by position with
    ''' its values array, so both lists must keep the same order and length.
    ''' </summary>
    Private Shared ReadOnly s_settings() As String = {"m_ShapeRoundness", "m_BorderThickness", "m_BorderColor", "m_ShadowColor", _
        "m_BodyGradientStyle", "m_BodyGradientColor1", "m_BodyGradientColor2", "m_LightAngle", "m_Elevation", "m_ShadowBlur", _
        "m_HeaderHeight", "m_HeaderGradientStyle", "m_HeaderGradientColor1", "m_HeaderGradientColor2", "m_HoverGradientStyle", _
        "m_HoverGradientColor1", "m_HoverGradientColor2", "m_butSizing", "m_butAlign", "m_logfont", "m_fontColor", "m_scrolling"}

    ''' <summary>A tab control with every setting away from its default.</summary>
    Private Shared Function Customised(ByRef kernel As CLMKernel) As OBJTabCtl
        Dim tabctl As OBJTabCtl = NewTabCtl(kernel)
        ' Nothing at the m_logfont position skips that field, which is then changed member by
        ' member below rather than replaced.
        Dim values() As Object = {8, 2, "ARGB:FF112233", "ARGB:40000000", 2, "ARGB:FFFAFAFA", "GlobalColor2", 45, 6, 3, _
            24, 1, "GlobalText", "ARGB:FF445566", 5, "GlobalColor1", "ARGB:FF778899", 0, 2, Nothing, "GlobalSelect", OBJTabCtl.settingAutoV}
        For i As Integer = 0 To s_settings.Length - 1
            If values(i) IsNot Nothing Then GetType(OBJTabCtl).GetField(s_settings(i)).SetValue(tabctl, values(i))
        Next
        tabctl.m_logfont.lfHeight = -16
        tabctl.m_logfont.lfWeight = 700
        tabctl.m_logfont.lfItalic = 1
        tabctl.m_logfont.lfUnderline = 1
        tabctl.m_logfont.lfFaceName = "DejaVu Sans Mono"
        CType(tabctl.tabs(1), CTab).title = ""
        Return tabctl
    End Function

    Private Shared Sub AssertSameSettings(ByVal expected As OBJTabCtl, ByVal actual As OBJTabCtl)
        For Each name As String In s_settings
            Assert.Equal(GetType(OBJTabCtl).GetField(name).GetValue(expected), GetType(OBJTabCtl).GetField(name).GetValue(actual))
        Next
        Assert.Equal(expected.tabs.Cast(Of CTab).Select(Function(t) t.title), actual.tabs.Cast(Of CTab).Select(Function(t) t.title))
    End Sub

    Private Shared Sub SaveTo(ByVal tabctl As OBJTabCtl, ByVal file As String)
        Dim fio As New KernFileIO.KernFileIO(file, True)
        fio.strindent = TabCtlHost.INDENT
        tabctl.Save(fio)
        fio.Close()
    End Sub

    Private Shared Function LoadFrom(ByVal tabctl As OBJTabCtl, ByVal file As String) As Boolean
        Dim fio As New KernFileIO.KernFileIO(file, False)
        fio.strindent = TabCtlHost.INDENT
        Try
            Return tabctl.Load(fio)
        Finally
            fio.Close()
        End Try
    End Function

    <Fact>
    Public Sub SaveAndLoadKeepEverySettingTheFontAndTheTitles()
        Dim kernel As CLMKernel = Nothing
        Dim saved As OBJTabCtl = Customised(kernel)
        Dim file As String = IO.Path.Combine(TempFolder(), "tabctl.txt")
        SaveTo(saved, file)
        ' Save turns the empty title of tab 1 into a single space in the object itself, and the
        ' loaded titles are compared against that.
        Assert.Equal(" ", CType(saved.tabs(1), CTab).title)

        Dim loaded As OBJTabCtl = NewTabCtl(kernel, False)
        ' Load runs on an object made without children, after its wrapper gets the default size.
        loaded.GetDefaultWH(loaded.m_objectwrp.w, loaded.m_objectwrp.h)
        Assert.True(LoadFrom(loaded, file))
        AssertSameSettings(saved, loaded)
        ' Loading creates no canvases: OnActivated returns False and the wrapper still has no
        ' children.
        Assert.False(loaded.OnActivated())
        Assert.Equal(0, loaded.m_objectwrp.ChildCount)

        Dim cut As String = file & ".cut"
        ' A file cut off after 14 lines makes Load return False instead of throwing.
        IO.File.WriteAllLines(cut, IO.File.ReadAllLines(file).Take(14))
        Assert.False(LoadFrom(NewTabCtl(kernel, False), cut))
    End Sub

    <Fact>
    Public Sub OlderPagesGetACanvasAndAFramePerTabPath()
        Dim kernel As CLMKernel = Nothing
        ' Builds a two-tab file in the current format, then turns it into the older one by
        ' replacing each line ending in NULL with an indented page path; each pass finds the first
        ' NULL line still left.
        Dim older As OBJTabCtl = NewTabCtl(kernel)
        older.tabs.RemoveAt(2)
        Dim site As String = TempFolder()
        Dim file As String = IO.Path.Combine(site, "older.txt")
        SaveTo(older, file)
        Dim lines() As String = IO.File.ReadAllLines(file)
        Dim paths() As String = {"http://example.com/a.html", "pages/b.html"}
        For i As Integer = 0 To 1
            Dim n As Integer = Array.FindIndex(lines, Function(l) l.EndsWith("NULL"))
            lines(n) = TabCtlHost.INDENT & paths(i)
        Next
        IO.File.WriteAllLines(file, lines)

        ' A fresh kernel whose site folder is the temporary folder resolves the relative path
        ' against it; the absolute address is kept as given.
        Dim k2 As CLMKernel = New CLMKernel
        k2.m_strSiteFolder = site
        Dim tabctl As OBJTabCtl = NewTabCtl(k2, False)
        tabctl.GetDefaultWH(tabctl.m_objectwrp.w, tabctl.m_objectwrp.h)
        Assert.True(LoadFrom(tabctl, file))
        ' OnActivated turns the loaded tab paths into canvases with frames.
        tabctl.OnActivated()

        Dim names() As String = Children(tabctl)
        Dim expected() As String = {paths(0), IO.Path.Combine(site, "pages", "b.html")}
        Assert.Equal(2, names.Length)
        For i As Integer = 0 To 1
            Dim canvas As CLMObject = Nothing
            k2.GetObjectFromName(names(i), canvas)
            Dim frames() As String = Nothing
            ' Each canvas holds exactly one frame whose source is the tab's page and whose size is
            ' the canvas's own; only the first canvas is edit-visible.
            canvas.GetChildsName(frames)
            Dim frame As CLMObject = Nothing
            k2.GetObjectFromName(frames.Single(), frame)
            Assert.Equal(expected(i), CType(frame.m_manage, OBJIFrame).m_src)
            Assert.Equal(New Size(canvas.w, canvas.h), New Size(frame.w, frame.h))
            Assert.Equal(i = 0, canvas.IsEditVisible)
        Next
        ' The pending list of older tabs is emptied once its entries have become canvases.
        Assert.Equal(0, tabctl.m_ListLoadOlTab.Count)
    End Sub

    <Fact>
    Public Sub CopyFromTakesSettingsFontAndTitles()
        Dim kernel As CLMKernel = Nothing
        Dim source As OBJTabCtl = Customised(kernel)
        Dim copy As OBJTabCtl = NewTabCtl(kernel, False)
        ' CopyFrom into an object made without tabs takes the settings, the font and the titles,
        ' compared field by field through s_settings.
        copy.CopyFrom(source)
        AssertSameSettings(source, copy)
    End Sub

    <Fact>
    Public Sub PublishWritesHeadersCanvasRulesScriptAndStrips()
        Dim kernel As CLMKernel = Nothing
        Dim tabctl As OBJTabCtl = NewTabCtl(kernel)
        ' settingAutoV is expected to publish as overflow-x:hidden with overflow-y:auto on the
        ' shown canvas.
        tabctl.m_scrolling = OBJTabCtl.settingAutoV
        Dim outdir As String = TempFolder()
        TabCtlHost.Publish(tabctl, outdir)

        Dim html As String = IO.File.ReadAllText(IO.Path.Combine(outdir, "index.html"))
        Dim id As String = tabctl.ObjectName
        Dim names() As String = Children(tabctl)
        ' Each tab is a div named from the object name, _tab and a 1-based number, carrying its
        ' canvas name and a _txt paragraph with the title.
        For i As Integer = 0 To 2
            Assert.Contains("<div id='" & id & "_tab" & (i + 1) & "' canvas='" & names(i) & "'><p id='" & id & "_txt" & (i + 1) & "'>Section " & (i + 1) & "</p></div>", html)
        Next
        ' Picks the CSS lines of the first two canvases: only the selected first one is displayed,
        ' and the second starts hidden.
        Dim rules() As String = html.Split(ControlChars.Lf).Where(Function(l) l.StartsWith("#" & names(0) & " {") OrElse l.StartsWith("#" & names(1) & " {")).ToArray()
        Assert.Contains("display:block;overflow-x:hidden; overflow-y:auto;padding:0px;}", rules(0))
        Assert.Contains("display:none;", rules(1))
        Assert.Contains("#" & names(0) & "Alpha {", html)
        ' The script registers the control with its object name and the tab count, 3.
        Assert.Contains("LMObjects[objindex++] = LMTabCtl('" & id & "', 3, 1);", html)
        For Each strip As String In {"Top", "Middle", "Bottom"}
            Assert.True(IO.File.Exists(IO.Path.Combine(outdir, id & strip & ".png")))
        Next

        ' An object with no tabs writes nothing to the page, yet both export calls still report
        ' success.
        Dim empty As OBJTabCtl = NewTabCtl(kernel, False)
        Dim file As String = IO.Path.Combine(outdir, "empty.html")
        Dim fio As New KernFileIO.KernFileIO(file, True)
        Assert.True(empty.ExportHTMLLayoutObjectPre(fio, "", "", "", empty.ObjectName, 0))
        Assert.True(empty.ExportToDHTML(fio, empty.ObjectName, "''"))
        fio.Close()
        Assert.Equal("", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub PropertyBagSetsColoursKeepsNullAndAppliesNoneWhenAKeyIsMissing()
        Dim kernel As CLMKernel = Nothing
        Dim tabctl As OBJTabCtl = NewTabCtl(kernel)
        ' Keys map to the body, header and hover colours; the values asserted for the NULL and
        ' empty entries are what the object holds after the call.
        tabctl.ApplyPropertyBag("{""BodyColor1"":""ARGB:FF010203"",""BodyColor2"":""NULL"",""HeaderColor1"":""GlobalText"",""HeaderColor2"":"""",""HoverColor1"":""ARGB:FF0A0B0C"",""HoverColor2"":""GlobalColor2""}")
        Assert.Equal("ARGB:FF010203", tabctl.m_BodyGradientColor1)
        Assert.Equal("GlobalColor1", tabctl.m_BodyGradientColor2)
        Assert.Equal("GlobalText", tabctl.m_HeaderGradientColor1)
        Assert.Equal("GlobalColor2", tabctl.m_HeaderGradientColor2)
        Assert.Equal("ARGB:FF0A0B0C", tabctl.m_HoverGradientColor1)
        Assert.Equal("GlobalColor2", tabctl.m_HoverGradientColor2)

        ' This bag lacks most keys, so none of it is applied, not even the BodyColor1 and
        ' HoverColor2 it does carry.
        tabctl.ApplyPropertyBag("{""BodyColor1"":""ARGB:FFFFFFFF"",""HoverColor2"":""GlobalText""}")
        Assert.Equal("ARGB:FF010203", tabctl.m_BodyGradientColor1)
        Assert.Equal("GlobalColor2", tabctl.m_HoverGradientColor2)
    End Sub

    <Fact>
    Public Sub HostCallsAnswerForThisObject()
        Dim kernel As CLMKernel = Nothing
        Dim tabctl As OBJTabCtl = NewTabCtl(kernel)
        Assert.Equal("TabCtl", tabctl.GetPresetName())
        Assert.IsType(Of TabCtlPropertyClass)(tabctl.GetPropertyClass())
        Assert.Null(tabctl.GetTabLink(Nothing))

        CType(tabctl.tabs(2), CTab).title = "Contact"
        ' GetInfo copies the tab titles onto their canvases, here the third canvas's new title.
        tabctl.GetInfo()
        Dim canvas As OBJCanvas = New KernManage.CKernelManage().GetManageObjectFromName(kernel, Children(tabctl)(2))
        Assert.Equal("Contact", canvas.m_Title)

        Dim panels() As HostPanel = {New TabOptions, New TabActions, New TabRollOver, New TabPosition}
        ' Each Set call binds its panel to the wrapper and shows it; the options panel also shows
        ' the preset name.
        tabctl.SetTabOptions(panels(0))
        tabctl.SetTabActions(panels(1))
        tabctl.SetTabRollOver(panels(2))
        tabctl.SetTabPosition(panels(3))
        For Each panel As HostPanel In panels
            Assert.Same(tabctl.m_objectwrp, panel.m_objet)
            Assert.True(panel.Visible)
        Next
        Assert.Equal("Preset: TabCtl", panels(0).m_strSetting)
    End Sub
End Class
