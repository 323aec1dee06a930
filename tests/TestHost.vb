''' <summary>A tab control made the way the example (the host's part) makes it.</summary>
Public Module TestHost
    ''' <summary>
    ''' Because kernel is ByRef, a kernel created here for a Nothing argument is handed back, so the
    ''' caller can reuse it for later controls.
    ''' </summary>
    Public Function NewTabCtl(ByRef kernel As CLMKernel, Optional ByVal blnInsert As Boolean = True) As OBJTabCtl
        If kernel Is Nothing Then kernel = New CLMKernel
        Dim tabctl As OBJTabCtl = TabCtlHost.CreateTabCtl(kernel)
        If blnInsert Then TabCtlHost.InsertTabCtl(tabctl)
        Return tabctl
    End Function

    Public Function Children(ByVal tabctl As OBJTabCtl) As String()
        Dim names() As String = Nothing
        ' GetChildsName fills names through its argument.
        tabctl.m_objectwrp.GetChildsName(names)
        Return names
    End Function

    Public Function TempFolder() As String
        ' A new GUID in "N" format gives each call its own folder name.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "lmtabctl-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function
End Module
