' Stand-in for the host program's standard property panels (options, actions, roll-over, position);
' the web-page designer is not rebuilt here. Each keeps and shows what the object initialised it with.
Namespace LMHostPanels

    Public Class HostPanel
        Inherits UserControl

        Public m_objet As LMHypKernelWrp10.CLMObject
        Public m_strSetting As String = ""
        Private m_label As New Label

        Public Sub New()
            m_label.Dock = DockStyle.Fill
            Controls.Add(m_label)
            Visible = False
        End Sub

        Protected Sub Bind(ByVal objet As LMHypKernelWrp10.CLMObject, ByVal strSetting As String)
            m_objet = objet
            m_strSetting = strSetting
            m_label.Text = objet.objectname & " (" & objet.dllname & ")" & Environment.NewLine & strSetting
        End Sub
    End Class

    Public Class TabOptions
        Inherits HostPanel

        Public Sub Init(ByVal objet As LMHypKernelWrp10.CLMObject, ByVal strPreset As String)
            Bind(objet, "Preset: " & strPreset)
        End Sub
    End Class

    Public Class TabActions
        Inherits HostPanel

        Public Sub Init(ByVal objet As LMHypKernelWrp10.CLMObject, ByVal strAction As String, ByVal blnLink As Boolean, ByVal blnEvents As Boolean, ByVal evtnames() As String, ByVal evtdescs() As String)
            Bind(objet, "Events: " & String.Join(", ", evtnames))
        End Sub
    End Class

    Public Class TabRollOver
        Inherits HostPanel

        Public Sub Init(ByVal objet As LMHypKernelWrp10.CLMObject, ByVal strRollOver As String)
            Bind(objet, "Roll-over: " & strRollOver)
        End Sub
    End Class

    Public Class TabPosition
        Inherits HostPanel

        Public Sub InitTP(ByVal objet As LMHypKernelWrp10.CLMObject, ParamArray ByVal blnOptions() As Boolean)
            Bind(objet, "Position: " & String.Join(" ", Array.ConvertAll(blnOptions, Function(b) If(b, "1", "0"))))
        End Sub
    End Class

End Namespace
