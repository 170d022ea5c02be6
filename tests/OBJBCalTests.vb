Imports LMHypKernelWrp11
Imports EditorTabs

' Each test drives OBJBCal the way the editor does, with the stand-ins of stubs/, a palette and a
' temporary site folder.
Public Class OBJBCalTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own random folder, palette
    ''' and calendar. Dispose removes them afterwards.
    ''' </summary>
    Private m_site As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Private m_kernel As New CLMKernel
    Private m_cal As New OBJBCal

    Public Sub New()
        IO.Directory.CreateDirectory(m_site)
        m_kernel.WebPath = m_site
        ' Each channel of (10, 200, 5) is distinct, so the exports can check for #0AC805, and it
        ' differs from the Color5 and Color6 pixels.
        m_kernel.Palette("GlobalColor2") = Color.FromArgb(10, 200, 5)
        m_kernel.Palette("Color5") = Color.FromArgb(230, 236, 245)
        m_kernel.Palette("Color6") = Color.FromArgb(20, 20, 20)
        m_kernel.Palette("Color7") = Color.FromArgb(200, 30, 30)
        ' "Calendar1" is the name that ObjectName and the PropertyChanged handler in the tests
        ' should see.
        m_cal.Init(New CLMObject(m_kernel, "Calendar1"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The delete is recursive, so it also removes the .blog files and the out.txt and in.txt
        ' files.
        IO.Directory.Delete(m_site, True)
    End Sub

    ' The lines that write puts in a page file.
    Private Function Written(ByVal write As Action(Of KernFileIO.KernFileIO)) As String()
        ' StreamWriter overwrites out.txt, so each call returns only the lines its own write
        ' produced.
        Dim path As String = IO.Path.Combine(m_site, "out.txt")
        Dim fio As New KernFileIO.KernFileIO
        fio.OpenWrite(path)
        write(fio)
        fio.Close()
        Return IO.File.ReadAllLines(path)
    End Function

    ''' <summary>
    ''' The caller passes the lines without the marker, just as Program reads the marker itself
    ''' before calling Load.
    ''' </summary>
    Private Function LoadFrom(ByVal cal As OBJBCal, ByVal lines As IEnumerable(Of String)) As Boolean
        Dim path As String = IO.Path.Combine(m_site, "in.txt")
        IO.File.WriteAllLines(path, lines)
        Dim fio As New KernFileIO.KernFileIO
        fio.OpenRead(path)
        LoadFrom = cal.Load(fio)
        fio.Close()
    End Function

    ''' <summary>
    ''' The test at 521 expects two calls to return the same control. That means the calendar keeps
    ''' one panel, which WinForms moves onto each new page.
    ''' </summary>
    Private Function ShowTab() As Control
        Dim page As New TabPage
        m_cal.ShowTabElement(page)
        Return page.Controls(0)
    End Function

    <Fact>
    Public Sub InitLoadsTheResourcesAndMakesThePropertyClass()
        Assert.NotNull(m_cal.m_bmpDraw)
        Assert.Equal(Imaging.PixelFormat.Format32bppArgb, m_cal.m_bmpThumbnail.PixelFormat)
        Assert.IsType(Of BlogCalendarPropertyClass)(m_cal.GetPropertyClass())
        ' Day names live in the MelnoDex.strings resources, and S_DAY1 is Sunday.
        Assert.Equal("Sun", New Resources.ResourceManager("MelnoDex.strings", GetType(OBJBCal).Assembly).GetString("S_DAY1"))
    End Sub

    <Fact>
    Public Sub SaveThenLoadGivesTheSettingsBack()
        m_cal.m_blogname = "news"
        m_cal.m_color_c_bkc = "Color7"
        Dim lines() As String = Written(Sub(fio)
                                            fio.WriteString(m_cal.SetPageMarkerTag())
                                            m_cal.Save(fio)
                                        End Sub)
        ' Save writes the blog name and then the keys in the order hf_bkc, hf_tc, c_bkc, c_tc.
        ' Only the caller writes the marker.
        Assert.Equal({"BlogCalendar {", "news", "GlobalColor2", "Color6", "Color7", "Color6"}, lines)

        Dim copy As New OBJBCal
        Assert.True(LoadFrom(copy, lines.Skip(1)))
        Assert.Equal({"news", "GlobalColor2", "Color6", "Color7", "Color6"}, {copy.m_blogname, copy.m_color_hf_bkc, copy.m_color_hf_tc, copy.m_color_c_bkc, copy.m_color_c_tc})
    End Sub

    <Fact>
    Public Sub EmptyBlogNameGoesOutAsNullAndAShortFileFailsToLoad()
        m_cal.m_color_hf_tc = ""
        Dim lines() As String = Written(Sub(fio) m_cal.Save(fio))
        ' Empty strings go out as "NULL". Both the default blog name and the cleared hf_tc show
        ' this.
        Assert.Equal({"NULL", "GlobalColor2", "NULL", "Color5", "Color6"}, lines)

        Dim copy As New OBJBCal With {.m_blogname = "old"}
        Assert.True(LoadFrom(copy, lines))
        ' "NULL" reads back as "", overwriting "old".
        Assert.Equal("", copy.m_blogname)
        ' With three lines, the fourth read throws EndOfStreamException. Load turns that into a
        ' False result instead of letting it escape.
        Assert.False(LoadFrom(copy, lines.Take(3)))
    End Sub

    <Fact>
    Public Sub DrawPaintsTheBandsInThePaletteColoursAndNumbersFromOne()
        Dim bmp As New Bitmap(190, 186)
        Using g As Graphics = Graphics.FromImage(bmp)
            m_cal.Draw(g, 0, 0, 190, 186)
        End Using
        ' The top and bottom bands take hf_bkc (GlobalColor2), while the body between them takes
        ' c_bkc (Color5).
        Assert.Equal(Color.FromArgb(10, 200, 5).ToArgb(), bmp.GetPixel(1, 1).ToArgb())
        Assert.Equal(Color.FromArgb(10, 200, 5).ToArgb(), bmp.GetPixel(1, 184).ToArgb())
        Assert.Equal(Color.FromArgb(230, 236, 245).ToArgb(), bmp.GetPixel(1, 160).ToArgb())

        ' At 190 x 186 a cell is 27 x 25 and the first row of numbers starts at y = 44; its first
        ' cell must read "1", centred as Draw centres it.
        Dim cell As New Bitmap(27, 25)
        Using g As Graphics = Graphics.FromImage(cell)
            g.Clear(Color.FromArgb(230, 236, 245))
            Dim f As New Font("Verdana", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            ' This mirrors Draw's centring for 10-pixel Verdana in Color6: x = (27 - width of "1")
            ' / 2 - 2. Any change to the font, flags or offset in Draw breaks the pixel match.
            TextRenderer.DrawText(g, "1", f, New Point((27 - g.MeasureString("1", f).Width) / 2 - 2, 0), Color.FromArgb(20, 20, 20), TextFormatFlags.NoPrefix)
        End Using
        For x As Integer = 0 To 26
            For y As Integer = 0 To 24
                ' The reference cell is compared pixel by pixel against the 27 x 25 area starting
                ' at y = 44.
                Assert.Equal(cell.GetPixel(x, y).ToArgb(), bmp.GetPixel(x, 44 + y).ToArgb())
            Next
        Next
    End Sub

    <Fact>
    Public Sub DrawThumbnailPaintsTheThumbnail()
        Dim bmp As New Bitmap(24, 24)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Black)
            m_cal.DrawThumbnail(g, 24, 24)
        End Using
        ' The background is black, so a white centre pixel proves the thumbnail image was drawn.
        Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(12, 12).ToArgb())
    End Sub

    <Fact>
    Public Sub ExportCSSWritesTheHostRuleThenTheInnerRule()
        Dim lines() As String = Written(Sub(fio) m_cal.ExportCSSObject(fio, "", "", "Cal1", 3, True, 10, 20, 190, 186))
        Assert.Equal(2, lines.Length)
        Assert.StartsWith("#Cal1 {", lines(0))
        ' The inner rule keeps the z-index of 3 and the height of 186, but its width is one pixel
        ' less: 190 - 1 = 189.
        Assert.Equal("#Cal1Inner {visibility:inherit;overflow:hidden;position:relative;z-index:3;width:189px;height:186px;}", lines(1))
    End Sub

    <Fact>
    Public Sub ExportHTMLLayoutWrapsTheInnerDivInTheFrame()
        Dim lines() As String = Written(Sub(fio) m_cal.ExportHTMLLayoutObjectPre(fio, "<p>", "</p>", "", "Cal1", 0))
        Assert.Equal({"<div id='Cal1'>", "<p>", "  <div id=Cal1Inner>Calendar</div>", "</p>", "</div>"}, lines)
        lines = Written(Sub(fio) m_cal.ExportHTMLLayoutObjectPre(fio, "", "", "", "Cal1", 0))
        ' Empty frame strings add no blank lines.
        Assert.Equal({"<div id='Cal1'>", "  <div id=Cal1Inner>Calendar</div>", "</div>"}, lines)
    End Sub

    <Fact>
    Public Sub ExportToDHTMLWritesTheScriptCall()
        m_cal.m_blogname = "my blog!"
        Dim lines() As String = Written(Sub(fio) m_cal.ExportToDHTML(fio, "Cal1", "a,b,c,d,e,f,g"))
        ' "my blog!" loses the space and the "!" to become "myblog". The colours come out as
        ' uppercase #RRGGBB: (10,200,5) → #0AC805, (20,20,20) → #141414, (230,236,245) → #E6ECF5.
        Assert.Equal({"LMObjects[objindex++] = LMBlogCalendar(a,b,c,d,e,f,g,""myblog"",""#0AC805"",""#141414"",""#E6ECF5"",""#141414"");"}, lines)
    End Sub

    <Fact>
    Public Sub ExportToDHTMLWritesEmptyStringsForNoBlogAndMissingColours()
        m_cal.m_color_hf_tc = "Missing"
        m_cal.m_color_c_tc = "Missing"
        Dim lines() As String = Written(Sub(fio) m_cal.ExportToDHTML(fio, "Cal1", "a,b,c,d,e,f,g"))
        ' An unknown colour key and an empty blog name both give "".
        Assert.Equal({"LMObjects[objindex++] = LMBlogCalendar(a,b,c,d,e,f,g,"""",""#0AC805"","""",""#E6ECF5"","""");"}, lines)
    End Sub

    <Fact>
    Public Sub TabListsTheSiteBlogsOnceAndPickingOneSetsTheBlogName()
        ' Only the .blog file names count, so empty files are enough.
        IO.File.WriteAllText(IO.Path.Combine(m_site, "travel.blog"), "")
        IO.File.WriteAllText(IO.Path.Combine(m_site, "news.blog"), "")
        Dim tab As Control = ShowTab()
        Assert.Same(tab, ShowTab())
        Dim combo As Object = tab.Controls("ComboBlog")
        Dim items As List(Of String) = CType(combo.Items, ComboBox.ObjectCollection).Cast(Of String)().ToList()
        ' The first entry, "", stands for no blog. The file order is not fixed, so the rest are
        ' sorted before comparing.
        Assert.Equal("", items(0))
        Assert.Equal({"news", "travel"}, items.Skip(1).OrderBy(Function(s) s))

        ' Setting SelectedItem fires the calendar's handler, which sets the blog name and pushes
        ' one undo entry.
        combo.SelectedItem = "travel"
        Assert.Equal("travel", m_cal.m_blogname)
        Assert.Equal(1, m_kernel.UndoList.Count)
    End Sub

    <Fact>
    Public Sub ColourCombosShowTheKeysAndAPickSetsItPushesUndoAndRedraws()
        Dim tab As Control = ShowTab()
        Dim changed As String = Nothing
        AddHandler m_kernel.PropertyChanged, Sub(name) changed = name
        Dim combos() As Object = {tab.Controls("UcLibColorHF_BKC"), tab.Controls("UcLibColorHF_TC"), tab.Controls("UcLibColorC_BKC"), tab.Controls("UcLibColorC_TC")}
        Dim keys() As Func(Of String) = {Function() m_cal.m_color_hf_bkc, Function() m_cal.m_color_hf_tc, Function() m_cal.m_color_c_bkc, Function() m_cal.m_color_c_tc}
        ' The combos start on the default keys, and showing the tab pushes no undo.
        Assert.Equal({"GlobalColor2", "Color6", "Color5", "Color6"}, combos.Select(Function(c) CStr(c.Couleur)))
        Assert.Equal(0, m_kernel.UndoList.Count)

        For i As Integer = 0 To 3
            ' Each pick changes only its own key and adds exactly one undo entry, so the count
            ' after pick i is i + 1.
            combos(i).Couleur = "Color7"
            Assert.Equal("Color7", keys(i)())
            Assert.Equal(i + 1, m_kernel.UndoList.Count)
        Next
        Assert.Equal("Calendar1", changed)
    End Sub

    <Fact>
    Public Sub CopyFromTakesTheBlogNameAndColourKeys()
        Dim other As New OBJBCal With {.m_blogname = "news", .m_color_hf_bkc = "A", .m_color_hf_tc = "B", .m_color_c_bkc = "C", .m_color_c_tc = "D"}
        m_cal.CopyFrom(other)
        Assert.Equal({"news", "A", "B", "C", "D"}, {m_cal.m_blogname, m_cal.m_color_hf_bkc, m_cal.m_color_hf_tc, m_cal.m_color_c_bkc, m_cal.m_color_c_tc})
    End Sub

    <Fact>
    Public Sub SetTabOptionsAndPositionInitAndShowTheEditorTabs()
        ' The tabs start hidden, so the test proves that the Set calls make them visible.
        Dim opt As New TabOptions With {.Visible = False}
        Dim pos As New TabPosition With {.Visible = False}
        m_cal.SetTabOptions(opt)
        m_cal.SetTabPosition(pos)
        Assert.True(opt.Visible AndAlso pos.Visible)
        Assert.EndsWith("preset Cal", opt.Text)
        Assert.EndsWith("True, True, True, False, False, True, False, False, True", pos.Text)
    End Sub

    <Fact>
    Public Sub AnswersTheEditorsQuestions()
        Dim w, h As Integer
        Dim bMove, bForceProportional, bLeft, bTop, bRight, bBottom As Boolean
        m_cal.m_blogname = "news"
        m_cal.GetDefaultWH(w, h)
        m_cal.GetAnchorFlags(bMove, bForceProportional, bLeft, bTop, bRight, bBottom)
        ' A calendar without a wrapper reports "" as its name.
        Assert.Equal("", New OBJBCal().ObjectName)
        Assert.Equal({"Calendar1", "Cal", "news", "news"}, {m_cal.ObjectName, m_cal.GetPresetName(), m_cal.GetInfo(), m_cal.GetBlogName()})
        Assert.Equal({190, 186, 0}, {w, h, m_cal.WantLink()})
        Assert.Equal({True, False, False, False, False, False}, {bMove, bForceProportional, bLeft, bTop, bRight, bBottom})
        Assert.Equal({False, True, False}, {m_cal.WantDefaultMouseEvents(), m_cal.WantDefaultVisualActions(), m_cal.WantDefaultControlBarActions()})
    End Sub

    <Fact>
    Public Sub DestroyDisposesTheTabAndLetsGoOfTheWrapper()
        Dim tab As Control = ShowTab()
        m_cal.Destroy()
        Assert.True(tab.IsDisposed)
        ' After Destroy, ObjectName gives "", just as for a calendar that was never initialised.
        Assert.Equal("", m_cal.ObjectName)
    End Sub

End Class
