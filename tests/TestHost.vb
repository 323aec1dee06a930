''' <summary>Makes a tab control the way the host does: a kernel object, its OBJTabCtl, Init.</summary>
Public Module TestHost
    Public Function NewTabCtl(ByRef kernel As CLMKernel, Optional ByVal blnAddTabs As Boolean = True) As OBJTabCtl
        If kernel Is Nothing Then kernel = New CLMKernel
        Dim objet As CLMObject = Nothing
        kernel.GetObjectFromName(kernel.AddObjectNoDlgDim0("LMTabCtl"), objet)
        Dim tabctl As New OBJTabCtl
        objet.m_manage = tabctl
        tabctl.Init(objet)
        tabctl.GetDefaultWH(objet.w, objet.h)
        If blnAddTabs Then tabctl.AddNewTab()
        Return tabctl
    End Function

    Public Function Children(ByVal tabctl As OBJTabCtl) As String()
        Dim names() As String = Nothing
        tabctl.m_objectwrp.GetChildsName(names)
        Return names
    End Function
End Module
