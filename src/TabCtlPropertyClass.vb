' Pairs a base kernel object with an OBJTabCtl: the constructor passes the object to the base
' class and keeps the managed object.
Imports LMTabCtl.OBJTabCtl
Public Class TabCtlPropertyClass
    Inherits LMWebCreatorKernelRes10.ClassBasePropertiesObject
    Private m_tabctl As OBJTabCtl = Nothing
    ''' <summary>
    ''' Declared with upper bound 5, so it holds six slots, indexed 0 to 5.
    ''' </summary>
    Public m_ResGradientStyle(5) As String
    Public m_ResMan As System.Resources.ResourceManager = New System.Resources.ResourceManager("LMtabctl.strings", Me.GetType().Assembly)

    Public Sub New(ByVal objet As LMHypKernelWrp10.CLMObject, ByVal manobjet As KernelManageObject.CLMManageObject)
        MyBase.SetObjectBase(objet)
        ' CType throws InvalidCastException when manobjet is not an OBJTabCtl; Nothing passes
        ' through as Nothing.
        m_tabctl = CType(manobjet, OBJTabCtl)
    End Sub
End Class
