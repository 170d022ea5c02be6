' A user control that edits a blog calendar object: which blog file it is linked to and four
' colors. The constructor reads the application language and lists every .blog file in the
' kernel's web path into ComboBlog. Init fills the tab once. Each change handler ignores events
' until m_blnInitDone is set; after that it pushes an undo entry, writes the control's value into
' m_blogcalendar and, for the colors, notifies the kernel.
Imports System.IO
Imports LMHypKernelWrp11
Imports LMWebCreatorKernelRes11

Public Class TabBlogCalendar
    Inherits System.Windows.Forms.UserControl
    Public m_objwrp As CLMObject
    Public m_blogcalendar As OBJBCal
    Public m_kernel As CLMKernel

    Private Const WM_SETREDRAW As Integer = &HB

    Private NbBLOG As Integer

    Public lang As String
    Public slang As String

    Dim m_blnInitDone As Boolean = False

    Public Sub New(ByVal objmanage As OBJBCal, ByVal obj As CLMObject)
        Dim lang_as_string As String

        m_blogcalendar = objmanage
        m_objwrp = obj
        m_objwrp.GetKernel(m_kernel)
        m_kernel.GetAppliactionLanguage(lang_as_string)
        ' A value such as "en-US" gives lang "en" and slang "US".
        Dim s() As String = lang_as_string.Split("-"c)
        lang = s(0)
        slang = s(1)
        InitializeComponent()

        Dim listfile() As String
        Dim file As String
        Dim fli As System.IO.FileInfo
        Dim blog As String

        listfile = System.IO.Directory.GetFiles(m_kernel.WebPath, "*.blog")
        ' NbBLOG keeps UBound rather than the file count: 3 files give 2, and no files give -1.
        ' FillComBlog compares this number to decide whether to rebuild the list.
        NbBLOG = UBound(listfile)

        ComboBlog.Items.Clear()
        Call ComboBlog.BeginUpdate()

        ' The empty first entry lets the calendar be linked to no blog.
        ComboBlog.Items.Add("")
        For Each file In listfile
            fli = New FileInfo(file)
            ' Strips the extension: "news.blog" keeps 9 - 5 = 4 characters, giving "news".
            blog = Mid$(fli.Name, 1, fli.Name.Length - fli.Extension.Length)
            ComboBlog.Items.Add(blog)
        Next
        ComboBlog.EndUpdate()

        ComboBlog.SelectedItem = m_blogcalendar.m_blogname
        VBHelpers.LMInitControls(Me.Controls, m_kernel)
    End Sub

    Public Sub Init()
        ' Repeated Init calls return here, so the tab is filled only once.
        If m_blnInitDone Then
            Exit Sub
        End If

        FillBlogCalendarTab()
        m_blnInitDone = True
    End Sub

#Region "Blog Calendar properties"
    Private Sub FillBlogCalendarTab()

        FillComBlog()

        ' The color pickers get the kernel only on the first fill, but their Couleur values are
        ' reloaded on every call.
        If (Not m_blnInitDone) Then
            UcLibColorHF_BKC.Init(m_kernel)
            UcLibColorHF_TC.Init(m_kernel)
            UcLibColorC_BKC.Init(m_kernel)
            UcLibColorC_TC.Init(m_kernel)
        End If
        UcLibColorHF_BKC.Couleur = m_blogcalendar.m_color_hf_bkc
        UcLibColorHF_TC.Couleur = m_blogcalendar.m_color_hf_tc

        UcLibColorC_BKC.Couleur = m_blogcalendar.m_color_c_bkc
        UcLibColorC_TC.Couleur = m_blogcalendar.m_color_c_tc
    End Sub

    Private Sub UcLibColorHF_BKC_SettingChanged() Handles UcLibColorHF_BKC.SettingChanged
        ' Setting Couleur in FillBlogCalendarTab raises this event before Init sets the flag, so
        ' loading creates no undo entry and writes nothing back.
        If Not m_blnInitDone Then
            Exit Sub
        End If

        ' The undo entry is pushed before the field changes, so undoing restores the previous
        ' color.
        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_blogcalendar.m_color_hf_bkc = UcLibColorHF_BKC.Couleur
        m_kernel.ReflectPropertyChange(m_blogcalendar.ObjectName)

    End Sub

    Private Sub UcLibColorHF_TC_SettingChanged() Handles UcLibColorHF_TC.SettingChanged
        If Not m_blnInitDone Then
            Exit Sub
        End If

        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_blogcalendar.m_color_hf_tc = UcLibColorHF_TC.Couleur
        m_kernel.ReflectPropertyChange(m_blogcalendar.ObjectName)

    End Sub

    Private Sub UcLibColorC_BKC_SettingChanged() Handles UcLibColorC_BKC.SettingChanged
        If Not m_blnInitDone Then
            Exit Sub
        End If

        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_blogcalendar.m_color_c_bkc = UcLibColorC_BKC.Couleur
        m_kernel.ReflectPropertyChange(m_blogcalendar.ObjectName)

    End Sub

    Private Sub UcLibColorC_TC_SettingChanged() Handles UcLibColorC_TC.SettingChanged
        If Not m_blnInitDone Then
            Exit Sub
        End If

        m_kernel.PushUndoModifyObject(m_objwrp, False)

        m_blogcalendar.m_color_c_tc = UcLibColorC_TC.Couleur
        m_kernel.ReflectPropertyChange(m_blogcalendar.ObjectName)

    End Sub

    Private Sub FillComBlog()

        Dim listfile() As String
        Dim file As String
        Dim fli As System.IO.FileInfo
        Dim blog As String

        listfile = System.IO.Directory.GetFiles(m_kernel.WebPath, "*.blog")

        ' The list is rebuilt only when the number of .blog files differs from the last count.
        If NbBLOG = UBound(listfile) Then
            Exit Sub
        End If

        NbBLOG = UBound(listfile)

        ComboBlog.Items.Clear()
        Call ComboBlog.BeginUpdate()

        ComboBlog.Items.Add("")
        For Each file In listfile
            fli = New FileInfo(file)
            blog = Mid$(fli.Name, 1, fli.Name.Length - fli.Extension.Length)
            ComboBlog.Items.Add(blog)
        Next
        ComboBlog.EndUpdate()

        ' During Init this raises SelectedIndexChanged, which the flag check in the handler
        ' ignores.
        ComboBlog.SelectedItem = m_blogcalendar.m_blogname

    End Sub

    Private Sub ComboBlog_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBlog.SelectedIndexChanged
        If Not m_blnInitDone Then
            Exit Sub
        End If

        m_kernel.PushUndoModifyObject(m_objwrp, False)

        ' Choosing the empty entry stores an empty blog name.
        m_blogcalendar.m_blogname = CStr(ComboBlog.SelectedItem)
    End Sub

#End Region
End Class
