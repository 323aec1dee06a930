' Implements an editor object that shows a set of tabs. Each tab is a child canvas, and the canvas
' currently visible in the editor is the selected tab. ReGenerate calls Calcul, which calls
' BuildObjectPathAndShadow and Blur. Together they render the rounded body, shadow, header strip
' and tab separators into the cached m_bmptabctl, record the content rectangle in
' m_BodyX..m_BodyH, and store each CTab's button and title offsets; Draw later paints the titles
' using those offsets. Load reads the style and tab titles and queues one source string per tab in
' m_ListLoadOlTab; OnActivated consumes that queue by creating a canvas and an iframe for each
' entry. The tabs list and the kernel's child list are matched by position throughout, so tab i
' always refers to child i.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Resources
Imports System.Windows.Forms


Imports LMHypKernelWrp10
Imports LMIFrame
Imports LMCanvas
Imports KernFileIO
Imports KernManage
Imports KernelManageObject
Imports LMWebCreatorKernelRes10
Public Class OBJTabCtl
Inherits CLMManageObject

    ''' <summary>
    ''' Windows font weight values for LOGFONT.lfWeight. Init starts at FW_NORMAL, and both
    ''' title-drawing paths add bold only when the weight is exactly FW_BOLD.
    ''' </summary>
    Private Const FW_DONTCARE As Integer = 0
    Private Const FW_THIN As Integer = 100
    Private Const FW_EXTRALIGHT As Integer = 200
    Private Const FW_LIGHT As Integer = 300
    Private Const FW_NORMAL As Integer = 400
    Private Const FW_MEDIUM As Integer = 500
    Private Const FW_SEMIBOLD As Integer = 600
    Private Const FW_BOLD As Integer = 700
    Private Const FW_EXTRABOLD As Integer = 800
    Private Const FW_HEAVY As Integer = 900

    ''' <summary>
    ''' Alias names for the same weight values.
    ''' </summary>
    Private Const FW_BLACK As Integer = 900
    Private Const FW_DEMIBOLD As Integer = 600
    Private Const FW_REGULAR As Integer = 400
    Private Const FW_ULTRABOLD As Integer = 800
    Private Const FW_ULTRALIGHT As Integer = 200

    ''' <summary>
    ''' Character set values for lfCharSet; Init uses DEFAULT_CHARSET.
    ''' </summary>
    Private Const ANSI_CHARSET As Integer = 0
    Private Const DEFAULT_CHARSET As Integer = 1
    Private Const SYMBOL_CHARSET As Integer = 2
    Private Const SHIFTJIS_CHARSET As Integer = 128
    Private Const HANGEUL_CHARSET As Integer = 129
    Private Const CHINESEBIG5_CHARSET As Integer = 136
    Private Const OEM_CHARSET As Integer = 255

    ''' <summary>
    ''' Output precision values for lfOutPrecision; Init uses OUT_STROKE_PRECIS.
    ''' </summary>
    Private Const OUT_CHARACTER_PRECIS As Integer = 2
    Private Const OUT_DEFAULT_PRECIS As Integer = 0
    Private Const OUT_DEVICE_PRECIS As Integer = 5
    Private Const OUT_STROKE_PRECIS As Integer = 3

    ''' <summary>
    ''' Clipping precision values for lfClipPrecision; Init uses CLIP_STROKE_PRECIS.
    ''' </summary>
    Private Const CLIP_DEFAULT_PRECIS As Integer = 0
    Private Const CLIP_CHARACTER_PRECIS As Integer = 1
    Private Const CLIP_STROKE_PRECIS As Integer = 2

    ''' <summary>
    ''' Quality values for lfQuality; Init uses DEFAULT_QUALITY.
    ''' </summary>
    Private Const DEFAULT_QUALITY As Integer = 0
    Private Const DRAFT_QUALITY As Integer = 1
    Private Const PROOF_QUALITY As Integer = 2

    ''' <summary>
    ''' Pitch values, OR'ed with a font family into lfPitchAndFamily.
    ''' </summary>
    Private Const DEFAULT_PITCH As Integer = 0
    Private Const FIXED_PITCH As Integer = 1
    Private Const VARIABLE_PITCH As Integer = 2

    Private Const OPAQUE As Integer = 2
    Private Const TRANSPARENT As Integer = 1

    ' to calculate the character height of the font
    Private Const LOGPIXELSY As Integer = 90

    ' font families
    Private Const FF_SWISS As Integer = 32

    ''' <summary>
    ''' Kernel taken from the wrapper in Init. All object creation, name lookup, edit visibility,
    ''' undo marks and palette colour lookups go through it.
    ''' </summary>
    Private m_kernel As CLMKernel

    ''' <summary>
    ''' Maps a kernel object name to its managed object, such as the OBJCanvas behind each tab.
    ''' </summary>
    Public m_kernelmanage As New CKernelManage
    ''' <summary>
    ''' Property class built in Init around the wrapper and this object, and handed out by
    ''' GetPropertyClass.
    ''' </summary>
    Public m_netcomclass As TabCtlPropertyClass


    Public m_vbh As New VBHelpers

    ''' <summary>
    ''' Style fields from here down are written by Save, read back by Load, copied by CopyFrom and
    ''' passed into Calcul by ReGenerate. The colour fields are strings that
    ''' m_kernel.FindColorInPalette resolves, either ARGB literals or palette names.
    ''' </summary>
    Public m_ShapeRoundness As Integer = 5
    Public m_BorderThickness As Integer = 1
    Public m_BorderColor As String = "ARGB:FF000000"

    ''' <summary>
    ''' Shadow colour. Its alpha is also the value Blur treats as "full shadow".
    ''' </summary>
    Public m_ShadowColor As String = "ARGB:80000000"

    ''' <summary>
    ''' Selects a GetBrush case: 0 solid, 1 to 4 linear in different directions, 5 radial.
    ''' </summary>
    Public m_BodyGradientStyle As Integer = 0

    Public m_BodyGradientColor1 As String = "GlobalColor1"
    Public m_BodyGradientColor2 As String = "GlobalColor1"

    ''' <summary>
    ''' Light angle in degrees. With m_Elevation it sets the shadow offset: at 135 and 14, the
    ''' offset X is -14·cos(135°) ≈ 9.9 and the offset Y is 14·sin(135°) ≈ 9.9, and both round to 10
    ''' when stored as integers, so the shadow falls right and down.
    ''' </summary>
    Public m_LightAngle As Integer = 135

    Public m_Elevation As Integer = 14
    ''' <summary>
    ''' Blur kernel size. Blur makes it odd and clamps it to the range 2–21.
    ''' </summary>
    Public m_ShadowBlur As Integer = 5

    ''' <summary>
    ''' Header strip height in pixels. It sets the header clip, the tab separator height, and how
    ''' far the child body starts below the top.
    ''' </summary>
    Public m_HeaderHeight As Integer = 30

    Public m_HeaderGradientStyle As Integer = 0
    Public m_HeaderGradientColor1 As String = "GlobalColor2"
    Public m_HeaderGradientColor2 As String = "GlobalColor2"

    ''' <summary>
    ''' Hover colours and style are only persisted and copied in this class.
    ''' </summary>
    Public m_HoverGradientStyle As Integer = 0
    Public m_HoverGradientColor1 As String = "GlobalSelect"
    Public m_HoverGradientColor2 As String = "GlobalSelect"

    ''' <summary>
    ''' CTab entries in display order. Entry i must match child i of the wrapper, because SetTitles
    ''' and the HTML export index both lists with the same position.
    ''' </summary>
    Public tabs As New ArrayList
    ''' <summary>
    ''' Read when tab buttons are laid out in BuildObjectPathAndShadow.
    ''' </summary>
    Public m_butSizing As Integer = 1 ' 0 : equal size   1 : content size
    Public m_butAlign As Integer = 1 ' 0 : left      1 : center   2 : right
    Public Const settingYes As String = "yes"
    Public Const settingNo As String = "no"
    Public Const settingAutoH As String = "autoh"
    Public Const settingAutoV As String = "autov"
    Public Const settingAutoB As String = "autob"
    ''' <summary>
    ''' Turned into a CSS overflow declaration when a child canvas is exported.
    ''' </summary>
    Public m_scrolling As String = settingAutoB ' yes, no, autoH, autoV, autoB
    ''' <summary>
    ''' Content rectangle under the header, in the control's coordinates, computed by Calcul.
    ''' maximizeChildren forces every child canvas to exactly this rectangle.
    ''' </summary>
    Public m_BodyX As Integer
    Public m_BodyY As Integer
    Public m_BodyW As Integer
    Public m_BodyH As Integer

    ''' <summary>
    ''' Title font as a Win32 LOGFONT. A negative lfHeight is a character height in device pixels,
    ''' which Draw and BuildObjectPathAndShadow convert back to a point size.
    ''' </summary>
    Public m_logfont As LOGFONT
    ''' <summary>
    ''' Title text colour, resolved through the palette in Draw.
    ''' </summary>
    Public m_fontColor As String = "ARGB:FF000000"

    ''' <summary>
    ''' Rendered background cached until the next ReGenerate. A value of Nothing makes Draw,
    ''' DrawThumbnail and OnActivated rebuild it first.
    ''' </summary>
    Public m_bmptabctl As Bitmap = Nothing

    ''' <summary>
    ''' String resources; AddNewTab takes its default tab title prefix from here.
    ''' </summary>
    Private m_ResMan As New ResourceManager("LMTabCtl.strings", Me.GetType().Assembly)

    ''' <summary>
    ''' One-based queue of per-tab source strings filled by Load. OnActivated empties it on every
    ''' path that gets past its re-entry check.
    ''' </summary>
    Public m_ListLoadOlTab As New Collection

    ''' <summary>
    ''' Re-entry flag for OnActivated. Each exit path after it is set clears it again.
    ''' </summary>
    Private inActivate As Boolean = False

    ''' <summary>
    ''' Sequential layout so the structure matches the Win32 LOGFONT field order when marshalled.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Structure LOGFONT
        Public lfHeight As Integer
        Public lfWidth As Integer
        Public lfEscapement As Integer
        Public lfOrientation As Integer
        Public lfWeight As Integer
        Public lfItalic As Byte
        Public lfUnderline As Byte
        Public lfStrikeOut As Byte
        Public lfCharSet As Byte
        Public lfOutPrecision As Byte
        Public lfClipPrecision As Byte
        Public lfQuality As Byte
        Public lfPitchAndFamily As Byte
        ''' <summary>
        ''' Marshalled as a fixed 32-character inline buffer, as the native structure requires.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public lfFaceName As String
    End Structure

    ''' <summary>
    ''' Used with LOGPIXELSY to read the screen's vertical dots per inch.
    ''' </summary>
    <Runtime.InteropServices.DllImport("gdi32.dll")> _
    Shared Function GetDeviceCaps(ByVal hDC As IntPtr, ByVal nIndex As Integer) As Integer
    End Function

    ''' <summary>
    ''' A zero window handle gives the screen device context. Every caller releases it with
    ''' ReleaseDC right after reading the DPI.
    ''' </summary>
    <Runtime.InteropServices.DllImport("User32.dll", CharSet:=Runtime.InteropServices.CharSet.Auto)> _
    Shared Function GetDC(ByVal hwnd As IntPtr) As Integer
    End Function

    <Runtime.InteropServices.DllImport("User32.dll", CharSet:=Runtime.InteropServices.CharSet.Auto)> _
    Shared Function ReleaseDC(ByVal hwnd As IntPtr, ByVal hDC As IntPtr) As Integer
    End Function


    ''' <summary>
    ''' Must run first: it stores the wrapper that m_objectwrp returns, fetches the kernel and
    ''' builds the property class. It then marks the object as non-floating, displayed, fixed height
    ''' and unable to parent other objects, and sets up a 14-point Arial default font.
    ''' </summary>
    Public Overrides Sub Init(ByVal objet As Object)
        m_privateobjectwrp = objet
        m_objectwrp.GetKernel(m_kernel)

        m_netcomclass = New TabCtlPropertyClass(m_objectwrp, Me)

        m_objectwrp.floating = 0
        m_objectwrp.display = 1

        m_objectwrp.autoheight = False
        m_objectwrp.IsCanBeParent = False

        Dim hDC As Integer = GetDC(System.IntPtr.Zero)

        m_logfont.lfWidth = 0
        ' Converts 14 points to a negative pixel height: at 96 DPI, -(14·96/72) = -18.67, which
        ' becomes -19 when stored as an Integer.
        Dim lfHeight As Integer = -(14 * GetDeviceCaps(hDC, LOGPIXELSY) / 72)
        m_logfont.lfHeight = lfHeight
        m_logfont.lfEscapement = 0
        m_logfont.lfOrientation = 0
        m_logfont.lfWeight = FW_NORMAL
        m_logfont.lfItalic = 0
        m_logfont.lfUnderline = 0
        m_logfont.lfStrikeOut = 0
        m_logfont.lfCharSet = DEFAULT_CHARSET
        m_logfont.lfOutPrecision = OUT_STROKE_PRECIS
        m_logfont.lfClipPrecision = CLIP_STROKE_PRECIS
        m_logfont.lfQuality = DEFAULT_QUALITY
        m_logfont.lfPitchAndFamily = VARIABLE_PITCH Or FF_SWISS
        m_logfont.lfFaceName = "Arial"

        ' The DC was only needed for the DPI reading above.
        ReleaseDC(System.IntPtr.Zero, hDC)

        Me.SupportsApparition = True
    End Sub

    ''' <summary>
    ''' Returns an empty name when Init has not run yet.
    ''' </summary>
    Public Overrides ReadOnly Property ObjectName() As String
        Get
            If m_objectwrp Is Nothing Then
                Return ""
            End If
            Return m_objectwrp.objectname
        End Get
    End Property

    ''' <summary>
    ''' Typed view of the wrapper that Init stored in the base class field.
    ''' </summary>
    Public ReadOnly Property m_objectwrp() As CLMObject
        Get
            Return m_privateobjectwrp
        End Get
    End Property

    ''' <summary>
    ''' Finishes a load by turning each queued source string into a tab. A first pass adds one
    ''' locked canvas child per entry, ReGenerate then sizes those canvases to the body rectangle,
    ''' and a second pass puts an LMIFRAME object inside each canvas, with m_src set to the queued
    ''' string and sized to fill it. Finally the first new canvas is selected and the control itself
    ''' becomes the kernel's selection.
    ''' </summary>
    Public Overrides Function OnActivated() As Boolean
        Dim objnewcol As New Collection

        ' Guards against a nested call while this one is still creating objects.
        If inActivate Then
            Return False
        Else
            inActivate = True
        End If

        ' The body rectangle must exist before the canvases are sized.
        If m_bmptabctl Is Nothing Then
            ReGenerate()
        End If

        If m_ListLoadOlTab.Count = 0 Then
            inActivate = False
            Return False
        End If

        ' Only the first queued entry is tested. Save writes "NULL" for every tab, so a file saved
        ' by this class clears the queue here and creates no canvases.
        If m_ListLoadOlTab.Item(1) = "NULL" Then
            m_ListLoadOlTab.Clear()
            inActivate = False
            Return False
        End If

        Dim colcanvas As New Collection
        Dim idx As Integer
        Dim objet As CLMObject
        Dim objetp As CLMObject

        Dim objectnamep As String
        Dim objectnamet As String
        Dim objectnamei As String

        ' Every exit from here on calls UndoStart again, so undo recording is always restored.
        m_kernel.UndoStop()

        ' objnewcol keeps the created objects and colcanvas their names, both in queue order, so
        ' the second pass can pair entry n with canvas n.
        For Each f As String In m_ListLoadOlTab
            objectnamep = f

            objectnamet = m_kernel.AddObjectNoDlgDim0("LMCanvas")
            m_kernel.GetObjectFromName(objectnamet, objet)
            If objet Is Nothing Then
                m_ListLoadOlTab.Clear()
                inActivate = False
                m_kernel.UndoStart()
                Return False
            End If
            colcanvas.Add(objectnamet)

            m_objectwrp.AddChild(objectnamet)
            objet.Lock = True
            objnewcol.Add(objet)
        Next

        ' Must run between the two passes. maximizeChildren gives the new canvases the body size
        ' that the iframes copy below.
        ReGenerate()

        ' One-based index into objnewcol, advanced in step with the queue.
        idx = 1

        Dim mng As CKernelManage

        For Each f As String In m_ListLoadOlTab
            objectnamep = f

            objectnamei = m_kernel.AddObjectNoDlgDim0("LMIFRAME")

            mng = New CKernelManage

            ' A failure here returns with the canvases from the first pass already added as
            ' children.
            Dim objifr As OBJIFrame = mng.GetManageObjectFromName(m_kernel, objectnamei)
            If objifr Is Nothing Then
                m_ListLoadOlTab.Clear()
                inActivate = False
                m_kernel.UndoStart()
                Return False
            End If

            objifr.m_src = objectnamep

            objetp = objnewcol.Item(idx)
            idx = idx + 1
            m_kernel.GetObjectFromName(objectnamei, objet)
            objetp.AddChild(objectnamei)

            ' Fills the whole canvas; ReflectSizeChange then lets the kernel take up the new
            ' geometry.
            objet.x = 0
            objet.w = objetp.w
            objet.y = 0
            objet.h = objetp.h

            m_kernel.ReflectSizeChange(objectnamei)
        Next

        m_ListLoadOlTab.Clear()
        inActivate = False

        ' The first new canvas becomes the visible tab. Hiding it first keeps selectTab from
        ' returning early, as in AddNewTab.
        m_kernel.SetEditVisibleStateToObject(colcanvas.Item(1), 0)
        selectTab(colcanvas.Item(1))

        m_kernel.RaiseEventObjectMoved(-1)
        m_kernel.SelectObjectByName(ObjectName)

        m_kernel.UndoStart()

    End Function

    ''' <summary>
    ''' Reads lines in exactly the order Save writes them. Any missing line, short token list or
    ''' unparsable number is caught and makes the method return False, and fields read before the
    ''' failure keep their new values. Numbers are parsed by implicit string-to-integer conversion
    ''' of the space-separated tokens.
    ''' </summary>
    Public Overrides Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
        Dim strLine As String
        Dim res() As String

        Try
            fio.LoadStringW(strLine)
            res = strLine.Split(New Char() {" "c})

            ' Token 0 and token 3 of this line are not read; Save writes 0 and "0" there.
            m_ShapeRoundness = res(1)
            m_BorderThickness = res(2)

            fio.LoadStringW(m_BorderColor)

            fio.LoadStringW(m_ShadowColor)
            fio.LoadStringW(m_BodyGradientColor1)
            fio.LoadStringW(m_BodyGradientColor2)

            fio.LoadStringW(strLine)
            res = strLine.Split(New Char() {" "c})
            m_LightAngle = res(0)
            m_Elevation = res(1)
            m_ShadowBlur = res(2)
            m_BodyGradientStyle = res(3)

            ' Token 0 of this line is skipped; Save writes 1 in that position.
            fio.LoadStringW(strLine)
            res = strLine.Split(New Char() {" "c})
            m_HeaderHeight = res(1)
            m_HeaderGradientStyle = res(2)

            m_HoverGradientStyle = res(3)

            fio.LoadStringW(m_HeaderGradientColor1)
            fio.LoadStringW(m_HeaderGradientColor2)

            fio.LoadStringW(m_HoverGradientColor1)
            fio.LoadStringW(m_HoverGradientColor2)

            ' Forces the next Draw to re-render with the loaded style.
            m_bmptabctl = Nothing

            tabs.Clear()

            Dim nbtabs As Integer
            Dim i As Integer
            Dim tabm As CTab
            Dim strApp As String

            ' A count line, then for each tab a title line followed by a source line.
            fio.LoadStringW(strLine)
            nbtabs = CInt(strLine)

            For i = 0 To nbtabs - 1
                tabm = New CTab
                fio.LoadStringW(tabm.title)
                tabs.Add(tabm)

                ' A path with "://" and the "NULL" that Save writes are kept as they are; any other
                ' path is made absolute. Paths are queued for OnActivated.
                fio.LoadStringW(strApp)

                If strApp.Contains("://") Or strApp = "NULL" Then
                Else
                    strApp = m_kernel.FileToAbsolutePath(strApp)
                End If

                m_ListLoadOlTab.Add(strApp)
            Next


            ' Only the first two tokens are read; Save pads this line with "0 0".
            fio.LoadStringW(strLine)
            res = strLine.Split(New Char() {" "c})
            m_butSizing = res(0)
            m_butAlign = res(1)

            fio.LoadStringW(strLine)
            res = strLine.Split(New Char() {" "c})

            ' Tokens 0–12 are the numeric LOGFONT fields in declaration order. For example, "-19 0
            ' 0 0 400 0 0 0 1 3 2 0 34 Times New Roman" gives weight 400, pitch-and-family 34
            ' (VARIABLE_PITCH 2 Or FF_SWISS 32) and the face name "Times New Roman".
            m_logfont.lfHeight = res(0)
            m_logfont.lfWidth = res(1)
            m_logfont.lfEscapement = res(2)
            m_logfont.lfOrientation = res(3)
            m_logfont.lfWeight = res(4)
            m_logfont.lfItalic = CInt(res(5))
            m_logfont.lfUnderline = CInt(res(6))
            m_logfont.lfStrikeOut = CInt(res(7))
            m_logfont.lfCharSet = CInt(res(8))
            m_logfont.lfOutPrecision = CInt(res(9))
            m_logfont.lfClipPrecision = CInt(res(10))
            m_logfont.lfQuality = CInt(res(11))
            m_logfont.lfPitchAndFamily = CInt(res(12))
            ' The face name is the rest of the line, since it may hold spaces.
            m_logfont.lfFaceName = String.Join(" ", res, 13, res.Length - 13)

            fio.LoadStringW(m_fontColor)

            fio.LoadStringW(m_scrolling)
        Catch
            Return False
        End Try

        Return True
    End Function

    Public Overrides Function SetPageMarkerTag() As String
        Return "TABCTL {"
    End Function

    ''' <summary>
    ''' Writes one value group per line, mirroring Load, and always reports success. Placeholder
    ''' tokens pad some lines to the width Load expects.
    ''' </summary>
    Public Overrides Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean

        fio.WriteString(0 & " " & m_ShapeRoundness & " " & m_BorderThickness & " " & "0")

        fio.WriteString(m_BorderColor)
        fio.WriteString(m_ShadowColor)
        fio.WriteString(m_BodyGradientColor1)
        fio.WriteString(m_BodyGradientColor2)

        fio.WriteString(m_LightAngle & " " & m_Elevation & " " & m_ShadowBlur & " " & m_BodyGradientStyle)

        fio.WriteString(1 & " " & m_HeaderHeight & " " & m_HeaderGradientStyle & " " & m_HoverGradientStyle)
        fio.WriteString(m_HeaderGradientColor1)
        fio.WriteString(m_HeaderGradientColor2)

        fio.WriteString(m_HoverGradientColor1)
        fio.WriteString(m_HoverGradientColor2)

        Dim tabm As CTab

        fio.WriteString(tabs.Count)
        For Each tabm In tabs
            ' An empty title is written as a single space, and the same change is made to the
            ' title held in tabs.
            If tabm.title = "" Then
                tabm.title = " "
            End If
            fio.WriteString(tabm.title)
            ' No source is stored per tab; Load and OnActivated treat "NULL" as the absence of
            ' one.
            fio.WriteString("NULL")
        Next

        fio.WriteString(Me.m_butSizing.ToString & " " & Me.m_butAlign.ToString & " " & "0 0")

        ' Thirteen numeric fields first and the face name last, so Load can rejoin a face name
        ' that contains spaces.
        fio.WriteString(m_logfont.lfHeight.ToString & " " & _
                        m_logfont.lfWidth.ToString & " " & _
                        m_logfont.lfEscapement.ToString & " " & _
                        m_logfont.lfOrientation.ToString & " " & _
                        m_logfont.lfWeight.ToString & " " & _
                        m_logfont.lfItalic.ToString & " " & _
                        m_logfont.lfUnderline.ToString & " " & _
                        m_logfont.lfStrikeOut.ToString & " " & _
                        m_logfont.lfCharSet.ToString & " " & _
                        m_logfont.lfOutPrecision.ToString & " " & _
                        m_logfont.lfClipPrecision.ToString & " " & _
                        m_logfont.lfQuality.ToString & " " & _
                        m_logfont.lfPitchAndFamily.ToString & " " & _
                        m_logfont.lfFaceName)

        fio.WriteString(m_fontColor)

        fio.WriteString(m_scrolling)

        Return True
    End Function

    Public Overrides Sub PreSave()
    End Sub

    ''' <summary>
    ''' Stretches the cached background over the target rectangle, then draws each tab title on top.
    ''' Titles are placed using the butoffset and title offsets stored by the last
    ''' BuildObjectPathAndShadow run, so ReGenerate must have laid out the same tabs. The selected
    ''' tab's title is wrapped in brackets.
    ''' </summary>
    Public Overrides Sub Draw(ByVal graf As System.Drawing.Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
        If m_bmptabctl Is Nothing Then
            ReGenerate()
        End If

        graf.DrawImage(m_bmptabctl, xi, yi, wi, hi)

        Dim aa As Integer
        Dim br, bg, bb As Integer
        Dim palIndex As Integer
        ' Only the red, green and blue parts are used; the title text is drawn fully opaque.
        m_kernel.FindColorInPalette(m_fontColor, aa, br, bg, bb, palIndex, 0)

        Dim i As Integer, j As Integer
        Dim drawFont As Font
        Dim drawStyle As FontStyle
        Dim windc As IntPtr = Me.GetDC(System.IntPtr.Zero)
        Dim LogicalY As Integer = Me.GetDeviceCaps(windc, LOGPIXELSY)
        Dim FontPointSize As Double
        Dim tabm As CTab, titlesWidth As Integer

        Me.ReleaseDC(System.IntPtr.Zero, windc)

        ' Converts the LOGFONT height back to points and rounds down to a half step: at 96 DPI,
        ' -19 gives 19·72/96 = 14.25, and 14.25 Mod 0.5 = 0.25 leaves 14. The value is then used
        ' as a pixel size because the Font is built with GraphicsUnit.Pixel.
        FontPointSize = -(m_logfont.lfHeight * 72 / LogicalY)
        FontPointSize = FontPointSize - (FontPointSize Mod 0.5)

        drawStyle = FontStyle.Regular

        ' Strike-out is not carried over, and weights other than exactly FW_BOLD draw regular.
        If (m_logfont.lfItalic <> 0) Then drawStyle = drawStyle Or FontStyle.Italic
        If (m_logfont.lfUnderline <> 0) Then drawStyle = drawStyle Or FontStyle.Underline
        If (m_logfont.lfWeight = FW_BOLD) Then drawStyle = drawStyle Or FontStyle.Bold

        drawFont = New Font(m_logfont.lfFaceName, FontPointSize, drawStyle, GraphicsUnit.Pixel)

        titlesWidth = 0

        ' CalcTitleWidth refreshes each CTab's titlemetrics with this Graphics and font.
        For Each tabm In tabs
            tabm.CalcTitleWidth(graf, drawFont)
            titlesWidth = titlesWidth + tabm.titlemetrics.Width
        Next

        ' Selection is defined as the first child that is edit-visible; -1 means no child is
        ' visible, so no title gets brackets.
        j = Me.getSelectedTabIndex()

        Dim txtBrush As SolidBrush

        For i = 0 To tabs.Count - 1

            tabm = tabs.Item(i)

            txtBrush = New SolidBrush(Color.FromArgb(br, bg, bb))

            If i = j Then
                ' The offsets were computed from the plain title's width, so the bracketed text
                ' extends further right than the centred position.
                graf.DrawString("[" & tabm.title & "]", drawFont, txtBrush, xi + tabm.butoffset + tabm.titleoffsetx, yi + tabm.titleoffsety)
            Else
                graf.DrawString(tabm.title, drawFont, txtBrush, xi + tabm.butoffset + tabm.titleoffsetx, yi + tabm.titleoffsety)
            End If
            txtBrush.Dispose()
        Next
        drawFont.Dispose()

    End Sub

    ''' <summary>
    ''' Draws only the scaled background, without tab titles.
    ''' </summary>
    Public Overrides Sub DrawThumbnail(ByVal graf As System.Drawing.Graphics, ByVal wi As Integer, ByVal hi As Integer)
        If m_bmptabctl Is Nothing Then
            ReGenerate()
        End If

        graf.DrawImage(m_bmptabctl, 0, 0, wi, hi)
    End Sub

    ''' <summary>
    ''' Cuts the cached bitmap into top, middle and bottom strips and saves them next to filename
    ''' with "Top", "Middle" or "Bottom" added before the extension, for example tab.png becomes
    ''' tabTop.png. The top strip covers the header plus the rounded corner and shadow offset, the
    ''' middle strip is 2 pixels taken just below it, and the bottom strip takes hbottom rows, as
    ''' passed in by the caller, from the bottom of height h. m_bmptabctl must already be rendered.
    ''' Save errors are ignored.
    ''' </summary>
    Public Sub SplitImage(ByVal filename As String, ByVal w As Integer, ByVal h As Integer, ByRef filetop As String, ByRef htop As Integer, ByRef filemiddle As String, ByRef hmiddle As Integer, ByRef filebottom As String, ByRef hbottom As Integer)
        Dim bmp As Bitmap
        Dim fileinfo As New System.IO.FileInfo(filename)
        Dim g As Graphics
        Dim destrect As Rectangle
        Dim e As Integer

        filetop = fileinfo.DirectoryName & IO.Path.DirectorySeparatorChar & fileinfo.Name.Substring(0, fileinfo.Name.Length - fileinfo.Extension.Length) & "Top" & fileinfo.Extension
        filemiddle = fileinfo.DirectoryName & IO.Path.DirectorySeparatorChar & fileinfo.Name.Substring(0, fileinfo.Name.Length - fileinfo.Extension.Length) & "Middle" & fileinfo.Extension
        filebottom = fileinfo.DirectoryName & IO.Path.DirectorySeparatorChar & fileinfo.Name.Substring(0, fileinfo.Name.Length - fileinfo.Extension.Length) & "Bottom" & fileinfo.Extension

        ' The same vertical shadow offset that Calcul computes; 10 for angle 135 and elevation 14.
        e = m_Elevation * Math.Sin(m_LightAngle * 2 * 3.14159 / 360)

        ' With roundness 5, offset 10 and header 30, the top strip is 2·5+10+1+30 = 51 pixels
        ' high.
        htop = 2 * m_ShapeRoundness + e + 1
        htop = htop + m_HeaderHeight

        bmp = New Bitmap(w, htop, PixelFormat.Format32bppArgb)

        destrect = New Rectangle(0, 0, w, htop)
        g = Graphics.FromImage(bmp)

        g.DrawImage(m_bmptabctl, destrect, 0, 0, w, htop, GraphicsUnit.Pixel)

        Try
            bmp.Save(filetop)
        Catch ex As Exception
        End Try
        g.Dispose()
        bmp.Dispose()

        hmiddle = 2
        bmp = New Bitmap(w, hmiddle, PixelFormat.Format32bppArgb)

        destrect = New Rectangle(0, 0, w, hmiddle)
        g = Graphics.FromImage(bmp)

        ' Taken from y = htop + e; with the numbers above, rows 61 and 62.
        g.DrawImage(m_bmptabctl, destrect, 0, htop + e, w, hmiddle, GraphicsUnit.Pixel)

        Try
            bmp.Save(filemiddle)
        Catch ex As Exception
        End Try
        g.Dispose()
        bmp.Dispose()

        bmp = New Bitmap(w, hbottom, PixelFormat.Format32bppArgb)

        destrect = New Rectangle(0, 0, w, hbottom)
        g = Graphics.FromImage(bmp)

        g.DrawImage(m_bmptabctl, destrect, 0, h - hbottom, w, hbottom, GraphicsUnit.Pixel)

        Try
            bmp.Save(filebottom)
        Catch ex As Exception
        End Try
        g.Dispose()
        bmp.Dispose()

        ' filetop and filemiddle are converted to web-relative paths.
        filetop = m_kernel.FileToRelatifPathWeb(filetop)
        filemiddle = m_kernel.FileToRelatifPathWeb(filemiddle)
    End Sub

    ''' <summary>
    ''' Adjusts the CSS rule that a child canvas produces when it is exported. It applies this
    ''' control's scrolling setting as overflow, hides every tab except the first, appends padding,
    ''' and emits the canvas background either inside the rule or as a separate full-size Alpha
    ''' layer. It returns True without changing strCSSObj when strCSSFrame already has content.
    ''' </summary>
    Public Function OverwriteCanvasExportCSSObject(ByVal obj As OBJCanvas, ByVal fio As KernFileIO.KernFileIO, ByRef strCSSObj As String, ByRef strCSSFrame As String, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
        Dim bgc As String
        Dim overflow As String

        bgc = obj.GetBackgroundColor()

        Select Case m_scrolling
            Case settingAutoB
                overflow = "overflow:auto;"
            Case settingAutoH
                overflow = "overflow-x:auto; overflow-y:hidden;"
            Case settingAutoV
                overflow = "overflow-x:hidden; overflow-y:auto;"
            Case settingNo
                overflow = "overflow:hidden;"
            Case settingYes
                overflow = "overflow:visible;"
        End Select

        ' On a String, Count is the character count, so any non-empty frame string skips all of
        ' the adjustments below.
        If strCSSFrame.Count > 0 Then
            Return True
        End If

        Dim obnames() As String
        Dim i As Integer

        m_objectwrp.GetChildsName(obnames)

        ' Children are scanned in order until userid is found. Only a canvas at a position after
        ' the first gets display:none, so the first tab is the one shown initially; an id not
        ' found among the children leaves display unchanged.
        For i = 0 To obnames.Length - 1
            strCSSObj = strCSSObj.Replace("overflow:hidden;", overflow)
            If obnames(i) = userid Then
                If i > 0 Then
                    strCSSObj = strCSSObj.Replace("display:block;", "display:none;")
                End If
                Exit For
            End If

        Next

        ' Adds the padding declarations before every closing brace in the rule.
        strCSSObj = strCSSObj.Replace("}", GetPaddingCSSString() & "}")


        ' Tests the child count of this tab control, not of obj. With no children the background
        ' goes into the canvas rule itself; otherwise it moves to an absolutely positioned "Alpha"
        ' layer, and a relatively positioned "NoAlpha" rule is written alongside it.
        If m_objectwrp.ChildCount = 0 Then
            strCSSObj = strCSSObj.Replace("}", bgc & "}")
            obj.BaseExportCSSObject(fio, strCSSObj, strCSSFrame, userid, zindex, visible, x, y, w, h)
        Else
            obj.BaseExportCSSObject(fio, strCSSObj, strCSSFrame, userid, zindex, visible, x, y, w, h)

            fio.WriteString("#" & userid & "Alpha {position:absolute;left:0px;top:0px;width:100%;height:100%;" + bgc + "}")

            fio.WriteString("#" & userid & "NoAlpha {position:relative;}")
        End If

        Return True
    End Function


    ''' <summary>
    ''' Opens the control's div and writes one div per tab, with ids userid_tab1, userid_tab2 and so
    ''' on. Each div carries the name of the matching child canvas and a paragraph holding the
    ''' title. Child i must exist for every tab i, or the array index fails. The indentation is
    ''' raised only for the tab lines and restored before returning; ExportHTMLLayoutObjectNext
    ''' writes the closing div.
    ''' </summary>
    Public Overrides Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameStart As String, ByVal strFrameEnd As String, ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
        Dim obnames() As String
        Dim i As Integer
        Dim strp As String
        Dim tabm As CTab

        If tabs.Count = 0 Then
            Return True
        End If

        fio.WriteString("<div id='" & userid & "'>")
        m_objectwrp.GetChildsName(obnames)
        strp = fio.strindent
        fio.strindent = fio.strindent & "   "


        For i = 0 To tabs.Count - 1
            tabm = tabs.Item(i)
            ' The title text is inserted as it stands.
            fio.WriteString("<div id='" & userid & "_tab" & (i + 1).ToString & "' canvas='" & obnames(i) & "'><p id='" & userid & "_txt" & (i + 1).ToString & "'>" & tabm.title & "</p></div>")
        Next

        fio.strindent = strp
        Return True
    End Function

    Public Overrides Function ExportHTMLLayoutObjectNext(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameEnd As String, ByRef tab As Integer) As Boolean
        fio.WriteString("</div>")
        Return True
    End Function

    Public Overrides Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
        If tabs.Count = 0 Then
            Return True
        End If

        ' Registers the control in the page script's LMObjects array, passing the base parameters
        ' and the tab count.
        fio.WriteString("LMObjects[objindex++] = LMTabCtl(" & strBaseParam & ", " & tabs.Count & ", 1);")

        Return True
    End Function


    Public Overrides Function GetPresetName() As String
        Return "TabCtl"
    End Function

    ''' <summary>
    ''' The order matters: Calcul must set m_BodyX..m_BodyH before maximizeChildren applies them,
    ''' and SetTitles then copies the tab titles onto the resized canvases.
    ''' </summary>
    Public Overrides Sub ReGenerate()
        m_bmptabctl = Me.Calcul(0, 0, m_objectwrp.w, m_objectwrp.h, Me.m_ShapeRoundness, Me.m_BorderThickness, Me.m_BorderColor, Me.m_ShadowColor, Me.m_BodyGradientColor1, Me.m_BodyGradientColor2, Me.m_BodyGradientStyle, Me.m_LightAngle, Me.m_Elevation, Me.m_ShadowBlur, Me.m_HeaderHeight, Me.m_HeaderGradientStyle, Me.m_HeaderGradientColor1, Me.m_HeaderGradientColor2, False)
        maximizeChildren()
        SetTitles()
    End Sub

    ''' <summary>
    ''' Used only to push the tab titles onto the child canvases; the returned text is always empty.
    ''' </summary>
    Public Overrides Function GetInfo() As String
        SetTitles()
        Return ""
    End Function

    Public Overrides Function GetPropertyClass() As Object
        Return m_netcomclass
    End Function

    ''' <summary>
    ''' One TabTabCtl per dllname is cached in the shared m_tabelems dictionary. Later calls reuse
    ''' it through Reset instead of building a new one, then add it to the given page.
    ''' </summary>
    Public Overrides Sub ShowTabElement(ByVal tab As System.Windows.Forms.TabPage)
        Dim tabf As TabTabCtl

        If Not CLMManageObject.m_tabelems.ContainsKey(m_objectwrp.dllname) Then
            tabf = New TabTabCtl(Me, m_objectwrp)
            tabf.BackColor = System.Drawing.Color.FromKnownColor(KnownColor.Control)
            tabf.ForeColor = System.Drawing.Color.FromKnownColor(KnownColor.WindowText)
            tabf.Dock = DockStyle.Fill
            tabf.Init()
            CLMManageObject.m_tabelems.Add(m_objectwrp.dllname, tabf)
        Else
            tabf = m_tabelems(m_objectwrp.dllname)
            tabf.Reset(Me, m_objectwrp)
        End If

        tab.Controls.Add(tabf)
    End Sub

    ''' <summary>
    ''' tab is late bound, so these calls are resolved by name at run time.
    ''' </summary>
    Public Overrides Sub SetTabOptions(ByVal tab As Object)
        tab.Init(m_objectwrp, "TabCtl")
        tab.Visible = True
    End Sub

    Public Overrides Sub SetTabActions(ByVal tab As Object)
        Dim evtnames() As String
        Dim evtdescs() As String

        m_objectwrp.GetEventsName(evtnames)
        m_objectwrp.GetEventsDescription(evtdescs)
        tab.Init(m_objectwrp, "", True, True, evtnames, evtdescs)
        tab.Visible = True
    End Sub

    Public Overrides Sub SetTabRollOver(ByVal tab As Object)
        tab.Init(m_objectwrp, "")
        tab.Visible = True
    End Sub

    Public Overrides Function GetTabLink(ByVal tab As Object) As Object
        Return Nothing
    End Function

    Public Overrides Sub SetTabPosition(ByVal tab As Object)
        tab.InitTP(m_objectwrp, True, True, True, False, False, True, True, True, True)
        tab.Visible = True
    End Sub

    ''' <summary>
    ''' Copies style, font, scrolling and tab titles from another OBJTabCtl; the cast throws for any
    ''' other type. Only titles are copied into new CTab objects, so layout offsets stay unset until
    ''' the next ReGenerate. Child canvases are not copied. The bitmap is assigned by reference, so
    ''' both controls hold the same Bitmap object.
    ''' </summary>
    Public Overrides Sub CopyFrom(ByVal obj As CLMManageObject)
        Dim objf As OBJTabCtl = CType(obj, OBJTabCtl)

        Me.m_ShapeRoundness = objf.m_ShapeRoundness
        Me.m_BorderThickness = objf.m_BorderThickness
        Me.m_BorderColor = objf.m_BorderColor

        Me.m_ShadowColor = objf.m_ShadowColor

        Me.m_BodyGradientColor1 = objf.m_BodyGradientColor1
        Me.m_BodyGradientColor2 = objf.m_BodyGradientColor2


        Me.m_BodyGradientStyle = objf.m_BodyGradientStyle

        Me.m_LightAngle = objf.m_LightAngle
        Me.m_Elevation = objf.m_Elevation
        Me.m_ShadowBlur = objf.m_ShadowBlur
        Me.m_HeaderHeight = objf.m_HeaderHeight
        Me.m_HeaderGradientStyle = objf.m_HeaderGradientStyle
        Me.m_HeaderGradientColor1 = objf.m_HeaderGradientColor1
        Me.m_HeaderGradientColor2 = objf.m_HeaderGradientColor2

        Me.m_HoverGradientStyle = objf.m_HoverGradientStyle
        Me.m_HoverGradientColor1 = objf.m_HoverGradientColor1
        Me.m_HoverGradientColor2 = objf.m_HoverGradientColor2

        Me.tabs.Clear()

        Dim tabsrc As CTab
        Dim tabdst As CTab

        For Each tabsrc In objf.tabs

            tabdst = New CTab
            tabdst.title = tabsrc.title

            Me.tabs.Add(tabdst)
        Next

        Me.m_butSizing = objf.m_butSizing
        Me.m_butAlign = objf.m_butAlign

        Me.m_logfont.lfHeight = objf.m_logfont.lfHeight
        Me.m_logfont.lfWidth = objf.m_logfont.lfWidth
        Me.m_logfont.lfEscapement = objf.m_logfont.lfEscapement
        Me.m_logfont.lfOrientation = objf.m_logfont.lfOrientation
        Me.m_logfont.lfWeight = objf.m_logfont.lfWeight
        Me.m_logfont.lfItalic = objf.m_logfont.lfItalic
        Me.m_logfont.lfUnderline = objf.m_logfont.lfUnderline
        Me.m_logfont.lfStrikeOut = objf.m_logfont.lfStrikeOut
        Me.m_logfont.lfCharSet = objf.m_logfont.lfCharSet
        Me.m_logfont.lfOutPrecision = objf.m_logfont.lfOutPrecision
        Me.m_logfont.lfClipPrecision = objf.m_logfont.lfClipPrecision
        Me.m_logfont.lfQuality = objf.m_logfont.lfQuality
        Me.m_logfont.lfPitchAndFamily = objf.m_logfont.lfPitchAndFamily
        Me.m_logfont.lfFaceName = objf.m_logfont.lfFaceName
        Me.m_fontColor = objf.m_fontColor

        Me.m_bmptabctl = objf.m_bmptabctl

        Me.m_scrolling = objf.m_scrolling
    End Sub

    ''' <summary>
    ''' Default size for a newly placed control.
    ''' </summary>
    Public Overrides Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        w = 500
        h = 400
    End Sub

    ''' <summary>
    ''' Spreads the hard-edged shadow in bitmapShadow outward in place. Every pixel whose alpha
    ''' equals Ashadow stamps a radial kernel onto its neighbours, and each neighbour keeps the
    ''' larger of its current alpha and the kernel value. Neighbours that lie inside the unshifted
    ''' shape in bitmapShape, or that are already full shadow, are left untouched. Both bitmaps must
    ''' have the same size and a 32bpp ARGB format, because the shape rows are addressed with the
    ''' shadow bitmap's stride.
    ''' </summary>
    Public Sub Blur(ByVal bitmapShape As Bitmap, ByVal bitmapShadow As Bitmap, ByVal valblur As Integer, ByVal Ashadow As Byte, ByVal Rshadow As Byte, ByVal Gshadow As Byte, ByVal Bshadow As Byte)
        Dim bitmapDataShadow As BitmapData
        Dim bitmapDataShape As BitmapData
        Dim Scan0S As System.IntPtr
        Dim Scan0Sp As System.IntPtr

        Dim i, j, innerl As Integer
        Dim dist As Double, centerblur As Double
        Dim alpha As Integer

        Dim blurMax As Integer = 21
        Dim ArrayBlur(blurMax, blurMax) As Byte
        Dim stride As Integer, width As Integer, height As Integer
        Dim ptrByte As System.IntPtr, ptrBytep As System.IntPtr, ptrByteK As System.IntPtr, valBytes As Byte
        Dim ptrByteSafe As System.IntPtr
        Dim rect As Rectangle
        Dim strideR As Integer
        Dim ii, jj, ktemp, valByteShadow, valByteShape As Integer

        width = bitmapShadow.Width()
        height = bitmapShadow.Height()

        rect = New Rectangle(0, 0, width, height)
        bitmapDataShadow = bitmapShadow.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb)

        Scan0S = bitmapDataShadow.Scan0()

        stride = bitmapDataShadow.Stride()

        bitmapDataShape = bitmapShape.LockBits(rect, ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)

        Scan0Sp = bitmapDataShape.Scan0()

        ' Examples of normalisation: 4 becomes 5, 0 becomes 1 and then 2, 1 becomes 2, and 30
        ' becomes 21. A 2 gives innerl 0, so the kernel has only its centre.
        If valblur Mod 2 = 0 Then
            valblur = valblur + 1
        End If
        If valblur < 2 Then
            valblur = 2
        End If
        If valblur > blurMax Then
            valblur = blurMax
        End If

        ' For valblur 5: innerl is 2 and centerblur is 3. With Ashadow 128, distance 1 gives 85,
        ' √2 gives 68, distance 2 gives 43, and the corner at √8 gives 7.
        innerl = Int((valblur - 1) / 2)
        centerblur = innerl + 1

        For j = 0 To valblur - 1
            For i = 0 To valblur - 1
                dist = Math.Sqrt((j - innerl) * (j - innerl) + (i - innerl) * (i - innerl))
                If dist > centerblur Then
                    alpha = 0
                Else
                    alpha = Int(Ashadow * (1 - dist / centerblur) + 0.5)
                End If
                If alpha > 255 Then
                    alpha = 255
                End If
                ArrayBlur(j, i) = CByte(alpha)
            Next
        Next

        ' The centre is forced to full strength even though the main loop never writes it.
        ArrayBlur(innerl, innerl) = Ashadow

        strideR = 4

        ' In a locked 32bpp ARGB buffer the bytes of each pixel are B, G, R, A, so offset 3 is
        ' alpha.
        For j = 0 To height - 1 'vertical
            ptrByte = New IntPtr(Scan0S.ToInt64() + j * stride)
            For i = 0 To width - 1 ' horizontal
                ' la position x est verifie a chaque fois par rapport a bitmapshape

                ptrByteSafe = New IntPtr(ptrByte.ToInt64() + i * strideR)

                valByteShadow = Marshal.ReadByte(ptrByteSafe, 3)

                ' Every off-centre kernel value is below Ashadow, so pixels written during this
                ' pass never become sources themselves and the spread does not cascade.
                If valByteShadow = Ashadow Then
                    For jj = -innerl To innerl    ' vertical dans le blur
                        ktemp = j + jj
                        If ktemp < 0 Then
                            ' haut invalide
                        Else
                            If ktemp >= height Then
                                ' bas invalide
                            Else
                                ptrByteK = New IntPtr(Scan0S.ToInt64() + ktemp * stride)
                                ptrBytep = New IntPtr(Scan0Sp.ToInt64() + ktemp * stride)
                                For ii = -innerl To innerl 'horizontal dans le blur
                                    If jj = 0 And ii = 0 Then
                                    Else
                                        ktemp = i + ii
                                        If ktemp < 0 Then
                                            ' gauche invalide
                                        Else
                                            If ktemp >= width Then
                                                ' droite invalide
                                            Else
                                                Try
                                                    ptrByteSafe = New IntPtr(ptrBytep.ToInt64() + ktemp * strideR) ' pour bitmapShape
                                                    valByteShape = Marshal.ReadByte(ptrByteSafe, 3)
                                                    If valByteShape = Ashadow Then
                                                        ' on ne touche pas au cadre
                                                    Else
                                                        ptrByteSafe = New IntPtr(ptrByteK.ToInt64() + ktemp * strideR)
                                                        valByteShadow = Marshal.ReadByte(ptrByteSafe, 3)
                                                        If valByteShadow = Ashadow Then
                                                            ' on ne touche pas au cadre
                                                        Else
                                                            valBytes = ArrayBlur(jj + innerl, ii + innerl)
                                                            If valByteShadow >= valBytes Then
                                                                ' pas d'amelioration
                                                            Else
                                                                Marshal.WriteByte(ptrByteSafe, 0, Bshadow)
                                                                Marshal.WriteByte(ptrByteSafe, 1, Gshadow)
                                                                Marshal.WriteByte(ptrByteSafe, 2, Rshadow)
                                                                Marshal.WriteByte(ptrByteSafe, 3, valBytes)
                                                            End If
                                                        End If
                                                    End If
                                                Catch ex As Exception
                                                End Try
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        Next

        bitmapShape.UnlockBits(bitmapDataShape)
        bitmapShadow.UnlockBits(bitmapDataShadow)

    End Sub

    ''' <summary>
    ''' Clears the area of pathTrans to fully transparent pixels first, using SourceCopy so the
    ''' alpha is replaced, then blends the brush over path. pathTrans is inset by one pixel, so a
    ''' translucent fill does not mix with the frame or shadow beneath it, and only its antialiased
    ''' outer edge still does.
    ''' </summary>
    Private Sub DrawPath(ByVal graph As Graphics, ByVal path As GraphicsPath, ByVal pathTrans As GraphicsPath, ByVal br As Brush)
        Dim br2 As SolidBrush

        br2 = New SolidBrush(Color.FromArgb(0, 0, 0, 0))

        graph.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        graph.CompositingMode = Drawing2D.CompositingMode.SourceCopy

        'dessine juste le contour du objet en transparent
        graph.FillPath(br2, pathTrans)

        ' puis le remplit de sa couleur
        graph.CompositingMode = Drawing2D.CompositingMode.SourceOver
        graph.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        graph.FillPath(br, path)
    End Sub


    ''' <summary>
    ''' Renders the full background. It draws the shadow as the shifted shape minus the unshifted
    ''' one, blurs it, fills the frame, then the body below the header and the header band. It then
    ''' lays out the tab buttons and records on each CTab the offsets that Draw uses, and draws
    ''' separators between the buttons. The caller owns the returned bitmap; the brushes passed in
    ''' are not disposed here.
    ''' </summary>
    Private Function BuildObjectPathAndShadow(ByVal pathShape As GraphicsPath, ByVal pathInner As GraphicsPath, ByVal pathInnerTrans As GraphicsPath, ByVal w As Integer, ByVal h As Integer, ByVal transx As Integer, ByVal transy As Integer, ByVal col As Color, ByVal valblur As Integer, ByVal brushFrame As Brush, ByVal brushInner As Brush, ByVal Header As Boolean, ByVal header_y As Integer, ByVal header_h As Integer, ByVal brushHeader As Brush, ByVal thick As Integer, ByVal forweb As Boolean) As Bitmap
        Dim bmp2 As New Bitmap(w, h, Imaging.PixelFormat.Format32bppArgb)
        Dim bmp As Bitmap
        Dim graph As Graphics
        Dim bmpS As Bitmap
        Dim br2 As SolidBrush
        Dim br As SolidBrush
        Dim pathShapeT As GraphicsPath
        Dim transMatrix As Drawing2D.Matrix
        Dim graph2 As Graphics

        br2 = New SolidBrush(Color.FromArgb(0, 0, 0, 0))
        br = New SolidBrush(col)

        'on dessine une matrix avec le calque vide (pour le crop) et destination decalee
        transMatrix = New Drawing2D.Matrix
        ' une matrix avec un translate ( c'est le decalage destination : dx & dy )
        transMatrix.Translate(transx, transy)

        ' sur un calque totalement transparent on vient dessiner notre objet
        bmpS = New Bitmap(w, h, Imaging.PixelFormat.Format32bppArgb)
        ' This unshifted silhouette is drawn without antialiasing, so Blur can rely on exact alpha
        ' values when it checks which pixels lie inside the object.
        graph2 = Graphics.FromImage(bmpS)
        graph2.FillPath(br, pathShape)

        pathShapeT = CType(pathShape.Clone(), GraphicsPath)
        pathShapeT.Transform(transMatrix)
        ' sur un calque totalement transparent on vient dessiner la copie de notre objet avec le translate 

        ' en j retire la partie invisible pour avoir le crop

        bmp = New Bitmap(w, h, Imaging.PixelFormat.Format32bppArgb)
        graph = Graphics.FromImage(bmp)
        'le dessin FillPath, pathShapeT doit etre antialias
        graph.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        graph.FillPath(br, pathShapeT) 'ajout de la part destination
        graph.SmoothingMode = Drawing2D.SmoothingMode.None
        graph.CompositingMode = Drawing2D.CompositingMode.SourceCopy
        ' SourceCopy with a transparent brush erases the pixels under the object's own position,
        ' so only the part of the shadow outside the object remains.
        graph.FillPath(br2, pathShape) ' retire la partie invisible du source (l'objet non transforme)  on obtient le crop de l'objet qui a bouge

        graph.CompositingMode = Drawing2D.CompositingMode.SourceOver

        Blur(bmpS, bmp, valblur, col.A, col.R(), col.G(), col.B())
        graph2.Dispose()
        bmpS.Dispose()
        graph.Dispose()

        graph = Graphics.FromImage(bmp2)
        graph.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        graph.DrawImage(bmp, 0, 0)
        bmp.Dispose()

        ' The frame is the whole outer shape; the body fill drawn later covers all but a rim of
        ' width thick.
        If thick > 0 Then
            graph.FillPath(brushFrame, pathShape)
        End If

        Dim endyy As Integer
        Dim enddyy As Integer

        If Header Then
            ' With the defaults on a 500×400 control, bodyy is 1, so the body clip starts at y =
            ' 1+30+1 = 32 and the header clip below spans y 1 to 30.
            endyy = header_y + header_h + thick
            enddyy = h
            graph.SetClip(New Rectangle(0, endyy, w, enddyy - endyy))
        End If

        ' on dessine le body
        DrawPath(graph, pathInner, pathInnerTrans, brushInner)

        ' on dessine le header
        graph.SetClip(New Rectangle(0, header_y, w, header_h))
        DrawPath(graph, pathInner, pathInnerTrans, brushHeader)

        Dim FontPointSize As Double
        Dim hDC As IntPtr
        Dim LogicalY As Integer
        Dim drawStyle As FontStyle

        Dim drawFont As Font
        Dim tabm As CTab, titlesWidth As Integer

        If (tabs.Count > 0) Then
            hDC = Me.GetDC(System.IntPtr.Zero)
            LogicalY = Me.GetDeviceCaps(hDC, LOGPIXELSY)
            Me.ReleaseDC(System.IntPtr.Zero, hDC)
            FontPointSize = -(m_logfont.lfHeight * 72 / LogicalY)
            FontPointSize = FontPointSize - (FontPointSize Mod 0.5)
            drawStyle = FontStyle.Regular
            If (m_logfont.lfItalic <> 0) Then drawStyle = drawStyle Or FontStyle.Italic
            If (m_logfont.lfUnderline <> 0) Then drawStyle = drawStyle Or FontStyle.Underline
            If (m_logfont.lfWeight = FW_BOLD) Then drawStyle = drawStyle Or FontStyle.Bold
            ' If creating the font throws, Arial at the same size is tried and also stored as the
            ' face name for later saves and draws.
            Try
                drawFont = New Font(m_logfont.lfFaceName, FontPointSize, drawStyle, GraphicsUnit.Pixel)
            Catch
                Try
                    drawFont = New Font("Arial", FontPointSize, drawStyle, GraphicsUnit.Pixel)
                    m_logfont.lfFaceName = "Arial"
                Catch
                End Try
            End Try
            titlesWidth = 0

            For Each tabm In tabs
                tabm.CalcTitleWidth(graph, drawFont)
                titlesWidth = titlesWidth + tabm.titlemetrics.Width
            Next

            Dim stroffset As Integer

            Dim i As Integer
            Dim offsetText As Integer


            stroffset = m_BorderThickness

            For i = 0 To tabs.Count - 1

                tabm = tabs.Item(i)
                Select Case m_butSizing
                    Case 0
                        ' Equal widths. With w 500, two tabs, border 2 and elevation 14, each
                        ' button is (500-6-14)/2 = 240 wide, and the first button starts at offset
                        ' 2 while the second starts at 2+240+2 = 244.
                        tabm.butwidth = ((w - (tabs.Count + 1) * m_BorderThickness - m_Elevation) / tabs.Count)
                    Case 1
                        ' Each title's width plus an equal share of the space left over. With
                        ' titles 60 and 100 wide and the same numbers as above, the leftover is
                        ' (500-160-6-14)/2 = 160, giving buttons 220 and 260 wide.
                        tabm.butwidth = tabm.titlemetrics.Width + ((w - titlesWidth - (tabs.Count + 1) * m_BorderThickness - m_Elevation) / tabs.Count)
                End Select
                tabm.butoffset = stroffset
                stroffset = stroffset + tabm.butwidth + m_BorderThickness

                ' Centres the text vertically in the header, below the top border.
                tabm.titleoffsety = m_BorderThickness + (m_HeaderHeight - tabm.titlemetrics.Height) / 2 + 0.5

                ' The vertical gap is reused as the horizontal margin for left and right
                ' alignment.
                offsetText = (m_HeaderHeight - tabm.titlemetrics.Height) / 2

                Select Case m_butAlign
                    Case 0
                        tabm.titleoffsetx = offsetText
                    Case 1
                        tabm.titleoffsetx = ((tabm.butwidth - tabm.titlemetrics.Width) / 2 + 0.5)
                    Case 2
                        tabm.titleoffsetx = tabm.butwidth - offsetText - tabm.titlemetrics.Width
                End Select

                ' separator between this tab and the next one
                If (m_BorderThickness > 0) AndAlso tabm IsNot tabs.Item(tabs.Count - 1) Then
                    Dim rect As Rectangle

                    rect = New Rectangle(tabm.butoffset + tabm.butwidth, m_BorderThickness, m_BorderThickness, m_HeaderHeight)
                    graph.FillRectangle(brushFrame, rect)
                End If

            Next i
            drawFont.Dispose()

        End If
        graph.Dispose()
        br.Dispose()
        br2.Dispose()

        Return bmp2
    End Function

    ''' <summary>
    ''' Adds a closed rounded rectangle, going clockwise from the top edge. Each corner arc sits in
    ''' a square of side 2·radius at its corner. With radius 0 no arcs are added and the four lines
    ''' form a plain rectangle. Coordinates are rounded to integers as they are added.
    ''' </summary>
    Public Sub AddRoundRect(ByVal gp As System.Drawing.Drawing2D.GraphicsPath, ByVal X As Double, _
  ByVal Y As Double, ByVal width As Double, _
  ByVal height As Double, ByVal radius As Double)

        ' The upper left corner.
        gp.AddLine(CInt(X + radius), CInt(Y), _
            CInt(X + width - radius * 2), CInt(Y))

        ' The upper right corner.
        If radius > 0 Then
            gp.AddArc(CInt(X + width - radius * 2), CInt(Y), _
                CInt(radius * 2), CInt(radius * 2), 270, 90)
        End If

        ' The right side.
        gp.AddLine(CInt(X + width), CInt(Y + radius), _
            CInt(X + width), CInt(Y + height - radius * 2))

        ' The lower right corner.
        If radius > 0 Then
            gp.AddArc(CInt(X + width - radius * 2), _
                CInt(Y + height - radius * 2), _
                CInt(radius * 2), CInt(radius * 2), 0, 90)
        End If

        ' The bottom edge.
        gp.AddLine(CInt(X + width - radius * 2), CInt(Y + height), _
            CInt(X + radius), CInt(Y + height))

        ' The lower left corner.
        If radius > 0 Then
            gp.AddArc(CInt(X), _
                CInt(Y + height - radius * 2), _
                CInt(radius * 2), CInt(radius * 2), 90, 90)
        End If

        ' The left side.
        gp.AddLine(CInt(X), CInt(Y + height - radius * 2), _
            CInt(X), CInt(Y + radius))

        ' The upper left corner.
        If radius > 0 Then
            gp.AddArc(CInt(X), CInt(Y), _
                CInt(radius * 2), CInt(radius * 2), 180, 90)
        End If

        gp.CloseFigure()
    End Sub

    ''' <summary>
    ''' Builds the fill for the given frame rectangle. Style 1 runs left to right, 2 top to bottom,
    ''' 3 from top-left to bottom-right, and 4 from bottom-left to top-right. Any style outside 0–5
    ''' returns Nothing. The caller disposes the brush.
    ''' </summary>
    Private Function GetBrush(ByVal GradientStyle As Integer, ByVal col1 As Color, ByVal col2 As Color, ByVal frx As Integer, ByVal fry As Integer, ByVal frw As Integer, ByVal frh As Integer) As Brush
        Dim resBrush As Brush = Nothing
        Dim GP As System.Drawing.Drawing2D.GraphicsPath
        Dim f As PointF
        Dim radius As Double

        Select Case GradientStyle
            Case 0
                resBrush = New System.Drawing.SolidBrush(col1)
            Case 1
                resBrush = New Drawing2D.LinearGradientBrush(New Point(frx, fry), New Point(frx + frw, fry), col1, col2)
                DirectCast(resBrush, Drawing2D.LinearGradientBrush).GammaCorrection = True
            Case 2
                resBrush = New Drawing2D.LinearGradientBrush(New Point(frx, fry), New Point(frx, fry + frh), col1, col2)
                DirectCast(resBrush, Drawing2D.LinearGradientBrush).GammaCorrection = True
            Case 3
                resBrush = New Drawing2D.LinearGradientBrush(New Point(frx, fry), New Point(frx + frw, fry + frh), col1, col2)
                DirectCast(resBrush, Drawing2D.LinearGradientBrush).GammaCorrection = True
            Case 4
                resBrush = New Drawing2D.LinearGradientBrush(New Point(frx, fry + frh), New Point(frx + frw, fry), col1, col2)
                DirectCast(resBrush, Drawing2D.LinearGradientBrush).GammaCorrection = True
            Case 5
                ' Radial fill. For a 300×400 frame the radius is √(22500+40000) = 250, so a
                ' 500-wide circle is built at the frame origin. Translating it by (150-250,
                ' 200-250) = (-100, -50) puts its centre at the middle of the frame, so the circle
                ' passes through the frame's corners.
                GP = New Drawing2D.GraphicsPath()
                radius = Math.Sqrt((frw * frw) / 4 + (frh * frh) / 4) 'radius
                GP.AddEllipse(New Rectangle(frx, fry, Int(2 * radius), Int(2 * radius))) ' rect ellipse
                resBrush = New Drawing2D.PathGradientBrush(GP)
                DirectCast(resBrush, Drawing2D.PathGradientBrush).CenterColor = col1
                DirectCast(resBrush, Drawing2D.PathGradientBrush).SurroundColors = New Color() {col2}
                f = DirectCast(resBrush, Drawing2D.PathGradientBrush).CenterPoint
                f.X = frx + radius
                f.Y = fry + radius
                DirectCast(resBrush, Drawing2D.PathGradientBrush).CenterPoint = f
                f.X = Int(frw / 2 - radius)
                f.Y = Int(frh / 2 - radius) ' rect square
                DirectCast(resBrush, Drawing2D.PathGradientBrush).TranslateTransform(f.X, f.Y)
        End Select

        Return resBrush
    End Function

    ''' <summary>
    ''' Turns the style values into geometry and colours, then delegates the drawing. The object
    ''' frame is shrunk and moved away from the shadow side by the shadow offset and by half the
    ''' blur. The body is the frame inset by the border width, and the child content rectangle is
    ''' the body below the header. Calcul also records m_BodyX..m_BodyH as a side effect, which
    ''' maximizeChildren relies on.
    ''' </summary>
    Private Function Calcul(ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer, ByVal p_ShapeRoundness As Integer, ByVal p_BorderThickness As Integer, ByVal p_BorderColor As String, ByVal p_ShadowColor As String, ByVal p_BodyGradientColor1 As String, ByVal p_BodyGradientColor2 As String, ByVal p_BodyGradientStyle As Integer, ByVal p_LightAngle As Integer, ByVal p_Elevation As Integer, ByVal p_ShadowBlur As Integer, ByVal p_HeaderHeight As Integer, ByVal p_HeaderGradientStyle As Integer, ByVal p_HeaderGradientColor1 As String, ByVal p_HeaderGradientColor2 As String, ByVal forweb As Boolean) As Bitmap
        Dim shadowOffsetX As Integer, shadowOffsetY As Integer
        Dim frx As Integer, fry As Integer
        Dim frw As Integer, frh As Integer

        Dim adouble As Double
        Dim a1, r1, g1, b1 As Integer
        Dim a2, r2, g2, b2 As Integer
        Dim palIndex As Integer
        Dim colBorder As Color

        ' X is negated so that a light angle on the left side puts the shadow on the right; at 135
        ' degrees and elevation 14 both offsets are 10.
        shadowOffsetX = ((0 - p_Elevation) * Math.Cos(p_LightAngle * 2 * 3.14159 / 360))
        shadowOffsetY = p_Elevation * Math.Sin(p_LightAngle * 2 * 3.14159 / 360)

        ' The frame always stays on the side away from the shadow: a positive offset only narrows
        ' it, while a negative one also shifts it right by the offset's size.
        If shadowOffsetX >= 0 Then
            frw = wi - shadowOffsetX
            frx = xi
        Else
            frw = wi + shadowOffsetX
            frx = xi - shadowOffsetX
        End If

        If shadowOffsetY >= 0 Then
            frh = hi - shadowOffsetY
            fry = yi
        Else
            frh = hi + shadowOffsetY
            fry = yi - shadowOffsetY
        End If

        ' With a 500×400 control, offsets of 10 and blur 5, the frame becomes Int(490-3) = 487 by
        ' 387.
        frw = Int(frw - (p_ShadowBlur / 2 + 0.5))
        frh = Int(frh - (p_ShadowBlur / 2 + 0.5))

        m_kernel.FindColorInPalette(p_BorderColor, adouble, r1, g1, b1, palIndex, -1)

        ' The palette lookup returns alpha as a fraction, scaled here to 0–255.
        a1 = adouble * 255

        colBorder = Color.FromArgb(a1, r1, g1, b1)

        Dim strb As Integer
        strb = p_BorderThickness

        ' A fully transparent border takes up no room, so the body then covers the whole frame.
        If adouble = 0 Then
            strb = 0
        End If

        Dim bodyx As Integer
        Dim bodyy As Integer
        Dim bodyw As Integer
        Dim bodyh As Integer

        bodyx = frx + strb
        bodyy = fry + strb
        bodyw = frw - strb * 2
        bodyh = frh - strb * 2

        Dim pathShape As New GraphicsPath
        Dim pathInner As New GraphicsPath
        Dim pathInnerTrans As New GraphicsPath

        ' Content starts one pixel below the header. In the 500×400 example, with border 1, this
        ' gives x 1, y 32, width 485 and height 354.
        m_BodyX = bodyx
        m_BodyY = bodyy + m_HeaderHeight + 1
        m_BodyW = bodyw
        m_BodyH = bodyh - m_HeaderHeight - 1

        AddRoundRect(pathShape, frx, fry, frw, frh, p_ShapeRoundness)
        AddRoundRect(pathInner, bodyx, bodyy, bodyw, bodyh, p_ShapeRoundness)
        ' Inset by one pixel for DrawPath's transparent clearing step.
        AddRoundRect(pathInnerTrans, bodyx + 1, bodyy + 1, bodyw - 2, bodyh - 2, p_ShapeRoundness)

        m_kernel.FindColorInPalette(p_BodyGradientColor1, adouble, r1, g1, b1, palIndex, -1)
        a1 = adouble * 255
        Dim col1 As Color = Color.FromArgb(a1, r1, g1, b1)
        m_kernel.FindColorInPalette(p_BodyGradientColor2, adouble, r2, g2, b2, palIndex, -1)
        a2 = adouble * 255
        Dim col2 As Color = Color.FromArgb(a2, r2, g2, b2)

        Dim col1h As Color, col2h As Color

        m_kernel.FindColorInPalette(p_HeaderGradientColor1, adouble, r1, g1, b1, palIndex, -1)
        a1 = adouble * 255
        col1h = Color.FromArgb(a1, r1, g1, b1)

        m_kernel.FindColorInPalette(p_HeaderGradientColor2, adouble, r2, g2, b2, palIndex, -1)
        a2 = adouble * 255
        col2h = Color.FromArgb(a2, r2, g2, b2)

        Dim brushBody As Brush, brushFrame As Brush, brushHeader As Brush

        ' The gradients are sized to the body and to the header band, so they stretch across the
        ' areas they fill.
        brushBody = GetBrush(p_BodyGradientStyle, col1, col2, bodyx, bodyy, bodyw + 1, bodyh + 1)

        brushHeader = GetBrush(p_HeaderGradientStyle, col1h, col2h, bodyx, bodyy, bodyw + 1, p_HeaderHeight + 1)

        Dim colShadow As Color
        m_kernel.FindColorInPalette(p_ShadowColor, adouble, r2, g2, b2, palIndex, -1)
        a2 = adouble * 255

        colShadow = Color.FromArgb(a2, r2, g2, b2)

        Dim bmp2 As Bitmap

        brushFrame = New SolidBrush(colBorder)
        bmp2 = BuildObjectPathAndShadow(pathShape, pathInner, pathInnerTrans, wi, hi, shadowOffsetX, shadowOffsetY, colShadow, p_ShadowBlur, brushFrame, brushBody, True, bodyy, p_HeaderHeight, brushHeader, strb, forweb)
        brushFrame.Dispose()
        brushBody.Dispose()
        brushHeader.Dispose()

        Return bmp2
    End Function

    ''' <summary>
    ''' Creates three locked, transparent canvas children, each with a default title built from the
    ''' RES_SECTION resource plus its number, then selects the first and re-renders. If a canvas
    ''' cannot be created the method stops, keeping the canvases and tabs made before it and
    ''' skipping the selection and re-render.
    ''' </summary>
    Public Sub AddNewTab()
        Dim objet As CLMObject

        Dim first As String = Nothing
        Dim canvasname As String
        Dim objcanvas As OBJCanvas
        Dim tab As CTab

        For i As Integer = 0 To 2
            canvasname = m_kernel.AddObjectNoDlgDim0("LMCanvas")
            m_kernel.GetObjectFromName(canvasname, objet)
            If objet Is Nothing Then
                Exit Sub
            End If
            m_objectwrp.AddChild(canvasname)
            objet.Lock = True

            objcanvas = m_kernelmanage.GetManageObjectFromName(m_kernel, canvasname)

            objcanvas.m_BackgroundColor1 = "ARGB:00FFFFFF"

            tab = New CTab

            tab.title = m_ResMan.GetString("RES_SECTION") & " " & (i + 1).ToString

            tabs.Add(tab)
            If first Is Nothing Then
                first = canvasname
            End If
        Next

        ' Hidden first so that selectTab does not exit early, matching the sequence in
        ' OnActivated.
        m_kernel.SetEditVisibleStateToObject(first, 0)

        selectTab(first)
        ' Needed after the selection because only ReGenerate sizes the new canvases and gives them
        ' their titles.
        ReGenerate()
    End Sub

    ''' <summary>
    ''' The selected tab is the first child that is edit-visible; the result is an empty string when
    ''' none is. Every child name must resolve to an object.
    ''' </summary>
    Public Function getSelectedTabName() As String
        Dim objectsnamech() As String
        Dim objet As CLMObject
        Dim obj As String
        Dim idx As Integer

        m_objectwrp.GetChildsName(objectsnamech)

        For idx = 0 To objectsnamech.Length - 1
            obj = objectsnamech(idx)
            m_kernel.GetObjectFromName(obj, objet)
            If objet.IsEditVisible Then
                Return obj
            End If
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Same rule as getSelectedTabName, but returns the child position, or -1 when no child is
    ''' visible.
    ''' </summary>
    Public Function getSelectedTabIndex() As Integer
        Dim objectsnamech() As String
        Dim objet As CLMObject
        Dim obj As String
        Dim idx As Integer

        m_objectwrp.GetChildsName(objectsnamech)

        For idx = 0 To objectsnamech.Length - 1
            obj = objectsnamech(idx)
            m_kernel.GetObjectFromName(obj, objet)
            If objet.IsEditVisible Then
                Return idx
            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Sets every child that resolves to an object to exactly the body rectangle. Only children
    ''' whose geometry differs are changed and reported through ReflectSizeChange.
    ''' </summary>
    Private Sub maximizeChildren()
        Dim objectsnamech() As String
        Dim objet As CLMObject
        Dim obj As String
        Dim idx As Integer

        m_objectwrp.GetChildsName(objectsnamech)

        ' sizing
        For idx = 0 To objectsnamech.Length - 1
            obj = objectsnamech(idx)
            m_kernel.GetObjectFromName(obj, objet)
            If Not objet Is Nothing Then
                If (objet.x <> m_BodyX) Or (objet.y <> m_BodyY) Or (objet.w <> m_BodyW) Or (objet.h <> m_BodyH) Then
                    objet.SetXYWH(m_BodyX, m_BodyY, m_BodyW, m_BodyH, True)
                    m_kernel.ReflectSizeChange(obj)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies tab titles onto the child canvases by position, so there must be at least as many
    ''' tabs as children and every child must be an OBJCanvas.
    ''' </summary>
    Private Sub SetTitles()
        Dim objectsnamech() As String
        Dim objet As CLMObject
        Dim obj As OBJCanvas = Nothing

        Dim nom As String
        Dim idx As Integer

        m_objectwrp.GetChildsName(objectsnamech)

        For idx = 0 To objectsnamech.Length - 1
            nom = objectsnamech(idx)
            m_kernel.GetObjectFromName(nom, objet)
            obj = m_kernelmanage.GetManageObjectFromName(m_kernel, objectsnamech(idx))
            obj.m_Title = tabs(idx).Title
        Next
    End Sub

    ''' <summary>
    ''' Makes the named child the only edit-visible child and the kernel's active parent, all inside
    ''' one undo property mark. Selecting the tab that is already selected returns before the mark
    ''' is opened; a name that does not resolve only opens and closes the mark.
    ''' </summary>
    Public Sub selectTab(ByVal tabObjName As String)
        Dim objet As CLMObject

        Dim objectsnamech() As String
        Dim objetv As CLMObject
        Dim obj As String
        Dim idx As Integer

        If tabObjName = getSelectedTabName() Then
            Exit Sub
        End If

        m_kernel.UndoPropertyMarkBegin(False)

        m_kernel.GetObjectFromName(tabObjName, objet)
        If Not objet Is Nothing Then
            m_kernel.SetEditVisibleStateToObject(tabObjName, 1)
            m_kernel.ActiveParent = tabObjName

            m_objectwrp.GetChildsName(objectsnamech)

            For idx = 0 To objectsnamech.Length - 1
                obj = objectsnamech(idx)
                If Not obj = tabObjName Then
                    m_kernel.GetObjectFromName(obj, objetv)
                    If Not objetv Is Nothing Then
                        m_kernel.SetEditVisibleStateToObject(obj, 0)
                    End If
                End If
            Next
        End If

        m_kernel.UndoPropertyMarkEnd(False)
    End Sub

    ''' <summary>
    ''' Returns Nothing when no tab is visible.
    ''' </summary>
    Public Function GetCurrentCanvas() As OBJCanvas
        Dim obj As String
        obj = getSelectedTabName()
        If obj = "" Then
            Return Nothing
        End If

        Return m_kernelmanage.GetManageObjectFromName(m_kernel, obj)
    End Function

    ''' <summary>
    ''' Applies the base property bag first, then six optional colour keys. A value of "NULL" or an
    ''' empty value leaves its field unchanged. All keys are read before any field is written, so an
    ''' exception while reading, such as from a missing key, leaves all six colours as they were.
    ''' </summary>
    Protected Overrides Sub ApplyPropertyBagToObject(ByRef jsonDataContent As LitJson.JsonData)
        Dim BodyColor1 As String = ""
        Dim BodyColor2 As String = ""
        Dim HeaderColor1 As String = ""
        Dim HeaderColor2 As String = ""
        Dim HoverColor1 As String = ""
        Dim HoverColor2 As String = ""

        MyBase.ApplyPropertyBagToObject(jsonDataContent)

        Try
            If jsonDataContent.Item("BodyColor1") <> "NULL" Then
                BodyColor1 = jsonDataContent.Item("BodyColor1")
            End If
            If jsonDataContent.Item("BodyColor2") <> "NULL" Then
                BodyColor2 = jsonDataContent.Item("BodyColor2")
            End If
            If jsonDataContent.Item("HeaderColor1") <> "NULL" Then
                HeaderColor1 = jsonDataContent.Item("HeaderColor1")
            End If
            If jsonDataContent.Item("HeaderColor2") <> "NULL" Then
                HeaderColor2 = jsonDataContent.Item("HeaderColor2")
            End If
            If jsonDataContent.Item("HoverColor1") <> "NULL" Then
                HoverColor1 = jsonDataContent.Item("HoverColor1")
            End If
            If jsonDataContent.Item("HoverColor2") <> "NULL" Then
                HoverColor2 = jsonDataContent.Item("HoverColor2")
            End If

            If BodyColor1 <> "" Then
                m_BodyGradientColor1 = BodyColor1
            End If
            If BodyColor2 <> "" Then
                m_BodyGradientColor2 = BodyColor2
            End If
            If HeaderColor1 <> "" Then
                m_HeaderGradientColor1 = HeaderColor1
            End If
            If HeaderColor2 <> "" Then
                m_HeaderGradientColor2 = HeaderColor2
            End If
            If HoverColor1 <> "" Then
                m_HoverGradientColor1 = HoverColor1
            End If
            If HoverColor2 <> "" Then
                m_HoverGradientColor2 = HoverColor2
            End If

        Catch

        End Try
    End Sub

End Class
