Imports System.Reflection
Imports System.Windows.Forms
Imports LMCanvas
Imports LMWebCreatorKernelRes10

''' <summary>The property panel, opened the host's way and worked as a user would.</summary>
Public Class PanelTests
    ''' <summary>
    ''' ShowTabElement puts the property panel into the page as its first control, which is how the
    ''' host opens it.
    ''' </summary>
    Private Shared Function Open(ByVal tabctl As OBJTabCtl) As TabTabCtl
        Dim page As New TabPage
        tabctl.ShowTabElement(page)
        Return page.Controls(0)
    End Function

    ''' <summary>
    ''' Searches the whole panel tree by control name and takes the first match; a missing name
    ''' throws.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal panel As TabTabCtl, ByVal name As String) As T
        Return panel.Controls.Find(name, True)(0)
    End Function

    ''' <summary>Raises a control's event as the user's keystroke, click or focus change does.</summary>
    Private Shared Sub Fire(ByVal ctl As Control, ByVal method As String, ByVal e As EventArgs)
        ' The On methods are protected, so reflection calls them on Control to raise the same
        ' events a user's action would.
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {e})
    End Sub

    ''' <summary>
    ''' Sets the text first and then raises KeyUp with the given key, as typing and pressing that
    ''' key would.
    ''' </summary>
    Private Shared Sub TypeInto(ByVal box As Control, ByVal text As String, ByVal key As Keys)
        box.Text = text
        Fire(box, "OnKeyUp", New KeyEventArgs(key))
    End Sub

    Private Shared Function Field(ByVal tabctl As OBJTabCtl, ByVal name As String) As Object
        Return GetType(OBJTabCtl).GetField(name).GetValue(tabctl)
    End Function

    ''' <summary>Each tab's title matches the canvas at the same place among the children.</summary>
    Private Shared Sub AssertMatched(ByVal kernel As CLMKernel, ByVal tabctl As OBJTabCtl)
        ' Tabs and child canvases must stay equal in number and order, since titles are matched by
        ' position.
        Dim names() As String = Children(tabctl)
        Assert.Equal(names.Length, tabctl.tabs.Count)
        For i As Integer = 0 To names.Length - 1
            Dim canvas As OBJCanvas = New KernManage.CKernelManage().GetManageObjectFromName(kernel, names(i))
            Assert.Equal(CType(tabctl.tabs(i), CTab).title, canvas.m_Title)
        Next
    End Sub

    <Fact>
    Public Sub PanelShowsTheObjectAndResetsForTheNext()
        Dim kernel As CLMKernel = Nothing
        Dim first As OBJTabCtl = NewTabCtl(kernel)
        Dim panel As TabTabCtl = Open(first)
        ' The first opening shows the defaults: roundness 5, header 30, font size 14, centred
        ' titles and scrolling entry 4.
        Assert.Equal("5", Find(Of TextBox)(panel, "txtCornerRoundness").Text)
        Assert.Equal("30", Find(Of TextBox)(panel, "txtHeaderHeight").Text)
        Assert.Equal(0, Find(Of ComboBox)(panel, "cbBodyGradientStyle").SelectedIndex)
        Assert.Equal("ARGB:80000000", Find(Of UCLibColorCombo)(panel, "UcLibShadowColor").Couleur)
        Assert.Equal("GlobalSelect", Find(Of UCLibColorCombo)(panel, "UcLibHoverGradientColor1").Couleur)
        Assert.Equal("14", Find(Of ComboBox)(panel, "cboFontSize").Text)
        Assert.True(Find(Of RadioButton)(panel, "radAlignCenter").Checked)
        Assert.True(Find(Of RadioButton)(panel, "radRelative").Checked)
        Assert.Equal(4, Find(Of ComboBox)(panel, "ComboSrolling").SelectedIndex)
        Dim list As ListBox = Find(Of ListBox)(panel, "ListBox1")
        Assert.Equal(3, list.Items.Count)
        Assert.Equal(0, list.SelectedIndex)

        ' A second object with other values opens in the same panel instance, which must refill
        ' every control: lfHeight -16 shows as size 12 and weight 700 as bold.
        Dim second As OBJTabCtl = NewTabCtl(kernel)
        second.m_ShapeRoundness = 9
        second.m_HeaderGradientStyle = 5
        second.m_butAlign = 2
        second.m_butSizing = 0
        second.m_scrolling = OBJTabCtl.settingNo
        second.m_logfont.lfHeight = -16
        second.m_logfont.lfWeight = 700
        second.selectTab(Children(second)(2))
        Assert.Same(panel, Open(second))
        Assert.Equal("9", Find(Of TextBox)(panel, "txtCornerRoundness").Text)
        Assert.Equal(5, Find(Of ComboBox)(panel, "cbHeaderGradientStyle").SelectedIndex)
        Assert.Equal("12", Find(Of ComboBox)(panel, "cboFontSize").Text)
        Assert.True(Find(Of CheckBox)(panel, "chkBold").Checked)
        Assert.True(Find(Of RadioButton)(panel, "radAlignRight").Checked)
        Assert.True(Find(Of RadioButton)(panel, "radEven").Checked)
        Assert.Equal(1, Find(Of ComboBox)(panel, "ComboSrolling").SelectedIndex)
        ' The tab list follows the object's selected tab, 2, which was picked before opening.
        Assert.Equal(2, list.SelectedIndex)
    End Sub

    <Fact>
    Public Sub NumericBoxesCommitOnEnterOrLeavingAndRestoreOnEscape()
        Dim kernel As CLMKernel = Nothing
        Dim tabctl As OBJTabCtl = NewTabCtl(kernel)
        Dim panel As TabTabCtl = Open(tabctl)
        Dim told As New List(Of String)
        ' told collects the object names the kernel reports through PropertyChanged.
        AddHandler kernel.PropertyChanged, Sub(name As String) told.Add(name)
        Dim boxes(,) As String = {{"txtCornerRoundness", "m_ShapeRoundness"}, {"txtBorderThickness", "m_BorderThickness"}, _
            {"txtLightAngle", "m_LightAngle"}, {"txtElevation", "m_Elevation"}, {"txtShadowBlur", "m_ShadowBlur"}, {"txtHeaderHeight", "m_HeaderHeight"}}
        For i As Integer = 0 To boxes.GetLength(0) - 1
            Dim box As TextBox = Find(Of TextBox)(panel, boxes(i, 0))
            Dim before As Bitmap = tabctl.m_bmptabctl
            Dim undos As Integer = kernel.m_undo.Count
            told.Clear()

            ' Enter commits 7: the field changes, one undo entry is added, the object's name is
            ' reported, and a new bitmap replaces the old one.
            TypeInto(box, "7", Keys.Enter)
            Assert.Equal(7, Field(tabctl, boxes(i, 1)))
            Assert.Equal(undos + 1, kernel.m_undo.Count)
            Assert.Contains(tabctl.ObjectName, told)
            Assert.NotSame(before, tabctl.m_bmptabctl)

            ' Escape restores the box to the committed 7; leaving with abc keeps the value and
            ' adds no undo entry, while leaving with 6 commits it as the second entry.
            TypeInto(box, "8", Keys.Escape)
            Assert.Equal("7", box.Text)
            box.Text = "abc"
            Fire(box, "OnLostFocus", EventArgs.Empty)
            Assert.Equal(7, Field(tabctl, boxes(i, 1)))
            box.Text = "6"
            Fire(box, "OnLostFocus", EventArgs.Empty)
            Assert.Equal(6, Field(tabctl, boxes(i, 1)))
            Assert.Equal(undos + 2, kernel.m_undo.Count)
        Next
    End Sub

    <Fact>
    Public Sub CombosPickersRadiosAndBoxesReachTheObject()
        Dim kernel As CLMKernel = Nothing
        Dim tabctl As OBJTabCtl = NewTabCtl(kernel)
        Dim panel As TabTabCtl = Open(tabctl)
        Dim undos As Integer = kernel.m_undo.Count

        For Each pair As String() In {New String() {"cbBodyGradientStyle", "m_BodyGradientStyle"}, _
                New String() {"cbHeaderGradientStyle", "m_HeaderGradientStyle"}, New String() {"cbHoverGradientStyle", "m_HoverGradientStyle"}}
            ' Setting SelectedIndex raises the change event without any user input, and style 3
            ' reaches the matching field.
            Find(Of ComboBox)(panel, pair(0)).SelectedIndex = 3
            Assert.Equal(3, Field(tabctl, pair(1)))
        Next

        Dim pickers(,) As String = {{"UcLibBorderColor", "m_BorderColor"}, {"UcLibShadowColor", "m_ShadowColor"}, _
            {"UcLibBodyGradientColor1", "m_BodyGradientColor1"}, {"UcLibBodyGradientColor2", "m_BodyGradientColor2"}, _
            {"UcLibHeaderGradientColor1", "m_HeaderGradientColor1"}, {"UcLibHeaderGradientColor2", "m_HeaderGradientColor2"}, _
            {"UcLibHoverGradientColor1", "m_HoverGradientColor1"}, {"UcLibHoverGradientColor2", "m_HoverGradientColor2"}, _
            {"UCLibFontColor", "m_fontColor"}}
        For i As Integer = 0 To pickers.GetLength(0) - 1
            ' The picker's inner ComboBox is fed directly; Enter on it commits through
            ' UCLibColorCombo, which raises SettingChanged only for a parsable colour that differs
            ' from the current one.
            Dim combo As ComboBox = Find(Of UCLibColorCombo)(panel, pickers(i, 0)).Controls.OfType(Of ComboBox)().First()
            TypeInto(combo, "ARGB:FF102030", Keys.Enter)
            Assert.Equal("ARGB:FF102030", Field(tabctl, pickers(i, 1)))
        Next

        Dim size As ComboBox = Find(Of ComboBox)(panel, "cboFontSize")
        ' Size 12 is written back as lfHeight -16; the checks and radios write weight 700, italic
        ' and underline 1, alignment 0 or 2, and even sizing 0.
        size.SelectedIndex = size.Items.IndexOf("12")
        Assert.Equal(-16, tabctl.m_logfont.lfHeight)
        Find(Of CheckBox)(panel, "chkBold").Checked = True
        Assert.Equal(700, tabctl.m_logfont.lfWeight)
        Find(Of CheckBox)(panel, "chkItalic").Checked = True
        Assert.Equal(1, tabctl.m_logfont.lfItalic)
        Find(Of CheckBox)(panel, "chkUnderline").Checked = True
        Assert.Equal(1, tabctl.m_logfont.lfUnderline)
        Find(Of RadioButton)(panel, "radAlignLeft").Checked = True
        Assert.Equal(0, tabctl.m_butAlign)
        Find(Of RadioButton)(panel, "radAlignRight").Checked = True
        Assert.Equal(2, tabctl.m_butAlign)
        Find(Of RadioButton)(panel, "radEven").Checked = True
        Assert.Equal(0, tabctl.m_butSizing)
        Find(Of ComboBox)(panel, "ComboSrolling").SelectedIndex = 2
        Assert.Equal(OBJTabCtl.settingAutoH, tabctl.m_scrolling)
        Assert.True(kernel.m_undo.Count >= undos + 19)
    End Sub

    <Fact>
    Public Sub TabsAreAddedRenamedMovedPickedAndRemovedTogetherWithTheirCanvases()
        Dim kernel As CLMKernel = Nothing
        Dim tabctl As OBJTabCtl = NewTabCtl(kernel)
        Dim panel As TabTabCtl = Open(tabctl)
        Dim list As ListBox = Find(Of ListBox)(panel, "ListBox1")
        Dim title As TextBox = Find(Of TextBox)(panel, "txtTitle")
        Dim butRemove As Button = Find(Of Button)(panel, "butRemove")

        ' Add appends a tab titled Section, with a matching canvas at the end of the children.
        Fire(Find(Of Button)(panel, "butAdd"), "OnClick", EventArgs.Empty)
        Assert.Equal(4, tabctl.tabs.Count)
        Assert.Equal("Section", CType(tabctl.tabs(3), CTab).title)
        AssertMatched(kernel, tabctl)

        ' Picking a list row selects that tab, and a title typed with Enter renames both the tab
        ' and its canvas.
        list.SelectedIndex = 3
        Assert.Equal(Children(tabctl)(3), tabctl.getSelectedTabName())
        TypeInto(title, "News", Keys.Enter)
        Assert.Equal("News", CType(tabctl.tabs(3), CTab).title)
        AssertMatched(kernel, tabctl)

        Dim news As String = Children(tabctl)(3)
        ' Up swaps the selected tab and its canvas with the previous ones and keeps the selection
        ' on the moved tab; Down moves it back.
        Fire(Find(Of Button)(panel, "butUp"), "OnClick", EventArgs.Empty)
        Assert.Equal(news, Children(tabctl)(2))
        Assert.Equal(2, tabctl.getSelectedTabIndex())
        AssertMatched(kernel, tabctl)
        Fire(Find(Of Button)(panel, "butDown"), "OnClick", EventArgs.Empty)
        Assert.Equal(news, Children(tabctl)(3))
        AssertMatched(kernel, tabctl)

        list.SelectedIndex = 0
        ' Selecting row 0 makes its canvas current and loads its title into the box.
        Assert.Same(New KernManage.CKernelManage().GetManageObjectFromName(kernel, Children(tabctl)(0)), tabctl.GetCurrentCanvas())
        Assert.Equal("Section 1", title.Text)

        Dim removed As String = Children(tabctl)(0)
        ' Remove deletes the selected tab's canvas from the kernel, shifts the next tab to index 0
        ' and selects it.
        Fire(butRemove, "OnClick", EventArgs.Empty)
        Dim objet As CLMObject = Nothing
        kernel.GetObjectFromName(removed, objet)
        Assert.Null(objet)
        Assert.Equal("Section 2", CType(tabctl.tabs(0), CTab).title)
        Assert.Equal(0, tabctl.getSelectedTabIndex())
        AssertMatched(kernel, tabctl)
        ' Two more removals leave one tab, and Remove is then disabled, so the last tab cannot be
        ' removed.
        Fire(butRemove, "OnClick", EventArgs.Empty)
        Fire(butRemove, "OnClick", EventArgs.Empty)
        Assert.Equal(1, tabctl.tabs.Count)
        AssertMatched(kernel, tabctl)
        Assert.False(butRemove.Enabled)
    End Sub
End Class
