' Implements a blog-calendar page object that stores a blog name and four palette color names,
' previews itself in the editor, and exports HTML, CSS and a JavaScript constructor call. Init
' must run before Draw or any export, because it fetches the kernel used to resolve the color
' names. Colors are kept as palette names and turned into RGB only when drawing or exporting. The
' property tab control is created on first display and released in Destroy.
Imports LMHypKernelWrp11
Imports KernelManageObject
Imports KernFileIO
Imports System.Drawing.Imaging
Imports LMUtilRes11
Imports LMWebCreatorKernelRes11

Public Class OBJBCal
	Inherits CLMManageObject

	Private m_kernel As CLMKernel

	'References
	Public m_netcomclass As BlogCalendarPropertyClass

	'Members
	Public m_blogname As String = ""
	''' <summary>
	''' Palette color names, not RGB values; Draw uses the hf pair for the top and bottom bands and
	''' the c pair for the grid, background first and text second.
	''' </summary>
	Public m_color_hf_bkc As String = "GlobalColor2"
	Public m_color_hf_tc As String = "Color6"
	Public m_color_c_bkc As String = "Color5"
	Public m_color_c_tc As String = "Color6"

	Public m_bmpDraw As Bitmap
	Public m_bmpThumbnail As Bitmap

	Private m_ResMan As Resources.ResourceManager

	Public Sub New()
		' The resource set is looked up in the assembly of the runtime type, which supplies the
		' bitmaps and the day-name strings.
		m_ResMan = New Resources.ResourceManager("MelnoDex.strings", Me.GetType().Assembly)
	End Sub

	Public Overrides Sub Init(ByVal [objet] As Object)
		' This must be stored before GetKernel, since m_objectwrp simply returns
		' m_privateobjectwrp.
		m_privateobjectwrp = [objet]
		m_objectwrp.GetKernel(m_kernel)

		m_netcomclass = New BlogCalendarPropertyClass(m_objectwrp, Me)

		m_bmpDraw = m_ResMan.GetObject("ImageDraw")
		m_bmpThumbnail = m_ResMan.GetObject("ImageThumbnail")
		' Magenta pixels in the thumbnail become transparent, so the editor background shows
		' through them.
		m_bmpThumbnail.MakeTransparent(Color.Magenta)

		MyBase.SupportsApparition = True
	End Sub

	Private m_tabelem As TabBlogCalendar

	''' <summary>
	''' Called lazily from ShowTabElement, so the control exists only after the tab is first shown.
	''' </summary>
	Private Sub LoadTabElem()
		m_tabelem = New TabBlogCalendar(Me, m_objectwrp)
		m_tabelem.BackColor = Color.FromKnownColor(KnownColor.Control)
		m_tabelem.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
		m_tabelem.Init()
	End Sub

	Public Overrides ReadOnly Property ObjectName() As String
		Get
			If m_objectwrp Is Nothing Then Return ""
			Return m_objectwrp.objectname
		End Get
	End Property

	Public ReadOnly Property m_objectwrp() As CLMObject
		Get
			Return m_privateobjectwrp
		End Get
	End Property

	''' <summary>
	''' Reads the fields in exactly the order Save writes them. Only the blog name has the "NULL"
	''' placeholder turned back into an empty string. On an exception it returns False, and any
	''' fields already read keep their new values.
	''' </summary>
	Public Overrides Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
		Try
			fio.LoadStringW(m_blogname)
			If m_blogname = "NULL" Then m_blogname = ""
			fio.LoadStringW(m_color_hf_bkc)
			fio.LoadStringW(m_color_hf_tc)
			fio.LoadStringW(m_color_c_bkc)
			fio.LoadStringW(m_color_c_tc)
		Catch
			Return False
		End Try

		Return True
	End Function

	Public Overrides Function SetPageMarkerTag() As String
		Return "BlogCalendar {"
	End Function

	''' <summary>
	''' Every empty field is written as "NULL" so that each of the five strings in the stream is
	''' non-empty.
	''' </summary>
	Public Overrides Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
		Dim s As String

		s = m_blogname
		If s = "" Then s = "NULL"
		fio.WriteString(s)
		s = m_color_hf_bkc
		If s = "" Then s = "NULL"
		fio.WriteString(s)
		s = m_color_hf_tc
		If s = "" Then s = "NULL"
		fio.WriteString(s)
		s = m_color_c_bkc
		If s = "" Then s = "NULL"
		fio.WriteString(s)
		s = m_color_c_tc
		If s = "" Then s = "NULL"
		fio.WriteString(s)

		Return True
	End Function

	Public Overrides Sub Draw(ByVal graf As System.Drawing.Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
		Dim i As Integer, j As Integer
		Dim theSize As SizeF
		Dim hheader As Integer
		Dim hstep As Integer
		Dim wstep As Integer
		Dim r As Integer
		Dim g As Integer
		Dim b As Integer
		Dim exists As Double
		Dim alpha As Integer

		' With the default 190x186 size, hheader = 19 (18.6 rounded), hstep = 148/6 ≈ 25 and wstep
		' = 190/7 ≈ 27. fsize = 12.5 - 2 = 10.5, which rounds to even and gives 10.
		hheader = hi * 0.1
		hstep = (hi - 2 * hheader) / 6
		wstep = wi / 7

		Dim fsize As Integer = hstep * 0.5 - 2

		'Draw the header BG
		m_kernel.FindColorInPalette(m_color_hf_bkc, exists, r, g, b, alpha, -1)
		If exists = 1 Then
			Using br As New SolidBrush(Color.FromArgb(255, r, g, b))
				' The top band is one pixel shorter than hheader. The grid background below starts
				' at hheader - 1, which covers that pixel.
				graf.FillRectangle(br, xi, yi, wi, hheader - 1)
				graf.FillRectangle(br, xi, yi + hi - hheader, wi, hheader)
			End Using
		End If
		'Draw the Cal BG
		m_kernel.FindColorInPalette(m_color_c_bkc, exists, r, g, b, alpha, -1)
		If exists = 1 Then
			Using br As New SolidBrush(Color.FromArgb(255, r, g, b))
				graf.FillRectangle(br, xi, yi + hheader - 1, wi, hi - 2 * hheader)
			End Using
		End If
		'Draw the Cal Text
		m_kernel.FindColorInPalette(m_color_c_tc, exists, r, g, b, alpha, -1)
		Dim f As New Font("Verdana", fsize, FontStyle.Bold, GraphicsUnit.Pixel)
		' Row 0 of the grid holds the seven localized day names from resources S_DAY1 to S_DAY7,
		' one per column.
		Dim daynames(6) As String
		daynames(0) = m_ResMan.GetString("S_DAY1")
		daynames(1) = m_ResMan.GetString("S_DAY2")
		daynames(2) = m_ResMan.GetString("S_DAY3")
		daynames(3) = m_ResMan.GetString("S_DAY4")
		daynames(4) = m_ResMan.GetString("S_DAY5")
		daynames(5) = m_ResMan.GetString("S_DAY6")
		daynames(6) = m_ResMan.GetString("S_DAY7")
		For i = 0 To 6
			TextRenderer.DrawText(graf, daynames(i), f, New Point(xi + wstep * i - 2, yi + hheader + 1 - 2), Color.FromArgb(r, g, b), TextFormatFlags.NoPrefix)
		Next
		f.Dispose()
		f = New Font("Verdana", fsize, FontStyle.Regular, GraphicsUnit.Pixel)
		' Preview days 1 to 28 fill grid rows 1 to 4. Each number is centered in its column from
		' its measured width, so "1" and "28" both sit in the middle.
		Dim day As Integer = 1
		For j = 1 To 4
			For i = 0 To 6
				theSize = graf.MeasureString(CStr(day), f)
				TextRenderer.DrawText(graf, CStr(day), f, New Point(xi + wstep * i + (wstep - theSize.Width) / 2 - 2, yi + hheader + hstep * j + 1 - 1), Color.FromArgb(r, g, b), TextFormatFlags.NoPrefix)
				day = day + 1
			Next
		Next
		'Draw the header text
		Dim s As String
		f.Dispose()
		f = New Font("Verdana", fsize, FontStyle.Bold, GraphicsUnit.Pixel)
		' A fixed sample label is measured and centered in the top band, both horizontally and
		' vertically.
		s = "XXXXXXX 20XX"
		theSize = graf.MeasureString(s, f)
		m_kernel.FindColorInPalette(m_color_hf_tc, exists, r, g, b, alpha, -1)
		TextRenderer.DrawText(graf, s, f, New Point(xi + (wi - theSize.Width) / 2 + 1 - 2, yi + (hheader - CInt(theSize.Height)) / 2 - 1), Color.FromArgb(r, g, b), TextFormatFlags.NoPrefix)
		f.Dispose()

	End Sub

	Public Overrides Sub DrawThumbnail(ByVal graf As System.Drawing.Graphics, ByVal wi As Integer, ByVal hi As Integer)
		' The thumbnail is stretched to the requested size, with no attention to aspect ratio.
		graf.DrawImage(m_bmpThumbnail, 0, 0, wi, hi)
	End Sub

	Public Overrides Function ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal strCSSObj As String, ByVal strCSSFrame As String, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
		MyBase.ExportCSSObject(fio, strCSSObj, strCSSFrame, userid, zindex, visible, x, y, w, h)
		' Adds a rule for the inner div written by ExportHTMLLayoutObjectPre, whose id is userid
		' followed by "Inner". Its width is one pixel less than the object.
		fio.WriteString("#" & userid & "Inner {visibility:inherit;overflow:hidden;position:relative;z-index:" & zindex & ";width:" & (w - 1).ToString & "px;height:" & h.ToString & "px;}")
		Return True
	End Function

	Public Overrides Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameStart As String, ByVal strFrameEnd As String, ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
		fio.WriteString("<div id='" & userid & "'>")
		' The frame markup is written only when it has characters, and it wraps the inner div.
		If strFrameStart.Count > 0 Then fio.WriteString(strFrameStart)
		fio.WriteString("  <div id=" & userid & "Inner>Calendar</div>")
		If strFrameEnd.Count > 0 Then fio.WriteString(strFrameEnd)
		fio.WriteString("</div>")
		Return True
	End Function

	Public Overrides Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
		Dim r As Integer, g As Integer, b As Integer
		Dim exists As Double
		Dim alpha As Integer
		Dim aparam() As String
		Dim s As String

		aparam = VBHelpers.LMSplitString(strBaseParam, ",")
		' The first seven comma-separated fields of strBaseParam are passed through unchanged. A
		' list with fewer than seven fields throws here.
		s = "LMObjects[objindex++] = LMBlogCalendar(" & aparam(0) & "," & aparam(1) & "," & aparam(2) & "," & aparam(3) & "," & aparam(4) & "," & aparam(5) & "," & aparam(6) & ","

		If m_blogname = "" Then
			s = s & """"","
		Else
			Dim blogit As String = m_blogname
			' The blog name is passed through ValidateNameForFTP before it is quoted into the
			' script.
			blogit = LMWebCreatorCommon.PathUtilities.ValidateNameForFTP(blogit, "")

			s = s & """" & blogit & ""","
		End If
		m_kernel.FindColorInPalette(m_color_hf_bkc, exists, r, g, b, alpha, -1)
		If exists = 0 Then
			s = s & """"","
		Else
			' Each channel becomes two hex digits; for example, r=10, g=255, b=0 gives "#0AFF00".
			' A name missing from the palette gives an empty string "".
			s = s & """" & "#" & Right("00" & Hex(r), 2) & Right("00" & Hex(g), 2) & Right("00" & Hex(b), 2) & ""","
		End If
		m_kernel.FindColorInPalette(m_color_hf_tc, exists, r, g, b, alpha, -1)
		If exists = 0 Then
			s = s & """"","
		Else
			s = s & """" & "#" & Right("00" & Hex(r), 2) & Right("00" & Hex(g), 2) & Right("00" & Hex(b), 2) & ""","
		End If
		m_kernel.FindColorInPalette(m_color_c_bkc, exists, r, g, b, alpha, -1)
		If exists = 0 Then
			s = s & """"","
		Else
			s = s & """" & "#" & Right("00" & Hex(r), 2) & Right("00" & Hex(g), 2) & Right("00" & Hex(b), 2) & ""","
		End If
		m_kernel.FindColorInPalette(m_color_c_tc, exists, r, g, b, alpha, -1)
		If exists = 0 Then
			' The last argument has no trailing comma, because the call is closed with ");" next.
			s = s & """" & """"
		Else
			s = s & """" & "#" & Right("00" & Hex(r), 2) & Right("00" & Hex(g), 2) & Right("00" & Hex(b), 2) & """"
		End If

		s = s & ");"

		fio.WriteString(s)

		Return True
	End Function

	Public Overrides Function GetPresetName() As String
		Return "Cal"
	End Function

	Public Overrides Function GetPropertyClass() As Object
		' Returns the object created in Init, so it is Nothing until Init has run.
		Return m_netcomclass
	End Function

	Public Overrides Function GetInfo() As String
		Return m_blogname
	End Function

	Public Overrides Sub Destroy()
		' The base is destroyed first. Clearing m_tabelem makes a later ShowTabElement build a
		' fresh control.
		MyBase.Destroy()

		If Not (m_tabelem Is Nothing) Then
			m_tabelem.Dispose()
			m_tabelem = Nothing
		End If
	End Sub

	Public Overrides Sub ShowTabElement(ByVal tab As System.Windows.Forms.TabPage)
		If m_tabelem Is Nothing Then LoadTabElem()

		' The same control instance is re-added on every call.
		tab.Controls.Add(m_tabelem)
	End Sub

	Public Overrides Sub SetTabOptions(ByVal tab As Object)
		' tab is typed Object, so Init and Visible are bound only at run time.
		tab.Init(m_objectwrp, "Cal")
		tab.Visible = True
	End Sub

	Public Overrides Sub CopyFrom(ByVal obj As CLMManageObject)
		Dim comobj As OBJBCal

		' Any object that is not an OBJBCal throws InvalidCastException here. Only the five
		' persisted fields are copied; the bitmaps and tab are not.
		comobj = obj

		m_blogname = comobj.m_blogname
		m_color_hf_bkc = comobj.m_color_hf_bkc
		m_color_hf_tc = comobj.m_color_hf_tc
		m_color_c_bkc = comobj.m_color_c_bkc
		m_color_c_tc = comobj.m_color_c_tc
	End Sub

	Public Overrides Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
		' These defaults give the 19/25/27 layout traced in Draw.
		w = 190
		h = 186
	End Sub

	Public Overrides Function WantLink() As Integer
		Return 0
	End Function

	Public Overrides Function WantDefaultMouseEvents() As Boolean
		Return False
	End Function

	Public Overrides Function WantDefaultVisualActions() As Boolean
		Return True
	End Function

	Public Overrides Function WantDefaultControlBarActions() As Boolean
		Return False
	End Function

	Public Overrides Sub GetAnchorFlags(ByRef bMove As Boolean, ByRef bForceProportional As Boolean, ByRef bLeft As Boolean, ByRef bTop As Boolean, ByRef bRight As Boolean, ByRef bBottom As Boolean)
		' The object may be moved, but it is anchored to no edge and is not forced to scale
		' proportionally.
		bMove = True
		bForceProportional = False
		bLeft = False
		bTop = False
		bRight = False
		bBottom = False
	End Sub

	Public Overrides Function GetBlogName() As String
		Return m_blogname
	End Function


	Public Overrides Sub SetTabPosition(ByVal tab As Object)
		' Late-bound like SetTabOptions; the nine flags are passed in order to InitTP.
		tab.InitTP(m_objectwrp, True, True, True, False, False, True, False, False, True)
		tab.Visible = True
	End Sub

End Class
