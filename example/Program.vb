Imports LMHypKernelWrp11
Imports EditorTabs
Imports MelnoDex

' Does the editor's part for one blog calendar: site folder given as the argument, palette,
' property tabs, preview and thumbnail; on closing, the page file and index.html.
Module Program

    ''' <summary>
    ''' A missing argument makes args(0) throw IndexOutOfRangeException. A relative folder is
    ''' resolved against the current directory, so both the page file and index.html land in that
    ''' same folder.
    ''' </summary>
    <STAThread>
    Sub Main(ByVal args() As String)
        Dim site As String = IO.Path.GetFullPath(args(0))
        Dim pagefile As String = IO.Path.Combine(site, "calendar.page")
        Dim kernel As New CLMKernel
        ' The calendar's tab lists the site's blogs from the *.blog files in WebPath, so this must
        ' be set before ShowTabElement runs.
        kernel.WebPath = site
        ' A new calendar names GlobalColor2, Color6 and Color5 as its colour keys, so those
        ' entries must exist for it to draw. FindColorInPalette reports a key it cannot find with
        ' exists = 0.
        kernel.Palette("GlobalColor1") = Color.White
        kernel.Palette("GlobalColor2") = Color.FromArgb(40, 70, 130)
        kernel.Palette("Color5") = Color.FromArgb(230, 236, 245)
        kernel.Palette("Color6") = Color.FromArgb(20, 20, 20)
        kernel.Palette("Color7") = Color.FromArgb(200, 30, 30)
        kernel.Palette("Color8") = Color.FromArgb(250, 220, 120)

        ' The wrapper's name "Calendar1" is what ObjectName returns. It is also the name carried
        ' by PropertyChanged.
        Dim wrp As New CLMObject(kernel, "Calendar1")
        Dim cal As New OBJBCal
        ' Init has to come first, because it loads the resources and builds the property object
        ' that the later calls use.
        cal.Init(wrp)

        Dim fio As New KernFileIO.KernFileIO
        ' The page file starts with the marker line, and Load runs only when that line matches
        ' SetPageMarkerTag. Any other first line leaves the defaults in place. An empty file makes
        ' LoadStringW throw EndOfStreamException.
        If IO.File.Exists(pagefile) Then
            Dim marker As String = ""
            fio.OpenRead(pagefile)
            fio.LoadStringW(marker)
            If marker = cal.SetPageMarkerTag() Then cal.Load(fio)
            fio.Close()
        End If

        Dim w, h As Integer
        ' The default size is 190 x 186. The client width is 300 for the tabs, plus w, plus 64. At
        ' w = 190 that gives 554, and the thumbnail spans 498 to 546.
        cal.GetDefaultWH(w, h)
        Dim form As New Form With {.Text = "Blog calendar " & cal.ObjectName, .ClientSize = New Size(300 + w + 64, 270)}
        Dim tabs As New TabControl With {.Location = New Point(4, 4), .Size = New Size(290, 262)}
        Dim tabCal As New TabPage("Blog calendar"), tabOpt As New TabPage("Options"), tabPos As New TabPage("Position")
        Dim opt As New TabOptions With {.Dock = DockStyle.Fill}, pos As New TabPosition With {.Dock = DockStyle.Fill}
        ' The calendar puts its own settings panel on this page.
        cal.ShowTabElement(tabCal)
        tabOpt.Controls.Add(opt)
        tabPos.Controls.Add(pos)
        cal.SetTabOptions(opt)
        cal.SetTabPosition(pos)
        tabs.TabPages.AddRange({tabCal, tabOpt, tabPos})

        Dim preview As New PictureBox With {.Location = New Point(300, 8), .Size = New Size(w, h)}
        Dim thumb As New PictureBox With {.Location = New Point(308 + w, 8), .Size = New Size(48, 48), .BorderStyle = BorderStyle.FixedSingle}
        ' The preview is repainted in full at w x h. The thumbnail draws 46 x 46 inside the
        ' 48-pixel box, leaving room for its single border.
        AddHandler preview.Paint, Sub(s, e) cal.Draw(e.Graphics, 0, 0, w, h)
        AddHandler thumb.Paint, Sub(s, e) cal.DrawThumbnail(e.Graphics, 46, 46)
        ' Picks in the calendar's combos call ReflectPropertyChange, which repaints only the
        ' preview.
        AddHandler kernel.PropertyChanged, Sub(name) preview.Invalidate()
        form.Controls.AddRange({tabs, preview, thumb})
        ' Run blocks until the form closes, so the files below are written from the final
        ' settings.
        Application.Run(form)

        ' The file is written in the same marker-then-Save order that the load above expects.
        fio.OpenWrite(pagefile)
        fio.WriteString(cal.SetPageMarkerTag())
        cal.Save(fio)
        fio.Close()

        Dim tab As Integer
        fio.OpenWrite(IO.Path.Combine(site, "index.html"))
        fio.WriteString("<html><head><style>")
        ' This writes the positioned #Calendar1 rule followed by an inner #Calendar1Inner rule.
        cal.ExportCSSObject(fio, "", "", "Calendar1", 1, True, 10, 10, w, h)
        fio.WriteString("</style></head><body>")
        cal.ExportHTMLLayoutObjectPre(fio, "", "", "", "Calendar1", tab)
        fio.WriteString("<script>")
        ' ExportToDHTML appends the blog name and four colours to these seven base fields.
        cal.ExportToDHTML(fio, "Calendar1", "'Calendar1',10,10," & w & "," & h & ",1,1")
        fio.WriteString("</script></body></html>")
        fio.Close()

        ' Destroy disposes the calendar's tab, and ObjectName then gives "".
        cal.Destroy()
    End Sub

End Module
