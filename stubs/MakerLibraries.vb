' Small working replacements for the editor maker's libraries: the palette colour combo, the
' separator line and the helpers that the plug-in calls.
Imports LMHypKernelWrp11

Namespace LMWebCreatorKernelRes11

    Public Class UCLibColorCombo
        Inherits UserControl

        Private WithEvents m_combo As New ComboBox
        Private m_offsetx As Integer

        Public Property CheckBoxTrans As Boolean
        Public Property HideTrans As Boolean
        Public Property LabelOffsetX As Integer
        Public Property NoPalette As Boolean

        Public Event SettingChanged()

        Public Sub New()
            m_combo.DropDownStyle = ComboBoxStyle.DropDownList
            Controls.Add(m_combo)
        End Sub

        ' The combo starts this far from the left edge, leaving room for a label.
        Public Property ComboOffsetX As Integer
            Get
                Return m_offsetx
            End Get
            Set(ByVal value As Integer)
                m_offsetx = value
                OnResize(EventArgs.Empty)
            End Set
        End Property

        Public Sub Init(ByVal kernel As CLMKernel)
            m_combo.Items.Clear()
            For Each key As String In kernel.Palette.Keys
                m_combo.Items.Add(key)
            Next
        End Sub

        ' A key not in the list is added, then chosen.
        Public Property Couleur As String
            Get
                Return CStr(m_combo.SelectedItem)
            End Get
            Set(ByVal value As String)
                If Not m_combo.Items.Contains(value) Then m_combo.Items.Add(value)
                m_combo.SelectedItem = value
            End Set
        End Property

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            m_combo.SetBounds(m_offsetx, 0, Math.Max(Width - m_offsetx, 20), Height)
        End Sub

        Private Sub m_combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_combo.SelectedIndexChanged
            RaiseEvent SettingChanged()
        End Sub
    End Class

    Public Class VBHelpers
        Public Shared Function LMSplitString(ByVal text As String, ByVal separator As String) As String()
            Return Split(text, separator)
        End Function

        ' The editor themes the controls of a tab; the stand-in leaves them as they are.
        Public Shared Sub LMInitControls(ByVal controls As Control.ControlCollection, ByVal kernel As CLMKernel)
        End Sub
    End Class

End Namespace

Namespace LMUtilRes11

    ' A separator: a dark line over a light one.
    Public Class LMShadowLine
        Inherits Control

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, 0, Width, 0)
            e.Graphics.DrawLine(SystemPens.ControlLightLight, 0, 1, Width, 1)
        End Sub
    End Class

End Namespace

Namespace LMWebCreatorCommon

    Public Class PathUtilities
        ' Keeps letters, digits, "-", "_" and "."; each other character becomes replacement.
        Public Shared Function ValidateNameForFTP(ByVal name As String, ByVal replacement As String) As String
            Dim sb As New Text.StringBuilder
            For Each c As Char In name
                If (c < ChrW(128) AndAlso Char.IsLetterOrDigit(c)) OrElse "-_.".IndexOf(c) >= 0 Then
                    sb.Append(c)
                Else
                    sb.Append(replacement)
                End If
            Next
            Return sb.ToString()
        End Function
    End Class

End Namespace
