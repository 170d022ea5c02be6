' Stand-in for the web page editor's kernel wrappers (the host program, which can't be had):
' the site folder, the language, the colour palette, the undo list and the change notice.
Namespace LMHypKernelWrp11

    Public Class CLMKernel
        Public WebPath As String = ""
        Public Language As String = "en-US"
        Public Palette As New Dictionary(Of String, Color)
        Public UndoList As New List(Of CLMObject)

        ' Raised by ReflectPropertyChange; the host repaints the object's preview on it.
        Public Event PropertyChanged(ByVal objectname As String)

        Public Sub GetAppliactionLanguage(ByRef lang As String)
            lang = Language
        End Sub

        ' A key "ARGB:AARRGGBB" is read as that colour; any other key is looked up in the palette.
        Public Sub FindColorInPalette(ByVal key As String, ByRef exists As Double, ByRef r As Integer, ByRef g As Integer, ByRef b As Integer, ByRef alpha As Integer, ByVal index As Integer)
            Dim c As Color
            exists = 0
            If key.StartsWith("ARGB:") Then
                c = Color.FromArgb(Convert.ToInt32(key.Substring(5), 16))
            ElseIf Not Palette.TryGetValue(key, c) Then
                Exit Sub
            End If
            exists = 1
            r = c.R
            g = c.G
            b = c.B
            alpha = c.A
        End Sub

        Public Sub PushUndoModifyObject(ByVal obj As CLMObject, ByVal grouped As Boolean)
            UndoList.Add(obj)
        End Sub

        Public Sub ReflectPropertyChange(ByVal objectname As String)
            RaiseEvent PropertyChanged(objectname)
        End Sub
    End Class

    Public Class CLMObject
        Public objectname As String
        Private m_kernel As CLMKernel

        Public Sub New(ByVal kernel As CLMKernel, ByVal name As String)
            m_kernel = kernel
            objectname = name
        End Sub

        Public Sub GetKernel(ByRef kernel As CLMKernel)
            kernel = m_kernel
        End Sub
    End Class

End Namespace
