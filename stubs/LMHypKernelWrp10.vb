' Stand-in for the host program's library LMHypKernelWrp10 (the web-page designer's kernel is not
' rebuilt here): it keeps the page's objects by name, each with its parent, ordered children, place,
' size, lock, edit-visibility and selection, a small colour palette, undo records and the site folder.
Namespace LMHypKernelWrp10

    Public Class CLMKernel
        Private m_objects As New Dictionary(Of String, CLMObject)
        Private m_pageobjects As New List(Of String)
        Private m_counters As New Dictionary(Of String, Integer)
        Private m_undoStopped As Boolean = False

        Public ActiveParent As String = ""
        Public m_selection As New List(Of String)
        ''' <summary>Names of the objects pushed for undo, oldest first.</summary>
        Public m_undo As New List(Of String)
        ''' <summary>Folder that page paths are relative to.</summary>
        Public m_strSiteFolder As String = Environment.CurrentDirectory

        Public Event PropertyChanged(ByVal objectname As String)
        Public Event ObjectMoved(ByVal index As Integer)

        ' nom, AARRGGBB
        Public Shared ReadOnly m_palette As String(,) = { _
            {"GlobalColor1", "FFFFFFFF"}, {"GlobalColor2", "FFD6DCE6"}, {"GlobalSelect", "FF3C78C8"}, _
            {"GlobalText", "FF000000"}, {"GlobalBorder", "FF7F8A99"}}

        ''' <summary>
        ''' Creates an object of the given kind with a new unique name (kind plus a number), at page
        ''' level with zero size. LMCanvas and LMIFRAME get their manage object.
        ''' </summary>
        Public Function AddObjectNoDlgDim0(ByVal dllname As String) As String
            Dim n As Integer = 0
            Dim name As String
            m_counters.TryGetValue(dllname, n)
            Do
                n = n + 1
                name = dllname & n.ToString
            Loop While m_objects.ContainsKey(name)
            m_counters(dllname) = n

            Dim objet As New CLMObject(Me, name, dllname)
            m_objects.Add(name, objet)
            m_pageobjects.Add(name)

            Select Case dllname.ToUpperInvariant()
                Case "LMCANVAS"
                    objet.m_manage = New LMCanvas.OBJCanvas
                Case "LMIFRAME"
                    objet.m_manage = New LMIFrame.OBJIFrame
            End Select
            If objet.m_manage IsNot Nothing Then
                objet.m_manage.Init(objet)
            End If
            Return name
        End Function

        Public Sub GetObjectFromName(ByVal name As String, ByRef objet As CLMObject)
            objet = Nothing
            If name IsNot Nothing Then
                m_objects.TryGetValue(name, objet)
            End If
        End Sub

        Public Sub SetEditVisibleStateToObject(ByVal name As String, ByVal state As Integer)
            Dim objet As CLMObject = Nothing
            GetObjectFromName(name, objet)
            If objet IsNot Nothing Then
                objet.IsEditVisible = (state <> 0)
            End If
        End Sub

        Public Sub SelectObjectByName(ByVal name As String)
            m_selection.Clear()
            If m_objects.ContainsKey(name) Then
                m_selection.Add(name)
            End If
        End Sub

        Public Sub UnSelectAll()
            m_selection.Clear()
        End Sub

        ''' <summary>Deletes the selected objects that are not locked, with their children.</summary>
        Public Sub DeleteSelectObjets()
            For Each name As String In m_selection
                If m_objects.ContainsKey(name) AndAlso Not m_objects(name).Lock Then
                    SiblingsOf(name).Remove(name)
                    DeleteTree(name)
                End If
            Next
            m_selection.Clear()
        End Sub

        Private Sub DeleteTree(ByVal name As String)
            For Each child As String In m_objects(name).m_childs.ToArray()
                DeleteTree(child)
            Next
            m_objects.Remove(name)
        End Sub

        ''' <summary>The list that holds name: its parent's children, or the page.</summary>
        Friend Function SiblingsOf(ByVal name As String) As List(Of String)
            Dim parent As String = m_objects(name).m_parent
            If parent = "" Then
                Return m_pageobjects
            End If
            Return m_objects(parent).m_childs
        End Function

        ''' <summary>Moves the object one place earlier among its siblings.</summary>
        Public Sub ZorderUP(ByVal name As String)
            MoveInSiblings(name, -1)
        End Sub

        ''' <summary>Moves the object one place later among its siblings.</summary>
        Public Sub ZorderDOWN(ByVal name As String)
            MoveInSiblings(name, 1)
        End Sub

        Private Sub MoveInSiblings(ByVal name As String, ByVal delta As Integer)
            If Not m_objects.ContainsKey(name) Then Exit Sub
            Dim siblings As List(Of String) = SiblingsOf(name)
            Dim idx As Integer = siblings.IndexOf(name)
            If idx + delta < 0 OrElse idx + delta >= siblings.Count Then Exit Sub
            siblings.RemoveAt(idx)
            siblings.Insert(idx + delta, name)
        End Sub

        Public Sub ReflectSizeChange(ByVal name As String)
            RaiseEvent PropertyChanged(name)
        End Sub

        Public Sub ReflectPropertyChange(ByVal name As String)
            RaiseEvent PropertyChanged(name)
        End Sub

        Public Sub RaiseEventObjectMoved(ByVal index As Integer)
            RaiseEvent ObjectMoved(index)
        End Sub

        Public Sub UndoStop()
            m_undoStopped = True
        End Sub

        Public Sub UndoStart()
            m_undoStopped = False
        End Sub

        Public Sub UndoPropertyMarkBegin(ByVal blnFlag As Boolean)
        End Sub

        Public Sub UndoPropertyMarkEnd(ByVal blnFlag As Boolean)
        End Sub

        Public Sub PushUndoModifyObject(ByVal objet As CLMObject, ByVal blnFlag As Boolean)
            If Not m_undoStopped AndAlso objet IsNot Nothing Then
                m_undo.Add(objet.objectname)
            End If
        End Sub

        ''' <summary>
        ''' Reads a palette name or "ARGB:AARRGGBB". Alpha comes back as 0..1; palIndex is the palette
        ''' entry, or -1 for a plain ARGB value. False, and all zero, for an unknown colour.
        ''' </summary>
        Public Function FindColorInPalette(ByVal strColor As String, ByRef a As Double, ByRef r As Integer, ByRef g As Integer, ByRef b As Integer, ByRef palIndex As Integer, ByVal flag As Integer) As Boolean
            Dim argb As Integer
            a = 0 : r = 0 : g = 0 : b = 0
            palIndex = ParseColor(strColor, argb)
            If palIndex = -2 Then
                Return False
            End If
            Dim col As Color = Color.FromArgb(argb)
            a = col.A / 255
            r = col.R
            g = col.G
            b = col.B
            Return True
        End Function

        ''' <summary>Palette index, -1 for "ARGB:AARRGGBB", -2 when the text is no colour.</summary>
        Public Shared Function ParseColor(ByVal strColor As String, ByRef argb As Integer) As Integer
            If strColor Is Nothing Then Return -2
            For i As Integer = 0 To m_palette.GetLength(0) - 1
                If m_palette(i, 0) = strColor Then
                    argb = Integer.Parse(m_palette(i, 1), Globalization.NumberStyles.HexNumber)
                    Return i
                End If
            Next
            If strColor.StartsWith("ARGB:") AndAlso strColor.Length = 13 AndAlso _
               Integer.TryParse(strColor.Substring(5), Globalization.NumberStyles.HexNumber, Nothing, argb) Then
                Return -1
            End If
            Return -2
        End Function

        ''' <summary>A path relative to the site folder made absolute; URLs are not passed here.</summary>
        Public Function FileToAbsolutePath(ByVal strPath As String) As String
            strPath = strPath.Replace("\"c, IO.Path.DirectorySeparatorChar)
            Return IO.Path.GetFullPath(IO.Path.Combine(m_strSiteFolder, strPath))
        End Function

        ''' <summary>A file path made relative to the site folder, with "/" as in a web page.</summary>
        Public Function FileToRelatifPathWeb(ByVal strPath As String) As String
            Dim baseUri As New Uri(IO.Path.GetFullPath(m_strSiteFolder).TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar)
            Return Uri.UnescapeDataString(baseUri.MakeRelativeUri(New Uri(IO.Path.GetFullPath(strPath))).ToString())
        End Function
    End Class

    Public Class CLMObject
        Private m_kernel As CLMKernel
        Friend m_childs As New List(Of String)
        ''' <summary>Name of the parent object, "" at page level.</summary>
        Public m_parent As String = ""
        ''' <summary>The object's manage object, set by the kernel or by the host that made it.</summary>
        Public m_manage As KernelManageObject.CLMManageObject

        Public objectname As String
        Public dllname As String
        Public x As Integer, y As Integer, w As Integer, h As Integer
        Public floating As Integer
        Public display As Integer
        Public autoheight As Boolean
        Public IsCanBeParent As Boolean
        Public Lock As Boolean
        Public IsEditVisible As Boolean = True
        Public m_eventsname As New List(Of String)
        Public m_eventsdescription As New List(Of String)

        Public Sub New(ByVal kernel As CLMKernel, ByVal name As String, ByVal strDllName As String)
            m_kernel = kernel
            objectname = name
            dllname = strDllName
        End Sub

        Public Sub GetKernel(ByRef kernel As CLMKernel)
            kernel = m_kernel
        End Sub

        Public Sub SetXYWH(ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer, ByVal blnFlag As Boolean)
            x = xi : y = yi : w = wi : h = hi
        End Sub

        ''' <summary>Moves the named object under this one, as its last child.</summary>
        Public Sub AddChild(ByVal name As String)
            Dim child As CLMObject = Nothing
            m_kernel.GetObjectFromName(name, child)
            If child Is Nothing Then Exit Sub
            m_kernel.SiblingsOf(name).Remove(name)
            child.m_parent = objectname
            m_childs.Add(name)
        End Sub

        Public Sub GetChildsName(ByRef names() As String)
            names = m_childs.ToArray()
        End Sub

        Public ReadOnly Property ChildCount() As Integer
            Get
                Return m_childs.Count
            End Get
        End Property

        Public Sub GetEventsName(ByRef names() As String)
            names = m_eventsname.ToArray()
        End Sub

        Public Sub GetEventsDescription(ByRef descs() As String)
            descs = m_eventsdescription.ToArray()
        End Sub
    End Class

End Namespace
