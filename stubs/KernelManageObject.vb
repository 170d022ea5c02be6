' Stand-in for the editor's base of all page objects (the host program, which can't be had):
' the members a plug-in object overrides, and the positioned CSS rule the editor writes for each.
Imports LMHypKernelWrp11

Namespace KernelManageObject

    Public MustInherit Class CLMManageObject
        Protected m_privateobjectwrp As CLMObject
        Public SupportsApparition As Boolean

        Public MustOverride Sub Init(ByVal objet As Object)
        Public MustOverride ReadOnly Property ObjectName() As String
        Public MustOverride Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
        Public MustOverride Function SetPageMarkerTag() As String
        Public MustOverride Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
        Public MustOverride Sub Draw(ByVal graf As Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
        Public MustOverride Sub DrawThumbnail(ByVal graf As Graphics, ByVal wi As Integer, ByVal hi As Integer)
        Public MustOverride Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameStart As String, ByVal strFrameEnd As String, ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
        Public MustOverride Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
        Public MustOverride Function GetPresetName() As String
        Public MustOverride Function GetPropertyClass() As Object
        Public MustOverride Function GetInfo() As String
        Public MustOverride Sub ShowTabElement(ByVal tab As TabPage)
        Public MustOverride Sub SetTabOptions(ByVal tab As Object)
        Public MustOverride Sub SetTabPosition(ByVal tab As Object)
        Public MustOverride Sub CopyFrom(ByVal obj As CLMManageObject)
        Public MustOverride Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        Public MustOverride Function WantLink() As Integer
        Public MustOverride Function WantDefaultMouseEvents() As Boolean
        Public MustOverride Function WantDefaultVisualActions() As Boolean
        Public MustOverride Function WantDefaultControlBarActions() As Boolean
        Public MustOverride Sub GetAnchorFlags(ByRef bMove As Boolean, ByRef bForceProportional As Boolean, ByRef bLeft As Boolean, ByRef bTop As Boolean, ByRef bRight As Boolean, ByRef bBottom As Boolean)
        Public MustOverride Function GetBlogName() As String

        Public Overridable Function ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal strCSSObj As String, ByVal strCSSFrame As String, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
            fio.WriteString("#" & userid & " {position:absolute;left:" & x & "px;top:" & y & "px;width:" & w & "px;height:" & h & "px;z-index:" & zindex & ";visibility:" & If(visible, "visible", "hidden") & ";" & strCSSObj & "}")
            Return True
        End Function

        ' The editor lets go of the object's wrapper.
        Public Overridable Sub Destroy()
            m_privateobjectwrp = Nothing
        End Sub
    End Class

End Namespace
