' A property panel for an OBJTabCtl tab control: it copies the object's settings into its controls
' and writes each user edit back. Init or Reset binds the panel to the kernel through m_objwrp,
' then FillTabCtlTab fills the controls. Each edit handler then pushes an undo snapshot of
' m_objwrp, changes one field of m_tabctl and calls UpdatePreview to regenerate and redisplay the
' object. m_blnInitDone blocks the handlers while controls are being filled, so that filling them
' creates no undo entries. The tab list keeps three sequences aligned by index: ListBox1 rows, the
' child names of m_objwrp and m_tabctl.tabs. Adding, removing and moving tabs changes all three
' together.
Partial Public Class TabTabCtl
    ''' <summary>
    ''' Kernel-side wrapper of the edited object; its child names give the tab canvases in list
    ''' order.
    ''' </summary>
    Public m_objwrp As LMHypKernelWrp10.CLMObject
    ''' <summary>
    ''' The tab-control object being edited; every handler reads and writes its public fields
    ''' directly.
    ''' </summary>
    Public m_tabctl As OBJTabCtl
    Public m_kernel As LMHypKernelWrp10.CLMKernel
    ''' <summary>
    ''' Helper used to reach a child canvas as an LMCanvas.OBJCanvas by name, so its title and
    ''' background can be set.
    ''' </summary>
    Public m_kernelmanage As KernManage.CKernelManage
    Public lang As String
    Public slang As String
    ''' <summary>
    ''' False until FillTabCtlTab has finished, and cleared again by Reset; while it is false, most
    ''' change handlers and UpdatePreview return at once.
    ''' </summary>
    Private m_blnInitDone As Boolean
    Private OpenFile As LMWebCreatorKernelRes10.ClassOpenFile
    Private ResMan As System.Resources.ResourceManager

    Private KernelUtil As LMWebCreatorKernelRes10.Util

    <System.Runtime.InteropServices.DllImport("gdi32.dll", EntryPoint:="GetDeviceCaps")> _
    Public Shared Function GetDeviceCaps(ByVal hDC As IntPtr, ByVal nIndex As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("User32.dll", EntryPoint:="GetDC", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Auto, CallingConvention:=System.Runtime.InteropServices.CallingConvention.StdCall)> _
    Public Shared Function GetDC(ByVal hwnd As IntPtr) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("User32.dll", EntryPoint:="ReleaseDC", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Auto, CallingConvention:=System.Runtime.InteropServices.CallingConvention.StdCall)> _
    Public Shared Function ReleaseDC(ByVal hwnd As IntPtr, ByVal hDC As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Index passed to GetDeviceCaps for the screen's vertical pixels per logical inch, used to
    ''' convert between point sizes and LOGFONT heights.
    ''' </summary>
    Const LOGPIXELSY As Integer = 90
    ''' <summary>
    ''' Standard LOGFONT weights written by the Bold check box; only FW_BOLD reads back as checked.
    ''' </summary>
    Const FW_BOLD As Integer = 700
    Const FW_NORMAL As Integer = 400

    ''' <summary>
    ''' Font family names shared by every instance of the panel and filled by the first Init; a VB
    ''' Collection is 1-based, but only For Each reads it here.
    ''' </summary>
    Private Shared s_fonts As New Collection

    ''' <summary>
    ''' Only stores the object references; Init must run afterwards before the panel reflects or
    ''' edits anything.
    ''' </summary>
    Public Sub New(ByVal objmanage As OBJTabCtl, ByVal obj As LMHypKernelWrp10.CLMObject)
        InitializeComponent()
        m_tabctl = objmanage
        m_objwrp = obj
    End Sub

    ''' <summary>
    ''' Binds the panel to m_objwrp's kernel, lists the installed font families once for every
    ''' panel, then fills the controls from m_tabctl.
    ''' </summary>
    Public Sub Init()
        ' GetKernel fills m_kernel by reference from the wrapped object.
        m_objwrp.GetKernel(m_kernel)
        m_kernelmanage = New KernManage.CKernelManage
        ' The resource set supplies the default title given to new tabs in butAdd_Click.
        ResMan = New System.Resources.ResourceManager("LMTabCtl.strings", Me.GetType().Assembly)

        ' Only the first panel to initialise enumerates the installed families; later panels reuse
        ' the shared list.
        If s_fonts.Count = 0 Then
            For Each family As System.Drawing.FontFamily In System.Drawing.FontFamily.Families
                s_fonts.Add(family.Name)
            Next
        End If
        ' The empty check keeps a Reset on the same panel from adding each font name a second
        ' time.
        If cboFontFace.Items.Count = 0 Then
            For Each strFont As String In s_fonts
                cboFontFace.Items.Add(strFont)
            Next
        End If

        ' FillTabCtlTab runs while the flag is still false, so the change events it raises by
        ' setting controls are ignored; setting the flag first would push undo entries and
        ' regenerate for every field.
        FillTabCtlTab()
        m_blnInitDone = True
    End Sub


    ''' <summary>
    ''' Rebinds an existing panel to another tab control; the flag is cleared before the refill so
    ''' control events cannot write old control values into the new object.
    ''' </summary>
    Public Sub Reset(ByVal objmanage As OBJTabCtl, ByVal obj As LMHypKernelWrp10.CLMObject)
        m_blnInitDone = False
        m_tabctl = objmanage
        m_objwrp = obj
        Call Init()
    End Sub

    ''' <summary>
    ''' Numeric fields are assigned to Text through implicit string conversion; alignment or sizing
    ''' values with no matching case leave the radio buttons as they were.
    ''' </summary>
    Private Sub FillTabCtlTab()

        Dim hDC As IntPtr
        Dim LogicalY As Integer


        refreshLbxSelectTab()

        txtCornerRoundness.Text = m_tabctl.m_ShapeRoundness
        txtBorderThickness.Text = m_tabctl.m_BorderThickness
        UcLibBorderColor.Couleur = m_tabctl.m_BorderColor
        UcLibShadowColor.Couleur = m_tabctl.m_ShadowColor
        UcLibBodyGradientColor1.Couleur = m_tabctl.m_BodyGradientColor1
        UcLibBodyGradientColor2.Couleur = m_tabctl.m_BodyGradientColor2
        txtLightAngle.Text = m_tabctl.m_LightAngle
        txtElevation.Text = m_tabctl.m_Elevation
        txtShadowBlur.Text = m_tabctl.m_ShadowBlur
        cbBodyGradientStyle.SelectedIndex = m_tabctl.m_BodyGradientStyle

        txtHeaderHeight.Text = m_tabctl.m_HeaderHeight
        cbHeaderGradientStyle.SelectedIndex = m_tabctl.m_HeaderGradientStyle
        UcLibHeaderGradientColor1.Couleur = m_tabctl.m_HeaderGradientColor1
        UcLibHeaderGradientColor2.Couleur = m_tabctl.m_HeaderGradientColor2
        cbHoverGradientStyle.SelectedIndex = m_tabctl.m_HoverGradientStyle
        UcLibHoverGradientColor1.Couleur = m_tabctl.m_HoverGradientColor1
        UcLibHoverGradientColor2.Couleur = m_tabctl.m_HoverGradientColor2


        txtCornerRoundness.Enabled = True
        LabelRoundess.Enabled = txtCornerRoundness.Enabled

        Select Case m_tabctl.m_butAlign
            Case 0
                radAlignLeft.Checked = True
            Case 1
                radAlignCenter.Checked = True
            Case 2
                radAlignRight.Checked = True
        End Select
        Select Case m_tabctl.m_butSizing
            Case 0
                radEven.Checked = True
            Case 1
                radRelative.Checked = True
        End Select


        cboFontFace.Text = m_tabctl.m_logfont.lfFaceName

        ' GetDC(0) gives the screen device context; it is released straight after the one query.
        hDC = GetDC(0)

        LogicalY = GetDeviceCaps(hDC, LOGPIXELSY)
        ReleaseDC(0, hDC)
        Dim val As Double
        ' A negative lfHeight is a character height in pixels, so points = -lfHeight * 72 / dpi;
        ' for example lfHeight -16 at 96 dpi gives 12.
        val = -((m_tabctl.m_logfont.lfHeight * 72) / LogicalY)

        ' Drops the remainder below a multiple of one half, so the box shows whole or half points;
        ' lfHeight -15 at 96 dpi gives 11.25, whose remainder 0.25 is removed to show 11.
        val = val - val Mod (1 / 2)

        cboFontSize.Text = val

        ' Any weight other than exactly FW_BOLD, such as 600, shows as not bold.
        chkBold.Checked = (m_tabctl.m_logfont.lfWeight = FW_BOLD)
        chkItalic.Checked = (m_tabctl.m_logfont.lfItalic <> 0)
        chkUnderline.Checked = (m_tabctl.m_logfont.lfUnderline <> 0)
        UCLibFontColor.Couleur = m_tabctl.m_fontColor

        ' The scrolling settings map to combo rows 0 to 4 in the same order that
        ' ComboSrolling_SelectedIndexChanged maps them back; an unknown value shows as row 1 but
        ' is not written back, because the flag is still false.
        Select Case m_tabctl.m_scrolling
            Case OBJTabCtl.settingYes : ComboSrolling.SelectedIndex = 0
            Case OBJTabCtl.settingNo : ComboSrolling.SelectedIndex = 1
            Case OBJTabCtl.settingAutoH : ComboSrolling.SelectedIndex = 2
            Case OBJTabCtl.settingAutoV : ComboSrolling.SelectedIndex = 3
            Case OBJTabCtl.settingAutoB : ComboSrolling.SelectedIndex = 4
            Case Else : ComboSrolling.SelectedIndex = 1
        End Select

    End Sub

    ''' <summary>
    ''' Shared last step of every edit: regenerate the tab control from its fields, then tell the
    ''' kernel the named object's properties changed.
    ''' </summary>
    Private Sub UpdatePreview()


        If m_blnInitDone = False Then
            Exit Sub
        End If

        m_tabctl.ReGenerate()
        m_kernel.ReflectPropertyChange(m_objwrp.objectname)
    End Sub

    ''' <summary>
    ''' Enter commits by calling the LostFocus handler directly; Escape restores the stored value
    ''' and puts the caret at the end. The other numeric boxes follow the same pattern.
    ''' </summary>
    Private Sub txtCornerRoundness_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCornerRoundness.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            Call txtCornerRoundness_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            txtCornerRoundness.Text = CStr(m_tabctl.m_ShapeRoundness)
            txtCornerRoundness.SelectionStart = txtCornerRoundness.Text.Length
        End If
    End Sub

    ''' <summary>
    ''' The equality test comes first, so an unchanged value records no undo step. Text that CInt
    ''' cannot convert throws, and the empty Catch leaves the field unchanged and the typed text in
    ''' the box. CInt rounds fractions, so "2.5" stores 2.
    ''' </summary>
    Private Sub txtCornerRoundness_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCornerRoundness.LostFocus
        Try
            If m_tabctl.m_ShapeRoundness = CInt(txtCornerRoundness.Text) Then
                Exit Sub
            End If

            ' The undo snapshot is taken before the field changes, so it holds the old value.
            m_kernel.PushUndoModifyObject(m_objwrp, False)


            m_tabctl.m_ShapeRoundness = CInt(txtCornerRoundness.Text)
            UpdatePreview()
        Catch
        End Try

    End Sub


    Private Sub txtBorderThickness_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBorderThickness.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            Call txtBorderThickness_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            txtBorderThickness.Text = CStr(m_tabctl.m_BorderThickness)
            txtBorderThickness.SelectionStart = txtBorderThickness.Text.Length
        End If
    End Sub

    Private Sub txtBorderThickness_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBorderThickness.LostFocus
        Try
            If m_tabctl.m_BorderThickness = CInt(txtBorderThickness.Text) Then
                Exit Sub
            End If

            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_tabctl.m_BorderThickness = CInt(txtBorderThickness.Text)
            UpdatePreview()
        Catch
        End Try
    End Sub


    Private Sub txtLightAngle_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLightAngle.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            Call txtLightAngle_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            txtLightAngle.Text = CStr(m_tabctl.m_LightAngle)
            txtLightAngle.SelectionStart = txtLightAngle.Text.Length
        End If
    End Sub

    Private Sub txtLightAngle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLightAngle.LostFocus
        Try
            ' Same commit path as the other numeric boxes; the angle is stored as typed, with no
            ' range check here.
            If m_tabctl.m_LightAngle = CInt(txtLightAngle.Text) Then
                Exit Sub
            End If
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_tabctl.m_LightAngle = CInt(txtLightAngle.Text)
            UpdatePreview()
        Catch
        End Try

    End Sub

    Private Sub txtElevation_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtElevation.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            Call txtElevation_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            txtElevation.Text = CStr(m_tabctl.m_Elevation)
            txtElevation.SelectionStart = txtElevation.Text.Length
        End If
    End Sub

    Private Sub txtElevation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtElevation.LostFocus
        Try
            ' Elevation is committed the same way, rounded to an integer by CInt.
            If m_tabctl.m_Elevation = CInt(txtElevation.Text) Then
                Exit Sub
            End If
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_tabctl.m_Elevation = CInt(txtElevation.Text)
            UpdatePreview()
        Catch
        End Try
    End Sub

    Private Sub txtShadowBlur_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtShadowBlur.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            Call txtShadowBlur_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            txtShadowBlur.Text = CStr(m_tabctl.m_ShadowBlur)
            txtShadowBlur.SelectionStart = txtShadowBlur.Text.Length
        End If
    End Sub

    Private Sub txtShadowBlur_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtShadowBlur.LostFocus
        Try
            ' Blur is committed the same way; an unconvertible entry is silently ignored.
            If m_tabctl.m_ShadowBlur = CInt(txtShadowBlur.Text) Then
                Exit Sub
            End If
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_tabctl.m_ShadowBlur = CInt(txtShadowBlur.Text)
            UpdatePreview()
        Catch
        End Try
    End Sub


    Private Sub txtHeaderHeight_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHeaderHeight.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            Call txtHeaderHeight_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            txtHeaderHeight.Text = CStr(m_tabctl.m_HeaderHeight)
            txtHeaderHeight.SelectionStart = txtHeaderHeight.Text.Length
        End If
    End Sub

    Private Sub txtHeaderHeight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHeaderHeight.LostFocus
        Try
            ' Header height is committed the same way.
            If m_tabctl.m_HeaderHeight = CInt(txtHeaderHeight.Text) Then
                Exit Sub
            End If
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_tabctl.m_HeaderHeight = CInt(txtHeaderHeight.Text)
            UpdatePreview()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The combo's row index is stored directly as the style number, so the order of its items must
    ''' match the style values the object expects.
    ''' </summary>
    Private Sub cbBodyGradientStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBodyGradientStyle.SelectedIndexChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_tabctl.m_BodyGradientStyle = cbBodyGradientStyle.SelectedIndex

        UpdatePreview()
    End Sub
    Private Sub cbHeaderGradientStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbHeaderGradientStyle.SelectedIndexChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_tabctl.m_HeaderGradientStyle = cbHeaderGradientStyle.SelectedIndex
        UpdatePreview()
    End Sub
    Private Sub cbHoverGradientStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbHoverGradientStyle.SelectedIndexChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If


        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_tabctl.m_HoverGradientStyle = cbHoverGradientStyle.SelectedIndex

        UpdatePreview()
    End Sub

    ''' <summary>
    ''' The colour control's Couleur value is copied into the object unchanged; each colour handler
    ''' below follows this pattern.
    ''' </summary>
    Private Sub UcLibBorderColor_SettingChanged() Handles UcLibBorderColor.SettingChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_tabctl.m_BorderColor = UcLibBorderColor.Couleur
        UpdatePreview()
    End Sub

    Private Sub UcLibShadowColor_SettingChanged() Handles UcLibShadowColor.SettingChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_tabctl.m_ShadowColor = UcLibShadowColor.Couleur
        UpdatePreview()
    End Sub

    Private Sub UcLibBodyGradientColor1_SettingChanged() Handles UcLibBodyGradientColor1.SettingChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_tabctl.m_BodyGradientColor1 = UcLibBodyGradientColor1.Couleur
        UpdatePreview()
    End Sub

    Private Sub UcLibBodyGradientColor2_SettingChanged() Handles UcLibBodyGradientColor2.SettingChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_tabctl.m_BodyGradientColor2 = UcLibBodyGradientColor2.Couleur
        UpdatePreview()
    End Sub

    Private Sub UcLibHeaderGradientColor1_SettingChanged() Handles UcLibHeaderGradientColor1.SettingChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        ' Header gradient colours use the same copy-and-regenerate pattern.
        m_tabctl.m_HeaderGradientColor1 = UcLibHeaderGradientColor1.Couleur
        UpdatePreview()
    End Sub

    Private Sub UcLibHeaderGradientColor2_SettingChanged() Handles UcLibHeaderGradientColor2.SettingChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_tabctl.m_HeaderGradientColor2 = UcLibHeaderGradientColor2.Couleur
        UpdatePreview()
    End Sub

    Private Sub UcLibHoverGradientColor1_SettingChanged() Handles UcLibHoverGradientColor1.SettingChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        ' Hover gradient colours use the same copy-and-regenerate pattern.
        m_tabctl.m_HoverGradientColor1 = UcLibHoverGradientColor1.Couleur
        UpdatePreview()
    End Sub

    Private Sub UcLibHoverGradientColor2_SettingChanged() Handles UcLibHoverGradientColor2.SettingChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_tabctl.m_HoverGradientColor2 = UcLibHoverGradientColor2.Couleur
        UpdatePreview()
    End Sub



    ''' <summary>
    ''' Rebuilds the list from the child names, labelling row i with child name i and the title of
    ''' tabs(i); tabs must therefore have an entry for each child, in the same order.
    ''' </summary>
    Private Sub refreshLbxSelectTab()

        Dim strTable() As String
        Dim item As String
        Dim index As Integer
        Dim objcanvas As LMHypKernelWrp10.CLMObject
        Dim texte As String
        Dim selectedindex As Integer
        ListBox1.Items.Clear()
        selectedindex = -1
        ' GetChildsName fills the array by reference.
        m_objwrp.GetChildsName(strTable)

        For index = 0 To strTable.Length - 1

            item = strTable(index)
            texte = m_tabctl.tabs(index).title
            ListBox1.Items.Add(item & "  -  " & texte)

            m_kernel.GetObjectFromName(item, objcanvas)

            ' The selected row ends up as the last child whose canvas is edit-visible, or -1 if
            ' none is.
            If objcanvas.IsEditVisible Then
                selectedindex = index
            End If
        Next

        ' Setting SelectedIndex can raise ListBox1_SelectedIndexChanged, which reselects that tab
        ' in m_tabctl once the panel is initialised.
        ListBox1.SelectedIndex = selectedindex
        ' With one tab left, Remove, Up and Down are disabled, so the control can never lose its
        ' last tab through this panel.
        butRemove.Enabled = ListBox1.Items.Count > 1
        butUp.Enabled = ListBox1.Items.Count > 1
        butDown.Enabled = ListBox1.Items.Count > 1
    End Sub

    ''' <summary>
    ''' Creates a new canvas child, appends it to the wrapped object and appends a matching CTab, so
    ''' child order and tabs order both grow at the end.
    ''' </summary>
    Private Sub butAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAdd.Click

        Dim name As String
        Dim objcanvas As LMCanvas.OBJCanvas
        Dim texte As String
        Dim tab As CTab
        ' Every step up to UndoPropertyMarkEnd falls between the two marks; the early exit also
        ' calls UndoPropertyMarkEnd so the mark is not left open.
        m_kernel.UndoPropertyMarkBegin(False)
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        name = m_kernel.AddObjectNoDlgDim0("LMCanvas")

        Dim cobjet As LMHypKernelWrp10.CLMObject
        m_kernel.GetObjectFromName(name, cobjet)
        If cobjet Is Nothing Then
            m_kernel.UndoPropertyMarkEnd(False)
            Exit Sub
        End If

        ' AddChild and tabs.Add both append, which keeps the index pairing that
        ' refreshLbxSelectTab relies on.
        m_objwrp.AddChild(name)
        texte = ResMan.GetString("RES_SECTION")

        objcanvas = m_kernelmanage.GetManageObjectFromName(m_kernel, name)
        ' The alpha byte of 00 makes the new section's background fully transparent.
        objcanvas.m_BackgroundColor1 = "ARGB:00FFFFFF"
        objcanvas.m_Title = texte
        txtTitle.Text = texte

        ListBox1.Items.Add(name + "  -  " + texte)
        tab = New CTab()

        tab.title = texte
        m_tabctl.tabs.Add(tab)

        ' The refresh clears and rebuilds every row, including the one just added by hand.
        refreshLbxSelectTab()
        m_kernel.RaiseEventObjectMoved(-1)
        ' The new canvas is locked; butRemove_Click unlocks a canvas before deleting it.
        cobjet.Lock = True

        ' Selection goes back to the tab control itself so its property panel stays in use.
        m_kernel.SelectObjectByName(m_objwrp.objectname)
        m_kernel.UndoPropertyMarkEnd(False)
        m_tabctl.ReGenerate()
    End Sub



    ''' <summary>
    ''' Removes the selected tab's CTab entry, unlocks and deletes its canvas object, then selects a
    ''' neighbouring tab.
    ''' </summary>
    Private Sub butRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRemove.Click
        If Not m_blnInitDone Then Exit Sub
        m_kernel.UndoPropertyMarkBegin(False)
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        Dim tabnames() As String
        Dim strName As String
        Dim index As Integer
        Dim deletedindex As Integer

        strName = m_tabctl.getSelectedTabName()
        deletedindex = m_tabctl.getSelectedTabIndex()
        ' The index comes from m_tabctl's own selection, not from the list box.
        m_tabctl.tabs.RemoveAt(deletedindex)
        txtTitle.Text = ""

        ' On selectionne donc le canvas de la section correspondante 
        m_kernel.UnSelectAll()
        Dim obj As LMHypKernelWrp10.CLMObject
        m_kernel.GetObjectFromName(strName, obj)

        m_kernel.PushUndoModifyObject(obj, False)
        ' The canvas is unlocked, with its own undo snapshot, before it is selected and deleted.
        obj.Lock = False
        ' The selection in m_tabctl has not changed yet, so this selects the same canvas that was
        ' just unlocked.
        m_kernel.SelectObjectByName(m_tabctl.getSelectedTabName())


        m_kernel.DeleteSelectObjets()
        m_objwrp.GetChildsName(tabnames)
        ' The list box still holds the removed row at this point, so its count is one more than
        ' the number of remaining tabs.
        index = ListBox1.SelectedIndex


        ' Removing the last row moves the selection back one; for example, removing row 2 of three
        ' selects the new row 1, while removing row 0 keeps index 0, which is now the former
        ' second tab.
        If index = ListBox1.Items.Count - 1 Then
            index = index - 1
        End If
        If index > -1 Then
            m_tabctl.selectTab(tabnames(index))
        End If
        refreshLbxSelectTab()

        m_kernel.SelectObjectByName(m_tabctl.ObjectName)
        m_kernel.RaiseEventObjectMoved(-1)
        m_kernel.UndoPropertyMarkEnd(False)
        m_tabctl.ReGenerate()
    End Sub


    ''' <summary>
    ''' Swaps the selected tab with the one above it by removing its entry and reinserting it one
    ''' place earlier; only the title is carried into the new CTab.
    ''' </summary>
    Private Sub butUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUp.Click
        If ListBox1.SelectedIndex = 0 Then
            Exit Sub
        End If
        Dim index As Integer
        Dim name As String
        Dim tab As CTab

        index = m_tabctl.getSelectedTabIndex()
        Dim txt As String = m_tabctl.tabs(index).title
        m_tabctl.tabs.RemoveAt(index)
        tab = New CTab()
        tab.title = txt
        m_tabctl.tabs.Insert(index - 1, tab)
        name = m_tabctl.getSelectedTabName()
        ' The kernel object is moved too, so that the child names read back by refreshLbxSelectTab
        ' follow the new tabs order.
        m_kernel.ZorderUP(name)
        Call UpdatePreview()
        refreshLbxSelectTab()
        m_kernel.RaiseEventObjectMoved(-1)
    End Sub

    ''' <summary>
    ''' Mirror of butUp_Click: the entry is reinserted one place later and the canvas moved with
    ''' ZorderDOWN.
    ''' </summary>
    Private Sub butDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDown.Click
        If ListBox1.SelectedIndex = ListBox1.Items.Count - 1 Then
            Exit Sub
        End If
        Dim index As Integer
        Dim name As String
        Dim tab As CTab
        index = m_tabctl.getSelectedTabIndex()

        Dim txt As String = m_tabctl.tabs(index).title
        m_tabctl.tabs.RemoveAt(index)
        tab = New CTab()
        tab.title = txt
        m_tabctl.tabs.Insert(index + 1, tab)
        name = m_tabctl.getSelectedTabName()

        m_kernel.ZorderDOWN(name)
        Call UpdatePreview()
        refreshLbxSelectTab()
        m_kernel.RaiseEventObjectMoved(-1)
    End Sub

    Private Sub ComboSrolling_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboSrolling.SelectedIndexChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        ' Rows 0 to 4 are the inverse of the mapping in FillTabCtlTab; any other index leaves
        ' m_scrolling unchanged, although an undo entry has already been pushed.
        Select Case (ComboSrolling.SelectedIndex)
            Case 0
                m_tabctl.m_scrolling = OBJTabCtl.settingYes
            Case 1
                m_tabctl.m_scrolling = OBJTabCtl.settingNo
            Case 2
                m_tabctl.m_scrolling = OBJTabCtl.settingAutoH
            Case 3
                m_tabctl.m_scrolling = OBJTabCtl.settingAutoV
            Case 4
                m_tabctl.m_scrolling = OBJTabCtl.settingAutoB
        End Select

        Call UpdatePreview()

    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being cleared as well as the one being checked; only the
    ''' checked one pushes undo and writes the value, but both call UpdatePreview.
    ''' </summary>
    Private Sub radAlignLeft_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radAlignLeft.CheckedChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        If radAlignLeft.Checked Then
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_tabctl.m_butAlign = 0

        End If
        UpdatePreview()
    End Sub
    Private Sub radAlignCenter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radAlignCenter.CheckedChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        If radAlignCenter.Checked Then
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_tabctl.m_butAlign = 1

        End If
        UpdatePreview()
    End Sub
    Private Sub radAlignRight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radAlignRight.CheckedChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        If radAlignRight.Checked Then
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_tabctl.m_butAlign = 2

        End If
        UpdatePreview()
    End Sub

    ''' <summary>
    ''' The sizing radios use the same pattern, storing 0 for even and 1 for relative.
    ''' </summary>
    Private Sub radEven_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radEven.CheckedChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        If radEven.Checked Then
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_tabctl.m_butSizing = 0

        End If
        UpdatePreview()
    End Sub
    Private Sub radRelative_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radRelative.CheckedChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        If radRelative.Checked Then
            m_kernel.PushUndoModifyObject(m_objwrp, False)

            m_tabctl.m_butSizing = 1

        End If
        UpdatePreview()
    End Sub

    Private Sub cboFontFace_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFontFace.SelectedIndexChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If

        m_kernel.PushUndoModifyObject(m_objwrp, False)

        ' The face name is taken from the combo's text after a list selection.
        m_tabctl.m_logfont.lfFaceName = cboFontFace.Text
        UpdatePreview()
    End Sub

    ''' <summary>
    ''' Inverse of the display conversion: lfHeight = -(points * dpi / 72), so 12 pt at 96 dpi
    ''' stores -16. 11 pt gives -14.67, which CInt rounds to -15; that reads back as 11.25 and is
    ''' shown as 11.
    ''' </summary>
    Private Sub cboFontSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFontSize.SelectedIndexChanged
        Dim hDC As IntPtr
        Dim LogicalY As Integer
        If m_blnInitDone = False Then
            Exit Sub
        End If

        hDC = GetDC(0)

        LogicalY = GetDeviceCaps(hDC, LOGPIXELSY)
        ReleaseDC(0, hDC)

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_tabctl.m_logfont.lfHeight = CInt(-((CDbl(cboFontSize.Text) * LogicalY) / 72#))
        UpdatePreview()
    End Sub

    Private Sub chkBold_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBold.CheckedChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        If chkBold.Checked Then
            ' Writing either weight replaces any other weight the font had before.
            m_tabctl.m_logfont.lfWeight = FW_BOLD
        Else
            m_tabctl.m_logfont.lfWeight = FW_NORMAL
        End If
        UpdatePreview()
    End Sub

    Private Sub chkUnderline_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUnderline.CheckedChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        If chkUnderline.Checked Then
            ' Stored as 1 or 0; FillTabCtlTab treats any nonzero value as set.
            m_tabctl.m_logfont.lfUnderline = 1
        Else
            m_tabctl.m_logfont.lfUnderline = 0
        End If
        UpdatePreview()
    End Sub

    Private Sub chkItalic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkItalic.CheckedChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        If chkItalic.Checked Then
            ' Italic uses the same 1/0 encoding as underline.
            m_tabctl.m_logfont.lfItalic = 1
        Else
            m_tabctl.m_logfont.lfItalic = 0
        End If
        UpdatePreview()
    End Sub


    Private Sub UCLibFontColor_SettingChanged() Handles UCLibFontColor.SettingChanged
        If m_blnInitDone = False Then
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        ' The text colour is copied unchanged from the colour control.
        m_tabctl.m_fontColor = UCLibFontColor.Couleur
        UpdatePreview()
    End Sub

    Private Sub txtTitle_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTitle.KeyUp
        If m_blnInitDone = False Then
            Exit Sub
        End If

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' Enter commits through the same path as leaving the box; a LostFocus run that follows
            ' finds the title unchanged.
            Call txtTitle_LostFocus(Nothing, Nothing)
            Me.ActiveControl = Nothing
        End If
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            ' Escape restores the stored title of the tab m_tabctl has selected.
            txtTitle.Text = m_tabctl.tabs(m_tabctl.getSelectedTabIndex()).title
            txtTitle.SelectionStart = txtTitle.Text.Length
        End If
    End Sub

    Private Sub txtTitle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.GotFocus
        ' Reloads the stored title each time the box gains focus, discarding any text left in it.
        txtTitle.Text = m_tabctl.tabs(m_tabctl.getSelectedTabIndex()).title
    End Sub
    ''' <summary>
    ''' The title is stored in two places: the canvas's m_Title, which the unchanged check compares
    ''' against, and the tabs entry plus list row at ListBox1.SelectedIndex. Any failure on the way,
    ''' such as having no selected row, is swallowed by the empty Catch.
    ''' </summary>
    Private Sub txtTitle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.LostFocus
        Dim index As Integer
        Dim objcanvas As LMCanvas.OBJCanvas
        Dim texte As String
        Dim strName As String
        If m_blnInitDone = False Then
            Exit Sub
        End If


        Try
            strName = m_tabctl.getSelectedTabName()
            texte = txtTitle.Text
            objcanvas = m_kernelmanage.GetManageObjectFromName(m_kernel, strName)
            If objcanvas.m_Title = texte Then
                Exit Sub
            End If
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            objcanvas.m_Title = texte
            index = ListBox1.SelectedIndex


            m_tabctl.tabs(index).title = texte
            ' Only this row's label is rewritten, in the same "name  -  title" form that
            ' refreshLbxSelectTab builds.
            ListBox1.Items.Item(index) = strName & "  -  " & texte
            UpdatePreview()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Maps the clicked row to the child name at the same index, makes it the selected tab in
    ''' m_tabctl and loads its title into the edit box.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        Dim strTabObjects() As String

        If m_blnInitDone = False Then
            Exit Sub
        End If

        ' SelectedIndex is -1 after the list is cleared or when no canvas is edit-visible; the
        ' title box is then emptied.
        If ListBox1.SelectedIndex <> -1 And ListBox1.Items.Count > 0 Then
            m_objwrp.GetChildsName(strTabObjects)
            m_tabctl.selectTab(strTabObjects(ListBox1.SelectedIndex))
            txtTitle.Text = m_tabctl.tabs(ListBox1.SelectedIndex).title
            m_kernel.RaiseEventObjectMoved(-1)

        Else
            txtTitle.Text = ""
        End If
    End Sub


End Class
