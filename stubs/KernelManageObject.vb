' Stand-in for the host program's libraries KernelManageObject and KernManage (the web-page designer
' is not rebuilt here): the base class of every object's manage object, and the lookup of an
' object's manage object by name.
Namespace KernelManageObject

    Public Class CLMManageObject
        ''' <summary>The object this manage object serves.</summary>
        Public m_privateobjectwrp As LMHypKernelWrp10.CLMObject
        ''' <summary>One property panel per dllname, shared by every object of that kind.</summary>
        Public Shared m_tabelems As New Dictionary(Of String, Object)
        Public SupportsApparition As Boolean = False
        Public m_Padding As Integer = 0

        Public Overridable Sub Init(ByVal objet As Object)
            m_privateobjectwrp = objet
        End Sub

        Public Overridable ReadOnly Property ObjectName() As String
            Get
                Return m_privateobjectwrp.objectname
            End Get
        End Property

        Public Overridable Function OnActivated() As Boolean
            Return False
        End Function

        Public Overridable Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
            Return True
        End Function

        Public Overridable Function SetPageMarkerTag() As String
            Return ""
        End Function

        Public Overridable Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
            Return True
        End Function

        Public Overridable Sub PreSave()
        End Sub

        Public Overridable Sub Draw(ByVal graf As Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
        End Sub

        Public Overridable Sub DrawThumbnail(ByVal graf As Graphics, ByVal wi As Integer, ByVal hi As Integer)
        End Sub

        Public Overridable Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameStart As String, ByVal strFrameEnd As String, ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
            Return True
        End Function

        Public Overridable Function ExportHTMLLayoutObjectNext(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameEnd As String, ByRef tab As Integer) As Boolean
            Return True
        End Function

        Public Overridable Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
            Return True
        End Function

        Public Overridable Function GetPresetName() As String
            Return ""
        End Function

        Public Overridable Sub ReGenerate()
        End Sub

        Public Overridable Function GetInfo() As String
            Return ""
        End Function

        Public Overridable Function GetPropertyClass() As Object
            Return Nothing
        End Function

        Public Overridable Sub ShowTabElement(ByVal tab As TabPage)
        End Sub

        Public Overridable Sub SetTabOptions(ByVal tab As Object)
        End Sub

        Public Overridable Sub SetTabActions(ByVal tab As Object)
        End Sub

        Public Overridable Sub SetTabRollOver(ByVal tab As Object)
        End Sub

        Public Overridable Function GetTabLink(ByVal tab As Object) As Object
            Return Nothing
        End Function

        Public Overridable Sub SetTabPosition(ByVal tab As Object)
        End Sub

        Public Overridable Sub CopyFrom(ByVal obj As CLMManageObject)
        End Sub

        Public Overridable Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        End Sub

        ''' <summary>The base keeps no property of its own in a bag.</summary>
        Protected Overridable Sub ApplyPropertyBagToObject(ByRef jsonDataContent As LitJson.JsonData)
        End Sub

        ''' <summary>How the host hands a property bag, a JSON text, to the object.</summary>
        Public Sub ApplyPropertyBag(ByVal strJson As String)
            Dim data As LitJson.JsonData = LitJson.JsonMapper.ToObject(strJson)
            ApplyPropertyBagToObject(data)
        End Sub

        Public Function GetPaddingCSSString() As String
            Return "padding:" & m_Padding.ToString & "px;"
        End Function
    End Class

End Namespace

Namespace KernManage

    Public Class CKernelManage
        ''' <summary>The manage object of the named object, or Nothing.</summary>
        Public Function GetManageObjectFromName(ByVal kernel As LMHypKernelWrp10.CLMKernel, ByVal name As String) As KernelManageObject.CLMManageObject
            Dim objet As LMHypKernelWrp10.CLMObject = Nothing
            kernel.GetObjectFromName(name, objet)
            If objet Is Nothing Then
                Return Nothing
            End If
            Return objet.m_manage
        End Function
    End Class

End Namespace
