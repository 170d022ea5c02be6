' Plain stand-ins for the editor's options and position tabs (the host program, which can't be
' had): they show what the object asked for.
Imports LMHypKernelWrp11

Namespace EditorTabs

    Public Class TabOptions
        Inherits Label

        Public Sub Init(ByVal obj As CLMObject, ByVal preset As String)
            Text = "Options of " & obj.objectname & ", preset " & preset
        End Sub
    End Class

    Public Class TabPosition
        Inherits Label

        Public Sub InitTP(ByVal obj As CLMObject, ParamArray flags() As Boolean)
            Text = "Position of " & obj.objectname & ": " & String.Join(", ", flags)
        End Sub
    End Class

End Namespace
