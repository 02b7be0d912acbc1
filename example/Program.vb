' Does the host editor's part for the PayPal element, with the stand-ins of stubs/:
'   PaypalHost PAGEFILE APPLANG [--page-lang LL] [--mobile] [--full-width] [--export OUT.html]
' It loads every "Paypal {" block of the page file (or starts with one new element), then either
' exports the page's HTML or opens the editor window and writes the file back when it closes.
Module Program
    ''' <summary>
    ''' Shared by every element; it holds the page object, the application language and the
    ''' SizeChanged event that the window listens to.
    ''' </summary>
    Public ReadOnly Kernel As New CLMKernel
    ''' <summary>
    ''' Kept in page order: an element's index is its place in the file, in ElementBounds and in the
    ''' editor's list box.
    ''' </summary>
    Public ReadOnly Elements As New List(Of OBJPaypal)
    Public FullWidth As Boolean
    Public Const PageWidth As Integer = 300

    ''' <summary>
    ''' Both args(0), the page file, and args(1) are read without a check, so both must be given.
    ''' IsMobile is set before any element exists because the element's Init reads it for its layout
    ''' flags.
    ''' </summary>
    Function Main(ByVal args() As String) As Integer
        Dim path As String = args(0)
        Kernel.ApplicationLanguage = args(1)
        ' IndexOf > 0 skips the page file at position 0. The option's value is the next argument,
        ' so the option cannot be last.
        If Array.IndexOf(args, "--page-lang") > 0 Then SetPageLanguage(args(Array.IndexOf(args, "--page-lang") + 1))
        CoreCtx.IsMobile = args.Contains("--mobile")
        FullWidth = args.Contains("--full-width")

        If File.Exists(path) Then
            Dim fio As New KernFileIO.KernFileIO(path, False)
            Dim marker As String = New OBJPaypal().SetPageMarkerTag()
            Dim line As String = ""
            While fio.LoadStringW(line)
                ' Only a marker line starts a load. After a good load the next line is read and
                ' dropped: it is the closing brace that Load leaves unread. After a failed load
                ' nothing is dropped, and the scan goes on from where Load stopped.
                If line = marker AndAlso AddElement(fio, Nothing) IsNot Nothing Then fio.LoadStringW(line)
            End While
        Else
            AddElement(Nothing, Nothing)
        End If

        ' Export mode returns without opening the window or rewriting the page file.
        If Array.IndexOf(args, "--export") > 0 Then
            Export(args(Array.IndexOf(args, "--export") + 1))
            Return 0
        End If
        Application.Run(New EditorForm())

        ' The file is rewritten whole, in the layout the loop above reads. Blocks that failed to
        ' load are not in Elements, so they are not written back.
        Dim out As New KernFileIO.KernFileIO(path, True)
        For Each element As OBJPaypal In Elements
            out.WriteString(element.SetPageMarkerTag())
            element.Save(out)
            out.WriteString("}")
        Next
        ' KernFileIO in writing mode only buffers lines; Close is what writes the file.
        out.Close()
        Return 0
    End Function

    ''' <summary>Makes an element: loaded from fio, copied from source, or new; sized by its default.</summary>
    Function AddElement(ByVal fio As KernFileIO.KernFileIO, ByVal source As OBJPaypal) As OBJPaypal
        Dim element As New OBJPaypal
        ' The name counts the elements already added, so elements get paypal1, paypal2 and so on,
        ' in order.
        element.Init(New CLMObject(Kernel, "paypal" & (Elements.Count + 1), "LMPaypal") With {.IsFullWidth = If(FullWidth, 1, 0)})
        ' A failure returns before Elements.Add, so the next element reuses this name.
        If fio IsNot Nothing AndAlso Not element.Load(fio) Then
            Console.Error.WriteLine("A Paypal block could not be read; it is left out.")
            Return Nothing
        End If
        If source IsNot Nothing Then element.CopyFrom(source)
        Dim w, h As Integer
        ' The size is taken after loading or copying because the default follows the button type.
        ' With --full-width, W is PageWidth (300) and only H comes from the default.
        element.GetDefaultWH(w, h)
        element.m_objectwrp.W = If(FullWidth, PageWidth, w)
        element.m_objectwrp.H = h
        Elements.Add(element)
        Return element
    End Function

    ''' <summary>
    ''' Elements read WebResLang the next time they draw, so callers redraw afterwards.
    ''' </summary>
    Sub SetPageLanguage(ByVal lang As String)
        Kernel.PageObjectName = "page"
        Kernel.Objects("page") = New CLMPage With {.WebResLang = lang}
    End Sub

    Function ElementBounds(ByVal i As Integer) As Rectangle
        ' Element i sits at x 10, y 10 + 50i, so i = 2 gives y 110. Painting and export both use
        ' this, so they place the boxes alike.
        Return New Rectangle(10, 10 + 50 * i, Elements(i).m_objectwrp.W, Elements(i).m_objectwrp.H)
    End Function

    ''' <summary>
    ''' The order matters: CSS rules go in the head and HTML in the body. Then a script prelude
    ''' defines LMObjects, objindex and LMDiv before each element's DHTML line uses them.
    ''' </summary>
    Sub Export(ByVal target As String)
        Dim fio As New KernFileIO.KernFileIO(target, True)
        fio.WriteString("<html><head><style>")
        For i As Integer = 0 To Elements.Count - 1
            Dim b As Rectangle = ElementBounds(i)
            ' For i = 1 and a 120 × 30 box this gives left:10px;top:60px;width:120px;height:30px;
            ' the z-index i + 1 stacks later elements on top.
            Dim css As String = "left:" & b.X & "px;top:" & b.Y & "px;width:" & b.Width & "px;height:" & b.Height & "px;"
            Elements(i).ExportCSSObject(fio, css, "", Elements(i).ObjectName, i + 1, True, b.X, b.Y, b.Width, b.Height)
        Next
        fio.WriteString("</style></head><body>")
        For Each element As OBJPaypal In Elements
            element.ExportHTMLLayoutObjectPre(fio, "", "", "", element.ObjectName, 0)
        Next
        fio.WriteString("<script>var LMObjects = [], objindex = 0; function LMDiv(id) { return document.getElementById(id); }")
        For Each element As OBJPaypal In Elements
            element.ExportToDHTML(fio, element.ObjectName, "'" & element.ObjectName & "'")
        Next
        fio.WriteString("</script></body></html>")
        fio.Close()
    End Sub
End Module

''' <summary>The editor window: the page, a list of elements, their tabs and the property grid.</summary>
Public Class EditorForm
    Inherits Form
    Private ReadOnly m_list As New ListBox With {.Dock = DockStyle.Fill}
    Private ReadOnly m_canvas As New Panel With {.Dock = DockStyle.Fill, .BackColor = Color.White}
    Private ReadOnly m_thumb As New Panel With {.Dock = DockStyle.Bottom, .Height = 60, .BorderStyle = BorderStyle.FixedSingle}
    Private ReadOnly m_tabs As New TabControl With {.Dock = DockStyle.Right, .Width = 400}
    Private ReadOnly m_common() As LMTabCommon = {New LMTabCommon, New LMTabCommon, New LMTabCommon}
    Private ReadOnly m_position As New LMTabPosition
    Private ReadOnly m_grid As New PropertyGrid With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "PayPal element - host stand-in"
        Size = New Size(900, 440)
        Dim left As New Panel With {.Dock = DockStyle.Left, .Width = 140}
        Dim duplicate As New Button With {.Text = "Duplicate", .Dock = DockStyle.Bottom}
        Dim language As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
        language.Items.AddRange({"fr", "en", "de", "es", "nl"})
        left.Controls.AddRange({m_list, language, m_thumb, duplicate})
        For Each name As String In {"PayPal", "Options", "Actions", "Roll-over", "Position", "Properties"}
            m_tabs.TabPages.Add(name)
        Next
        ' For i = 0 to 2, m_common(i) goes on pages 1 to 3, and i = 3 puts m_position on page 4.
        ' Page 0 takes the element's own tab and page 5 the grid.
        For i As Integer = 0 To 3
            Dim tab As Control = If(i < 3, m_common(i), m_position)
            tab.Dock = DockStyle.Fill
            m_tabs.TabPages(i + 1).Controls.Add(tab)
        Next
        m_tabs.TabPages(5).Controls.Add(m_grid)
        Controls.AddRange({m_canvas, m_tabs, left})
        For Each element As OBJPaypal In Elements
            m_list.Items.Add(element.ObjectName)
        Next

        AddHandler m_canvas.Paint, AddressOf PaintPage
        AddHandler m_thumb.Paint, Sub(s, e) Selected.DrawThumbnail(e.Graphics, m_thumb.ClientSize.Width, m_thumb.ClientSize.Height)
        AddHandler m_list.SelectedIndexChanged, Sub() ShowSelected()
        AddHandler language.SelectedIndexChanged, Sub()
                                                      SetPageLanguage(language.Text)
                                                      Redraw()
                                                  End Sub
        ' Items.Add returns the copy's index, which matches its place in Elements; selecting it
        ' shows the copy.
        AddHandler duplicate.Click, Sub() m_list.SelectedIndex = m_list.Items.Add(AddElement(Nothing, Selected).ObjectName)
        ' The element calls ReflectSizeChange when its size changes, for example on a new button
        ' type.
        AddHandler Kernel.SizeChanged, Sub(name) Redraw()
        ' Leaving the box being edited commits it, as the settings tab expects.
        AddHandler FormClosing, Sub() m_list.Focus()
        ' This fires ShowSelected for the first element before the window shows, so the list needs
        ' at least one item.
        m_list.SelectedIndex = 0
    End Sub

    Private ReadOnly Property Selected As OBJPaypal
        Get
            ' An index of -1, with nothing selected, falls back to the first element.
            Return Elements(Math.Max(m_list.SelectedIndex, 0))
        End Get
    End Property

    Private Sub Redraw()
        m_canvas.Invalidate()
        m_thumb.Invalidate()
    End Sub

    ''' <summary>
    ''' One set of tab controls serves every element, and each is re-initialised here for the
    ''' selected one.
    ''' </summary>
    Private Sub ShowSelected()
        Dim element As OBJPaypal = Selected
        element.ShowTabElement(m_tabs.TabPages(0))
        element.SetTabOptions(m_common(0))
        element.SetTabActions(m_common(1))
        element.SetTabRollOver(m_common(2))
        element.SetTabPosition(m_position)
        m_grid.SelectedObject = element.GetPropertyClass()
        Redraw()
    End Sub

    Private Sub PaintPage(ByVal sender As Object, ByVal e As PaintEventArgs)
        For i As Integer = 0 To Elements.Count - 1
            Dim b As Rectangle = ElementBounds(i)
            Elements(i).Draw(e.Graphics, b.X, b.Y, b.Width, b.Height)
            ' DrawRectangle covers width + 1 pixels, so the outline spans x - 2 to x + width + 1.
            ' This leaves two clear pixels on each side of the box.
            If i = m_list.SelectedIndex Then e.Graphics.DrawRectangle(Pens.Blue, b.X - 2, b.Y - 2, b.Width + 3, b.Height + 3)
        Next
    End Sub
End Class
