''' <summary>The element's jobs, called as the host calls them. One class: the host's settings are shared.</summary>
Public Class ElementTests
    ''' <summary>
    ''' Each NewElement sets this again, so it is the kernel of the element made last.
    ''' </summary>
    Private m_kernel As CLMKernel

    ''' <summary>
    ''' Resets the shared host state. IsMobile is set before Init, because Init reads it, and the
    ''' shared tab cache is cleared so that no test sees another test's settings tab.
    ''' </summary>
    Private Function NewElement(Optional ByVal mobile As Boolean = False, Optional ByVal pageLang As String = Nothing) As OBJPaypal
        CoreCtx.IsMobile = mobile
        CLMManageObject.m_tabelems.Clear()
        m_kernel = New CLMKernel With {.ApplicationLanguage = "en-US"}
        ' Without pageLang no page object exists, and the element falls back to the application
        ' language.
        If pageLang IsNot Nothing Then
            m_kernel.PageObjectName = "page"
            m_kernel.Objects("page") = New CLMPage With {.WebResLang = pageLang}
        End If
        Dim element As New OBJPaypal
        element.Init(New CLMObject(m_kernel, "paypal1", "LMPaypal"))
        Return element
    End Function

    Private Shared Function Reader(ByVal ParamArray lines() As String) As KernFileIO.KernFileIO
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllLines(path, lines)
        Return New KernFileIO.KernFileIO(path, False)
    End Function

    ''' <summary>
    ''' Writing mode buffers until Close, which must run before the text is read. WriteAllLines ends
    ''' each line with a newline, hence the trailing "" in the Save test and the Trim in the DHTML
    ''' test.
    ''' </summary>
    Private Shared Function Written(ByVal write As Action(Of KernFileIO.KernFileIO)) As String
        Dim path As String = IO.Path.GetTempFileName()
        Dim fio As New KernFileIO.KernFileIO(path, True)
        write(fio)
        fio.Close()
        Return File.ReadAllText(path)
    End Function

    ''' <summary>
    ''' A new Bitmap starts fully transparent, so an alpha above 0 marks a drawn pixel.
    ''' </summary>
    Private Shared Function Drawn(ByVal draw As Action(Of Graphics), ByVal w As Integer, ByVal h As Integer) As Bitmap
        Dim bmp As New Bitmap(w, h)
        Using g As Graphics = Graphics.FromImage(bmp)
            draw(g)
        End Using
        Return bmp
    End Function

    <Fact>
    Public Sub Init_OnMobileTheElementFloatsWithVerticalMarginsOnly()
        Dim desktop As OBJPaypal = NewElement()
        Assert.True(desktop.m_objectwrp.IsCanBeParent)
        Assert.Equal(0, desktop.m_objectwrp.margin_top)
        Dim mobile As OBJPaypal = NewElement(mobile:=True)
        Assert.True(mobile.SupportsApparition)
        Assert.False(mobile.m_objectwrp.IsCanBeParent)
        Assert.Equal(1, mobile.m_objectwrp.floating)
        Assert.Equal(3, mobile.m_objectwrp.margin_top)
        Assert.Equal(3, mobile.m_objectwrp.margin_bottom)
    End Sub

    <Fact>
    Public Sub Load_ReadsTheFourFieldsAndMapsNullToEmpty()
        Dim element As OBJPaypal = NewElement()
        ' The first line holds button type 1 (AddToCart), currency code -1 so that the text GBP is
        ' used, and quantity flag 1. Then come email, product name and price, where NULL reads as
        ' empty.
        Assert.True(element.Load(Reader("1 -1 1 GBP", "seller@example.com", "NULL", "4.50")))
        Assert.Equal(OBJPaypal.ButType.AddToCart, CType(element.m_buttype, OBJPaypal.ButType))
        Assert.Equal("GBP", element.m_currencystr)
        Assert.True(element.m_morethanone)
        Assert.Equal("seller@example.com", element.m_email)
        Assert.Equal("", element.m_productname)
        Assert.Equal("4.50", element.m_productprice)
    End Sub

    <Theory>
    <InlineData("0 0 0", "EUR")>
    <InlineData("0 1 0", "USD")>
    <InlineData("0 2 0", "CAD")>
    <InlineData("0 -1 0", "EUR")>
    Public Sub Load_LegacyCurrencyCodesBecomeTheirTextAndAreSavedAsMinusOne(ByVal first As String, ByVal currency As String)
        Dim element As OBJPaypal = NewElement()
        ' Cleared so the expected currency can only come from Load. Codes 0, 1 and 2 give EUR, USD
        ' and CAD, and -1 with no text gives EUR. Save always writes -1 followed by the text.
        element.m_currencystr = ""
        Assert.True(element.Load(Reader(first, "a@b.c", "Mug", "3")))
        Assert.Equal(currency, element.m_currencystr)
        Assert.StartsWith("0 -1 0 " & currency, Written(Sub(f) element.Save(f)))
    End Sub

    <Fact>
    Public Sub Load_ABlockThatStopsAfterTheEmailLeavesItsBraceForTheHost()
        Dim element As OBJPaypal = NewElement()
        element.m_productname = "old"
        ' This block ends after the email. Load still succeeds and resets the product name rather
        ' than keeping "old". It leaves the brace as the next line, which Main's loop relies on.
        Dim fio As KernFileIO.KernFileIO = Reader("2 -1 0 USD", "shop@example.com", "}", "Paypal {")
        Assert.True(element.Load(fio))
        Assert.Equal("", element.m_productname)
        Dim s As String = ""
        fio.LoadStringW(s)
        Assert.Equal("}", s)
    End Sub

    <Theory>
    <InlineData("Buy now")>
    <InlineData("0 -1")>
    Public Sub Load_ABadFirstLineGivesFalse(ByVal first As String)
        ' Text where a number belongs, or fewer than three numbers, makes Load fail.
        Assert.False(NewElement().Load(Reader(first, "a@b.c", "Mug", "3")))
    End Sub

    <Fact>
    Public Sub Save_WritesFourFieldsAndNullForEmptyValues()
        Dim element As OBJPaypal = NewElement()
        element.m_buttype = OBJPaypal.ButType.ViewCart
        element.m_morethanone = True
        element.m_currencystr = "USD"
        element.m_productname = "Mug"
        ' The empty email and price come out as NULL. The final "" is the newline after the last
        ' line, and CRLF is turned into LF before comparing.
        Assert.Equal(String.Join(vbLf, {"2 -1 1 USD", "NULL", "Mug", "NULL", ""}), Written(Sub(f) element.Save(f)).Replace(vbCrLf, vbLf))
    End Sub

    <Fact>
    Public Sub Draw_UsesThePageLanguageAndReloadsWhenItChanges()
        ' Page language fr gives FR. The point (25, 10) lies inside the 50 × 20 box and is drawn,
        ' while (55, 25) lies outside and stays clear.
        Dim element As OBJPaypal = NewElement(pageLang:="fr")
        Dim bmp As Bitmap = Drawn(Sub(g) element.Draw(g, 0, 0, 50, 20), 60, 30)
        Assert.Equal("FR", element.m_currentlang)
        Assert.NotEqual(0, bmp.GetPixel(25, 10).A)
        Assert.Equal(0, bmp.GetPixel(55, 25).A)
        Dim french As Bitmap = element.m_bmpBuyNow
        ' Changing only WebResLang makes the next Draw load new bitmaps and take the new language,
        ' including it.
        CType(m_kernel.Objects("page"), CLMPage).WebResLang = "de"
        Drawn(Sub(g) element.Draw(g, 0, 0, 50, 20), 60, 30)
        Assert.Equal("DE", element.m_currentlang)
        Assert.NotSame(french, element.m_bmpBuyNow)
        CType(m_kernel.Objects("page"), CLMPage).WebResLang = "it"
        Drawn(Sub(g) element.Draw(g, 0, 0, 50, 20), 60, 30)
        Assert.Equal("IT", element.m_currentlang)
    End Sub

    <Fact>
    Public Sub Draw_WithoutAPageUsesTheApplicationLanguage()
        Dim element As OBJPaypal = NewElement()
        ' Set after Init, because the language is read when the bitmap loads; nl-NL is expected to
        ' give NL.
        m_kernel.ApplicationLanguage = "nl-NL"
        element.LoadBitmap()
        Assert.Equal("NL", element.m_currentlang)
    End Sub

    <Fact>
    Public Sub DrawThumbnail_FitsTheButtonCentredKeepingItsAspect()
        Dim element As OBJPaypal = NewElement()
        element.LoadBitmap()
        ' In a 60 × 60 square the centre is drawn and a point 5 px from the top stays clear, so
        ' the button is fitted and centred rather than stretched.
        Dim bmp As Bitmap = Drawn(Sub(g) element.DrawThumbnail(g, 60, 60), 60, 60)
        Assert.NotEqual(0, bmp.GetPixel(30, 30).A)
        Assert.Equal(0, bmp.GetPixel(30, 5).A)
    End Sub

    <Fact>
    Public Sub Draw_OnMobileFullWidthCentresTheButton()
        Dim element As OBJPaypal = NewElement(mobile:=True)
        element.m_objectwrp.IsFullWidth = 1
        ' In a 300 px full-width box on mobile, x 20 and x 280 stay clear while x 150 is drawn:
        ' the button keeps its size and is centred.
        Dim bmp As Bitmap = Drawn(Sub(g) element.Draw(g, 0, 0, 300, 20), 300, 20)
        Assert.Equal(0, bmp.GetPixel(20, 10).A)
        Assert.NotEqual(0, bmp.GetPixel(150, 10).A)
        Assert.Equal(0, bmp.GetPixel(280, 10).A)
    End Sub

    <Fact>
    Public Sub Size_FollowsTheButtonTypeAndTellsTheKernel()
        Dim element As OBJPaypal = NewElement()
        Dim sizes As New List(Of Size)
        ' Types 0, 1 and 2 each give a different default size. UpdateSize then applies the size of
        ' type 2, set last, and reports paypal1 to the kernel.
        For Each type As Integer In {0, 1, 2}
            element.m_buttype = type
            Dim w, h As Integer
            element.GetDefaultWH(w, h)
            sizes.Add(New Size(w, h))
        Next
        Assert.Equal(3, sizes.Distinct().Count())
        element.UpdateSize()
        Assert.Equal(sizes(2), New Size(element.m_objectwrp.W, element.m_objectwrp.H))
        Assert.Equal("paypal1", m_kernel.SizeChanges.Last())
    End Sub

    <Fact>
    Public Sub Size_OnMobileFullWidthKeepsTheLayoutWidth()
        Dim element As OBJPaypal = NewElement(mobile:=True)
        element.m_objectwrp.IsFullWidth = 1
        element.m_objectwrp.W = 300
        ' On mobile with full width, the layout width survives LoadBitmap, while the height still
        ' comes from the button.
        element.LoadBitmap()
        Assert.Equal(300, element.m_objectwrp.W)
        Assert.NotEqual(0, element.m_objectwrp.H)
    End Sub

    ''' <summary>
    ''' images holds the buy-now, cart and view-cart paths, indexed by button type. nl has its own
    ''' action and cart images, but its buy-now image falls back to en_US. it, which is not listed,
    ''' falls back entirely. The lc field is always the page language upper-cased.
    ''' </summary>
    <Theory>
    <InlineData("fr", "paypal.com/fr/cgi-bin", "fr_FR/i/btn/btn_buynow", "fr_FR/i/btn/btn_cart", "fr_FR/i/btn/btn_viewcart")>
    <InlineData("en", "paypal.com/cgi-bin", "en_US/i/btn/btn_buynow", "en_US/i/btn/btn_cart", "en_US/i/btn/btn_viewcart")>
    <InlineData("de", "paypal.com/de/cgi-bin", "de_DE/i/btn/btn_buynow", "de_DE/i/btn/btn_cart", "de_DE/i/btn/btn_viewcart")>
    <InlineData("es", "paypal.com/es/cgi-bin", "es_ES/i/btn/btn_buynow", "es_ES/i/btn/btn_cart", "es_ES/i/btn/btn_viewcart")>
    <InlineData("nl", "paypal.com/nl/cgi-bin", "en_US/i/btn/btn_buynow", "nl_NL/i/btn/btn_cart", "nl_NL/i/btn/btn_viewcart")>
    <InlineData("it", "paypal.com/cgi-bin", "en_US/i/btn/btn_buynow", "en_US/i/btn/btn_cart", "en_US/i/btn/btn_viewcart")>
    Public Sub Export_WritesTheFormOfThePageLanguage(ByVal lang As String, ByVal action As String, ByVal ParamArray images() As String)
        Dim element As OBJPaypal = NewElement(pageLang:=lang)
        For Each type As Integer In {0, 1, 2}
            element.m_buttype = type
            Dim html As String = Written(Sub(f) element.ExportHTMLLayoutObjectPre(f, "", "", "", "paypal1", 0))
            Assert.Contains("action='https://www." & action & "/webscr'", html)
            Assert.Contains(images(type), html)
            Assert.Contains("name='lc' value=" & lang.ToUpper() & ">", html)
        Next
    End Sub

    <Fact>
    Public Sub Export_EachButtonTypeSendsItsFields()
        ' By default, type 0 sends _xclick with currency EUR, and setting morethanone adds
        ' undefined_quantity 1. Quotes in the name become &apos; because the values are
        ' single-quoted.
        Dim element As OBJPaypal = NewElement()
        element.m_email = "seller@example.com"
        element.m_productname = "Poster 'Sunset'"
        element.m_productprice = "12.50"
        element.m_morethanone = True
        Dim html As String = Written(Sub(f) element.ExportHTMLLayoutObjectPre(f, "", "", "", "paypal1", 0))
        Assert.StartsWith("<div id='paypal1' >", html)
        Assert.Contains("name='business' value='seller@example.com'", html)
        Assert.Contains("name='cmd' value='_xclick'", html)
        Assert.Contains("name='item_name' value='Poster &apos;Sunset&apos;'", html)
        Assert.Contains("name='currency_code' value='EUR'", html)
        Assert.Contains("name='undefined_quantity' value='1'", html)
        ' AddToCart sends _cart with add 1 and no quantity field; ViewCart sends display 1 and no
        ' product fields.
        element.m_buttype = OBJPaypal.ButType.AddToCart
        html = Written(Sub(f) element.ExportHTMLLayoutObjectPre(f, "", "", "", "paypal1", 0))
        Assert.Contains("name='cmd' value='_cart'", html)
        Assert.Contains("name='add' value='1'", html)
        Assert.DoesNotContain("undefined_quantity", html)
        element.m_buttype = OBJPaypal.ButType.ViewCart
        html = Written(Sub(f) element.ExportHTMLLayoutObjectPre(f, "", "", "", "paypal1", 0))
        Assert.Contains("name='display' value='1'", html)
        Assert.DoesNotContain("item_name", html)
        Assert.DoesNotContain("amount", html)
    End Sub

    <Fact>
    Public Sub Export_OnMobileFullWidthIsCentredAndWideWithNoDhtmlLine()
        ' The element is made on desktop and IsMobile is switched later, since the export methods
        ' read the setting when they run. On desktop the CSS passes through unchanged and the
        ' DHTML line registers the div.
        Dim element As OBJPaypal = NewElement()
        element.m_objectwrp.IsFullWidth = 1
        Dim css As String = "left:10px;width:120px;height:30px;"
        Assert.Contains(css, Written(Sub(f) element.ExportCSSObject(f, css, "", "paypal1", 1, True, 10, 0, 120, 30)))
        Assert.Equal("LMObjects[objindex++] = LMDiv('paypal1');", Written(Sub(f) element.ExportToDHTML(f, "paypal1", "'paypal1'")).Trim())
        ' On mobile with full width, the width becomes 100%, the div is centred and no DHTML line
        ' is written.
        CoreCtx.IsMobile = True
        Assert.Contains("left:10px;width:100%;height:30px;", Written(Sub(f) element.ExportCSSObject(f, css, "", "paypal1", 1, True, 10, 0, 120, 30)))
        Assert.StartsWith("<div id='paypal1'  align='center'>", Written(Sub(f) element.ExportHTMLLayoutObjectPre(f, "", "", "", "paypal1", 0)))
        Assert.Equal("", Written(Sub(f) element.ExportToDHTML(f, "paypal1", "'paypal1'")))
    End Sub

    <Fact>
    Public Sub PropertyClass_HidesTheBaseProperties()
        Dim element As OBJPaypal = NewElement()
        element.m_objectwrp.W = 107
        ' Only browsable properties are listed, so the base ones must be absent; Width still reads
        ' the object's W, 107.
        Dim shown As PropertyDescriptorCollection = TypeDescriptor.GetProperties(element.GetPropertyClass(), {BrowsableAttribute.Yes})
        For Each name As String In {"Link", "Maximize", "Width", "Height", "ToolTip", "RollOver", "Event_Action"}
            Assert.Null(shown(name))
        Next
        Assert.Equal(107, CType(element.GetPropertyClass(), PaypalPropertyClass).Width)
    End Sub

    <Fact>
    Public Sub CopyFrom_CopiesTheSettings()
        Dim source As OBJPaypal = NewElement()
        Assert.True(source.Load(Reader("1 -1 1 JPY", "a@b.c", "Mug", "300")))
        Dim copy As OBJPaypal = NewElement()
        copy.CopyFrom(source)
        ' Equal Save output means every saved setting was copied.
        Assert.Equal(Written(Sub(f) source.Save(f)), Written(Sub(f) copy.Save(f)))
    End Sub

    <Fact>
    Public Sub CommonTabsAndFlags_GetWhatTheElementHandsThem()
        Dim element As OBJPaypal = NewElement()
        Dim actions As New LMTabCommon
        element.SetTabActions(actions)
        Assert.True(actions.Visible)
        ' The empty preset name gives the double space and both flags are True. The events and
        ' descriptions come from CLMObject's GetEventsName and GetEventsDescription.
        Assert.Equal("paypal1  True True" & vbLf & "OnClick: When the button is clicked" & vbLf & "OnMouseOver: When the mouse is over the button", actions.Text)
        Dim options As New LMTabCommon
        element.SetTabOptions(options)
        Assert.StartsWith("paypal1 Paypal", options.Text)
        Dim position As New LMTabPosition
        element.SetTabPosition(position)
        Assert.EndsWith("True True True False False True False False True False", position.Text)
        Dim flags(5) As Boolean
        ' Only bMove comes back True.
        element.GetAnchorFlags(flags(0), flags(1), flags(2), flags(3), flags(4), flags(5))
        Assert.Equal({True, False, False, False, False, False}, flags)
        Assert.Equal(0, element.WantLink())
        Assert.Equal("Paypal", element.GetPresetName())
        Assert.Equal("paypal1", element.ObjectName)
    End Sub
End Class
