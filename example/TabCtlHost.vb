' The start: a short example program that does the host program's part for one tab control, over the
' host stand-ins in stubs/. mono TabCtlExample.exe PAGE [OUTDIR] opens PAGE (or inserts a new tab
' control), shows the design view and the property panels, and when the window closes saves PAGE and,
' with OUTDIR, publishes index.html and the frame strips there.
Public Module TabCtlHost
    ''' <summary>
    ''' Set as fio.strindent only around the control's own Load and Save, so OpenPage and SavePage
    ''' must use the same value for the control's lines to read back.
    ''' </summary>
    Public Const INDENT As String = "   "

    ''' <summary>Makes the tab control object and its OBJTabCtl, as the host does for a plug-in object.</summary>
    Public Function CreateTabCtl(ByVal kernel As CLMKernel) As OBJTabCtl
        Dim objet As CLMObject = Nothing
        ' AddObjectNoDlgDim0 returns the new object's name, and GetObjectFromName turns that name
        ' into the object.
        kernel.GetObjectFromName(kernel.AddObjectNoDlgDim0("LMTabCtl"), objet)
        Dim tabctl As New OBJTabCtl
        ' Attaching the manage object before Init lets name lookups reach this OBJTabCtl,
        ' including a canvas that checks its parent's m_manage for OverwriteCanvasExportCSSObject.
        objet.m_manage = tabctl
        tabctl.Init(objet)
        Return tabctl
    End Function

    ''' <summary>Places a new tab control: default size, then its first tabs.</summary>
    Public Sub InsertTabCtl(ByVal tabctl As OBJTabCtl)
        ' GetDefaultWH writes through ByRef straight into the object's w and h fields, so Main
        ' only needs to set the place beforehand.
        tabctl.GetDefaultWH(tabctl.m_objectwrp.w, tabctl.m_objectwrp.h)
        tabctl.AddNewTab()
    End Sub

    ''' <summary>
    ''' The lookup is repeated on each call and gives Nothing for an unknown name, so callers pass
    ''' only names of existing canvases.
    ''' </summary>
    Private Function Canvas(ByVal tabctl As OBJTabCtl, ByVal name As String) As LMCanvas.OBJCanvas
        Dim kernel As CLMKernel = Nothing
        tabctl.m_objectwrp.GetKernel(kernel)
        Return New KernManage.CKernelManage().GetManageObjectFromName(kernel, name)
    End Function

    ''' <summary>
    ''' Reads a page written by SavePage: the object's place, its canvases (title, background,
    ''' edit-visibility), then the object's own lines after its marker. False when Load fails.
    ''' </summary>
    Public Function OpenPage(ByVal tabctl As OBJTabCtl, ByVal strPage As String) As Boolean
        Dim kernel As CLMKernel = Nothing
        Dim objet As CLMObject = tabctl.m_objectwrp
        Dim fio As New KernFileIO.KernFileIO(strPage, False)
        Dim line As String = ""
        Dim ok As Boolean
        objet.GetKernel(kernel)
        Try
            fio.LoadStringW(line)
            ' The first line is "x y w h" with single spaces, as SavePage writes it; a short or
            ' non-numeric line throws here, and the Catch makes the result False.
            Dim xywh() As String = line.Split(" "c)
            objet.SetXYWH(xywh(0), xywh(1), xywh(2), xywh(3), False)
            fio.LoadStringW(line)
            ' The second line is the canvas count; a count of 0 skips the loop.
            For i As Integer = 1 To CInt(line)
                ' Canvases are created fresh with kernel-chosen names, since the page stores none;
                ' AddChild appends, so child order follows file order.
                Dim name As String = kernel.AddObjectNoDlgDim0("LMCanvas")
                Dim child As CLMObject = Nothing
                kernel.GetObjectFromName(name, child)
                objet.AddChild(name)
                child.Lock = True
                ' m_Title and m_BackgroundColor1 are fields, so LoadStringW's ByRef fills them
                ' directly. Each canvas takes three lines: title, colour, then visibility.
                fio.LoadStringW(Canvas(tabctl, name).m_Title)
                fio.LoadStringW(Canvas(tabctl, name).m_BackgroundColor1)
                fio.LoadStringW(line)
                ' Any text other than "1" reads as hidden.
                child.IsEditVisible = (line = "1")
            Next
            ' Lines up to the marker are skipped. strindent is still "" here, matching SavePage,
            ' which writes the marker before setting the indent. If the marker never comes,
            ' reading runs off the end and the Catch returns False.
            Do
                fio.LoadStringW(line)
            Loop Until line = tabctl.SetPageMarkerTag()
            ' Set only after the marker, so just the control's own lines have the indent removed.
            fio.strindent = INDENT
            ok = tabctl.Load(fio)
        Catch ex As Exception
            ok = False
        Finally
            fio.Close()
        End Try
        ' The control is activated only after a successful read.
        If ok Then
            tabctl.OnActivated()
        End If
        Return ok
    End Function

    ''' <summary>
    ''' For a control at 10,10 of 300x200 with two canvases, the page starts "10 10 300 200", then
    ''' "2", then three lines per canvas, the marker, the indented control lines and a closing "}".
    ''' </summary>
    Public Sub SavePage(ByVal tabctl As OBJTabCtl, ByVal strPage As String)
        Dim objet As CLMObject = tabctl.m_objectwrp
        Dim kernel As CLMKernel = Nothing
        Dim names() As String = Nothing
        Dim fio As New KernFileIO.KernFileIO(strPage, True)
        objet.GetKernel(kernel)
        objet.GetChildsName(names)
        tabctl.PreSave()
        fio.WriteString(objet.x & " " & objet.y & " " & objet.w & " " & objet.h)
        ' OpenPage reads exactly this many three-line groups.
        fio.WriteString(names.Length)
        For Each name As String In names
            Dim child As CLMObject = Nothing
            kernel.GetObjectFromName(name, child)
            fio.WriteString(Canvas(tabctl, name).m_Title)
            fio.WriteString(Canvas(tabctl, name).m_BackgroundColor1)
            ' Written as "1"/"0" to match OpenPage's test for "1".
            fio.WriteString(If(child.IsEditVisible, "1", "0"))
        Next
        fio.WriteString(tabctl.SetPageMarkerTag())
        fio.strindent = INDENT
        tabctl.Save(fio)
        ' The indent is cleared so the closing "}" starts its line.
        fio.strindent = ""
        fio.WriteString("}")
        fio.Close()
    End Sub

    ''' <summary>
    ''' Writes index.html into strOutDir: the frame strips as the control's background, each canvas's
    ''' CSS rule, the tab headers around the canvases, and the script entry.
    ''' </summary>
    Public Sub Publish(ByVal tabctl As OBJTabCtl, ByVal strOutDir As String)
        Dim objet As CLMObject = tabctl.m_objectwrp
        Dim kernel As CLMKernel = Nothing
        Dim names() As String = Nothing
        Dim userid As String = tabctl.ObjectName
        Dim filetop As String = "", filemiddle As String = "", filebottom As String = ""
        Dim htop, hmiddle, tab As Integer
        ' This is the height below the body; with h 200, m_BodyY 30 and m_BodyH 150 it is 20.
        ' SplitImage receives it and the other heights ByRef.
        Dim hbottom As Integer = objet.h - tabctl.m_BodyY - tabctl.m_BodyH
        objet.GetKernel(kernel)
        objet.GetChildsName(names)
        Directory.CreateDirectory(strOutDir)
        ' The output folder becomes the site folder, so FileToRelatifPathWeb makes paths relative
        ' to index.html.
        kernel.m_strSiteFolder = strOutDir
        ' ReGenerate runs before SplitImage, so the strips are cut from the current geometry.
        tabctl.ReGenerate()
        tabctl.SplitImage(Path.Combine(strOutDir, userid & ".png"), objet.w, objet.h, filetop, htop, filemiddle, hmiddle, filebottom, hbottom)

        Dim fio As New KernFileIO.KernFileIO(Path.Combine(strOutDir, "index.html"), True)
        fio.WriteString("<!DOCTYPE html>")
        fio.WriteString("<html><head><meta charset='utf-8'><style>")
        ' The three backgrounds layer the top strip at the top, the bottom strip at the bottom and
        ' the middle strip repeated down. Only filebottom is passed through FileToRelatifPathWeb.
        fio.WriteString("#" & userid & " {position:absolute;left:" & objet.x & "px;top:" & objet.y & "px;width:" & objet.w & "px;height:" & objet.h & "px;" & _
            "background:url('" & filetop & "') no-repeat left top, url('" & kernel.FileToRelatifPathWeb(filebottom) & "') no-repeat left bottom, url('" & filemiddle & "') repeat-y left top;}")
        For i As Integer = 0 To names.Length - 1
            Dim child As CLMObject = Nothing
            kernel.GetObjectFromName(names(i), child)
            ' The z-index runs from 1 in child order, and every canvas is exported visible. The
            ' canvas name serves as the CSS id, matching the divs written below.
            Canvas(tabctl, names(i)).ExportCSSObject(fio, names(i), i + 1, True, child.x, child.y, child.w, child.h)
        Next
        fio.WriteString("</style></head><body>")
        ' ExportHTMLLayoutObjectPre always runs, but the canvas divs and
        ' ExportHTMLLayoutObjectNext follow only when it returns True and there is at least one
        ' canvas. tab carries state from Pre to Next.
        If tabctl.ExportHTMLLayoutObjectPre(fio, "", "", "", userid, tab) AndAlso names.Length > 0 Then
            fio.strindent = INDENT
            For Each name As String In names
                fio.WriteString("<div id='" & name & "'><div id='" & name & "Alpha'></div><div id='" & name & "NoAlpha'></div></div>")
            Next
            fio.strindent = ""
            tabctl.ExportHTMLLayoutObjectNext(fio, "", tab)
        End If
        ' LMObjects and objindex are declared ahead of the control's script, which is written
        ' after them.
        fio.WriteString("<script>var LMObjects = new Array(); var objindex = 0;")
        tabctl.ExportToDHTML(fio, userid, "'" & userid & "'")
        fio.WriteString("</script></body></html>")
        fio.Close()
    End Sub

    Public Sub Main(ByVal args() As String)
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: TabCtlExample PAGE [OUTDIR]")
            ' Exit ends the process, so nothing below runs without a PAGE.
            Environment.Exit(2)
        End If
        ' A full path is used so the site folder becomes the page's own directory.
        Dim strPage As String = Path.GetFullPath(args(0))
        Dim kernel As New CLMKernel
        kernel.m_strSiteFolder = Path.GetDirectoryName(strPage)
        Dim tabctl As OBJTabCtl = CreateTabCtl(kernel)
        Dim objet As CLMObject = tabctl.m_objectwrp

        If File.Exists(strPage) Then
            If Not OpenPage(tabctl, strPage) Then
                Console.Error.WriteLine("cannot read " & strPage)
                Environment.Exit(1)
            End If
        Else
            ' Only the place matters here; InsertTabCtl sets the default size.
            objet.SetXYWH(10, 10, 0, 0, False)
            InsertTabCtl(tabctl)
        End If

        Dim form As New Form With {.Text = "LMTabCtl example - " & Path.GetFileName(strPage), .Width = 900, .Height = 560}
        Dim view As New PictureBox With {.Dock = DockStyle.Fill, .BackColor = Color.White}
        Dim properties As New TabControl With {.Dock = DockStyle.Right, .Width = 320}
        AddHandler view.Paint, Sub(sender As Object, e As PaintEventArgs) tabctl.Draw(e.Graphics, objet.x, objet.y, objet.w, objet.h)
        ' Both kernel events trigger a redraw of the design view.
        AddHandler kernel.PropertyChanged, Sub(name As String) view.Invalidate()
        AddHandler kernel.ObjectMoved, Sub(index As Integer) view.Invalidate()

        ' The order here must match the four Set calls and the first four titles.
        Dim panels() As LMHostPanels.HostPanel = {New LMHostPanels.TabOptions, New LMHostPanels.TabActions, New LMHostPanels.TabRollOver, New LMHostPanels.TabPosition}
        tabctl.SetTabOptions(panels(0))
        tabctl.SetTabActions(panels(1))
        tabctl.SetTabRollOver(panels(2))
        tabctl.SetTabPosition(panels(3))
        ' The fifth title is the preset name; its page gets no host panel, and ShowTabElement
        ' fills it instead.
        Dim titles() As String = {"Options", "Actions", "Roll-over", "Position", tabctl.GetPresetName()}
        For i As Integer = 0 To titles.Length - 1
            properties.TabPages.Add(New TabPage(titles(i)))
            If i < panels.Length Then
                panels(i).Dock = DockStyle.Fill
                properties.TabPages(i).Controls.Add(panels(i))
            End If
        Next
        tabctl.ShowTabElement(properties.TabPages(4))
        properties.SelectedIndex = 4

        ' The fill control is added first, so the right-docked panel added after it claims its
        ' edge and the view takes the rest.
        form.Controls.Add(view)
        form.Controls.Add(properties)
        Application.Run(form)

        ' Run returns when the window closes, so the page is saved on every run. Publishing
        ' happens only when OUTDIR is given.
        SavePage(tabctl, strPage)
        If args.Length > 1 Then
            Publish(tabctl, Path.GetFullPath(args(1)))
        End If
    End Sub
End Module
