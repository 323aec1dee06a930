' Stand-in for the host program's libraries LMWebCreatorKernelRes10 and LMUtilRes10 (the web-page
' designer is not rebuilt here): the base of property classes, the colour picker of the property
' panels, a separator line, and the helper classes the plug-in declares.
Namespace LMWebCreatorKernelRes10

    Public Class ClassBasePropertiesObject
        Public m_objectbase As LMHypKernelWrp10.CLMObject

        Public Sub SetObjectBase(ByVal objet As LMHypKernelWrp10.CLMObject)
            m_objectbase = objet
        End Sub
    End Class

    ''' <summary>
    ''' A label and a combo: the user picks a palette name or types ARGB:AARRGGBB (Enter or leaving
    ''' commits). Couleur follows, and SettingChanged is raised only on a user's change.
    ''' </summary>
    Public Class UCLibColorCombo
        Inherits UserControl

        Public Event SettingChanged()

        Private m_label As New Label
        Private WithEvents m_combo As New ComboBox
        Private m_swatch As New Panel
        Private m_strCouleur As String = ""
        Private m_blnSetting As Boolean = False
        Private m_blnNoPalette As Boolean = False
        Private m_intLabelOffsetX As Integer = 0
        Private m_intComboOffsetX As Integer = 64

        Public CheckBoxTrans As Boolean
        Public HideTrans As Boolean

        Public Sub New()
            m_label.AutoSize = False
            Controls.Add(m_label)
            Controls.Add(m_combo)
            m_swatch.BorderStyle = BorderStyle.FixedSingle
            Controls.Add(m_swatch)
            FillCombo()
            LayoutParts()
        End Sub

        Public Property Couleur() As String
            Get
                Return m_strCouleur
            End Get
            Set(ByVal value As String)
                m_blnSetting = True
                m_strCouleur = value
                m_combo.Text = value
                m_blnSetting = False
                ShowSwatch()
            End Set
        End Property

        Public Property NoPalette() As Boolean
            Get
                Return m_blnNoPalette
            End Get
            Set(ByVal value As Boolean)
                m_blnNoPalette = value
                FillCombo()
            End Set
        End Property

        Public Property LabelOffsetX() As Integer
            Get
                Return m_intLabelOffsetX
            End Get
            Set(ByVal value As Integer)
                m_intLabelOffsetX = value
                LayoutParts()
            End Set
        End Property

        Public Property ComboOffsetX() As Integer
            Get
                Return m_intComboOffsetX
            End Get
            Set(ByVal value As Integer)
                m_intComboOffsetX = value
                LayoutParts()
            End Set
        End Property

        Public Overrides Property Text() As String
            Get
                Return m_label.Text
            End Get
            Set(ByVal value As String)
                m_label.Text = value
            End Set
        End Property

        Private Sub FillCombo()
            m_blnSetting = True
            m_combo.Items.Clear()
            If Not m_blnNoPalette Then
                For i As Integer = 0 To LMHypKernelWrp10.CLMKernel.m_palette.GetLength(0) - 1
                    m_combo.Items.Add(LMHypKernelWrp10.CLMKernel.m_palette(i, 0))
                Next
            End If
            m_combo.Text = m_strCouleur
            m_blnSetting = False
        End Sub

        Private Sub LayoutParts()
            m_label.SetBounds(m_intLabelOffsetX, 3, Math.Max(0, m_intComboOffsetX - m_intLabelOffsetX - 2), 18)
            m_swatch.SetBounds(Math.Max(0, Width - 18), 3, 16, 16)
            m_combo.SetBounds(m_intComboOffsetX, 0, Math.Max(20, Width - m_intComboOffsetX - 22), 21)
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            LayoutParts()
        End Sub

        Private Sub ShowSwatch()
            Dim argb As Integer
            If LMHypKernelWrp10.CLMKernel.ParseColor(m_strCouleur, argb) > -2 Then
                m_swatch.BackColor = Color.FromArgb(255, Color.FromArgb(argb))
            End If
        End Sub

        ''' <summary>A user's choice: kept and announced when it is a colour and not the current one.</summary>
        Private Sub Commit(ByVal strColor As String)
            Dim argb As Integer
            If m_blnSetting OrElse strColor = m_strCouleur Then Exit Sub
            If LMHypKernelWrp10.CLMKernel.ParseColor(strColor, argb) = -2 Then
                m_blnSetting = True
                m_combo.Text = m_strCouleur
                m_blnSetting = False
                Exit Sub
            End If
            m_strCouleur = strColor
            ShowSwatch()
            RaiseEvent SettingChanged()
        End Sub

        Private Sub m_combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_combo.SelectedIndexChanged
            If m_combo.SelectedIndex >= 0 Then
                Commit(CStr(m_combo.SelectedItem))
            End If
        End Sub

        Private Sub m_combo_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles m_combo.KeyUp
            If e.KeyCode = Keys.Enter Then
                Commit(m_combo.Text)
            End If
        End Sub

        Private Sub m_combo_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles m_combo.Leave
            Commit(m_combo.Text)
        End Sub
    End Class

    ''' <summary>Declared by the plug-in, not called.</summary>
    Public Class ClassOpenFile
    End Class

    ''' <summary>Declared by the plug-in, not called.</summary>
    Public Class Util
    End Class

    ''' <summary>Made by the plug-in, not called.</summary>
    Public Class VBHelpers
    End Class

End Namespace

Namespace LMUtilRes10

    ''' <summary>A plain separator line: a dark line over a light one.</summary>
    Public Class LMShadowLine
        Inherits Control

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, 0, Width, 0)
            e.Graphics.DrawLine(SystemPens.ControlLightLight, 0, 1, Width, 1)
        End Sub
    End Class

End Namespace
