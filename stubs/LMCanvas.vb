' Stand-in for the host program's libraries LMCanvas and LMIFrame (the web-page designer is not
' rebuilt here): the canvas that holds a tab's content, and the frame that shows another page.
Namespace LMCanvas

    Public Class OBJCanvas
        Inherits KernelManageObject.CLMManageObject

        Public m_Title As String = ""
        Public m_BackgroundColor1 As String = "GlobalColor1"

        ''' <summary>The background as a CSS declaration.</summary>
        Public Function GetBackgroundColor() As String
            Dim a As Double, r As Integer, g As Integer, b As Integer, palIndex As Integer
            Dim kernel As LMHypKernelWrp10.CLMKernel = Nothing
            m_privateobjectwrp.GetKernel(kernel)
            kernel.FindColorInPalette(m_BackgroundColor1, a, r, g, b, palIndex, 0)
            Return "background-color:rgba(" & r & "," & g & "," & b & "," & a.ToString(Globalization.CultureInfo.InvariantCulture) & ");"
        End Function

        ''' <summary>
        ''' Writes the canvas's CSS rule. When the parent's manage object offers
        ''' OverwriteCanvasExportCSSObject, the rule is handed to it, as the host does.
        ''' </summary>
        Public Sub ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
            Dim strCSSObj As String = "#" & userid & " {position:absolute;left:" & x & "px;top:" & y & "px;width:" & w & "px;height:" & h & "px;z-index:" & zindex & ";display:" & If(visible, "block", "none") & ";overflow:hidden;}"
            Dim strCSSFrame As String = ""
            Dim kernel As LMHypKernelWrp10.CLMKernel = Nothing
            Dim parent As LMHypKernelWrp10.CLMObject = Nothing
            m_privateobjectwrp.GetKernel(kernel)
            kernel.GetObjectFromName(m_privateobjectwrp.m_parent, parent)
            If parent IsNot Nothing AndAlso parent.m_manage IsNot Nothing AndAlso _
               parent.m_manage.GetType().GetMethod("OverwriteCanvasExportCSSObject") IsNot Nothing Then
                Dim parentmanage As Object = parent.m_manage
                parentmanage.OverwriteCanvasExportCSSObject(Me, fio, strCSSObj, strCSSFrame, userid, zindex, visible, x, y, w, h)
            Else
                strCSSObj = strCSSObj.Replace("}", GetBackgroundColor() & "}")
                BaseExportCSSObject(fio, strCSSObj, strCSSFrame, userid, zindex, visible, x, y, w, h)
            End If
        End Sub

        Public Sub BaseExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal strCSSObj As String, ByVal strCSSFrame As String, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
            fio.WriteString(strCSSObj)
            If strCSSFrame <> "" Then
                fio.WriteString(strCSSFrame)
            End If
        End Sub
    End Class

End Namespace

Namespace LMIFrame

    Public Class OBJIFrame
        Inherits KernelManageObject.CLMManageObject

        ''' <summary>The page the frame shows.</summary>
        Public m_src As String = ""
    End Class

End Namespace
