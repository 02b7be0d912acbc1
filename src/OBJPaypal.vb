' Places a PayPal Buy Now, Add to Cart or View Cart button on a page. OBJPaypal keeps the button
' settings in public fields: type, seller email, item name, price, currency and whether buyers may
' choose a quantity. It saves and loads them as four strings, draws a language-specific bitmap
' from resources in the editor, and at export writes an HTML form that posts those settings to
' PayPal. Init must run first, because every language lookup goes through the kernel it fetches.
' Draw and GetDefaultWH compare the cached language with the page language and reload the bitmaps
' when the two differ.
Imports LMHypKernelWrp11
Imports LMHypPageWRP11
Imports LMWebCreatorKernelRes11
Imports System.ComponentModel
Imports KernelManageObject
Imports System.Reflection
Imports KernFileIO
Imports System.Resources
Imports LMWebCreatorCommon.Context

Public Class OBJPaypal
    Inherits CLMManageObject

    ''' <summary>
    ''' Helper instance; the only helper use in the class goes through the shared GetBestFitRect in
    ''' DrawThumbnail.
    ''' </summary>
    Public m_vbh As New VBHelpers
    ''' <summary>
    ''' Filled by Init through the ByRef GetKernel call. GetLanguageCode and UpdateSize need it, so
    ''' nothing that draws or exports may run before Init.
    ''' </summary>
    Private m_kernel As CLMKernel
    Public m_propertyclass As PaypalPropertyClass
    ''' <summary>
    ''' Upper-cased language code the bitmaps were loaded for. It starts empty, so the first Draw or
    ''' GetDefaultWH with a non-empty page language triggers LoadBitmap.
    ''' </summary>
    Public m_currentlang As String = ""
    ''' <summary>
    ''' Holds a ButType value. It selects both the editor bitmap and which hidden fields the
    ''' exported form gets.
    ''' </summary>
    Public m_buttype As Integer = 0
    Public m_email As String = ""
    Public m_productname As String = ""
    Public m_productprice As String = ""
    ''' <summary>
    ''' When True, a Buy Now export adds undefined_quantity so the buyer can enter a quantity. It is
    ''' saved as "1" or "0".
    ''' </summary>
    Public m_morethanone As Boolean = False
    ''' <summary>
    ''' Numeric currency code from the file format: 0, 1 and 2 map to EUR, USD and CAD. Load always
    ''' leaves it at -1, which means m_currencystr is the value in force.
    ''' </summary>
    Public m_currency As Integer = -1
    ''' <summary>
    ''' ISO currency code written into the form's currency_code field and saved as the fourth token
    ''' of the settings line.
    ''' </summary>
    Public m_currencystr As String = "EUR"

    Public Enum ButType
        BuyNow = 0
        AddToCart
        ViewCart
    End Enum

    Public m_bmpViewCart As Bitmap
    Public m_bmpAddToCart As Bitmap
    Public m_bmpBuyNow As Bitmap


    ''' <summary>
    ''' String and image resources come from the "LMPaypal.strings" table in this class's assembly.
    ''' LoadBitmap finds images there by language-prefixed names.
    ''' </summary>
    Private m_ResMan As New ResourceManager("LMPaypal.strings", MyBase.GetType().Assembly)

    Public Overrides Sub Init(ByVal objet As Object)
        ' The wrapper must be stored before the property class is built, because that class
        ' receives it as its object base.
        m_privateobjectwrp = objet
        m_kernel = Nothing
        objet.GetKernel(m_kernel)
        m_propertyclass = New PaypalPropertyClass(m_privateobjectwrp, Me)

        SupportsApparition = True

        ' On mobile the button cannot contain children, floats, and gets 3 px vertical margins and
        ' no horizontal margins.
        If CoreCtx.IsMobile() Then
            m_privateobjectwrp.IsCanBeParent = False
            m_privateobjectwrp.floating = 1
            m_privateobjectwrp.margin_top = 3
            m_privateobjectwrp.margin_bottom = 3
            m_privateobjectwrp.margin_left = 0
            m_privateobjectwrp.margin_right = 0
        End If
    End Sub


    Public Overrides ReadOnly Property ObjectName() As String
        Get
            If (m_privateobjectwrp Is Nothing) Then
                Return ""
            End If
            Return m_privateobjectwrp.objectname
        End Get
    End Property


    Public ReadOnly Property m_objectwrp() As CLMObject
        Get
            Return m_privateobjectwrp
        End Get
    End Property

    Public Sub LoadBitmap()
        ' Resource names are the upper-cased language code plus a suffix, such as
        ' "FR_ImageBuyNow". A language with no images of its own, such as "IT", gets the
        ' "EN" ones, as its export gets the English buttons.
        Dim strlang As String = GetLanguageCode().ToUpper()
        Dim reslang As String = If(m_ResMan.GetObject(strlang & "_ImageBuyNow") Is Nothing, "EN", strlang)

        m_bmpViewCart = m_ResMan.GetObject(reslang & "_ImageViewCart")
        m_bmpAddToCart = m_ResMan.GetObject(reslang & "_ImageAddToCart")
        m_bmpBuyNow = m_ResMan.GetObject(reslang & "_ImageBuyNow")

        ' Recording the language stops Draw and GetDefaultWH from reloading on every call.
        ' UpdateSize then resizes the object to the freshly loaded image.
        m_currentlang = strlang
        UpdateSize()
    End Sub

    Public Sub UpdateSize()
        Dim bufbmp As Bitmap
        ' Picks the bitmap for the current button type, the same choice Draw and GetDefaultWH
        ' make.
        Select Case m_buttype
            Case ButType.BuyNow
                bufbmp = m_bmpBuyNow
            Case ButType.AddToCart
                bufbmp = m_bmpAddToCart
            Case ButType.ViewCart
                bufbmp = m_bmpViewCart
        End Select
        ' On mobile, a full-width or button-style object keeps the width the layout gave it; only
        ' elsewhere does the width snap to the bitmap.
        If CoreCtx.IsMobile() And m_objectwrp.IsFullWidth = 1 Then


        ElseIf CoreCtx.IsMobile() And m_objectwrp.isButton = 1 Then
        Else
            m_objectwrp.W = bufbmp.Width
        End If
        ' Height always follows the bitmap. The kernel is told so it can re-lay out around the new
        ' size.
        m_objectwrp.H = bufbmp.Height

        m_kernel.ReflectSizeChange(ObjectName)
    End Sub

    Public Overrides Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
        Dim s1 As String = ""

        Try
            ' The first saved string is one line of space-separated tokens: button type, numeric
            ' currency, quantity flag and optionally a currency code, e.g. "1 -1 1 USD".
            fio.LoadStringW(s1)
            Dim tab() As String = s1.Split(" ")
            m_buttype = CType(tab(0), ButType)
            m_currency = CType(tab(1), Integer)
            ' VB's string-to-Boolean conversion accepts the numeric "1"/"0" that Save writes, as
            ' well as "True"/"False".
            m_morethanone = CType(tab(2), Boolean)


            Select Case m_currency
                ' -1 takes the currency code from the fourth token. Saving an empty code yields "0
                ' -1 1 " with an empty fourth token, which falls back to EUR here. A three-token
                ' line keeps whatever m_currencystr already held.
                Case -1
                    If tab.Length = 4 Then
                        m_currencystr = tab(3)
                    End If
                    If m_currencystr = "" Then
                        m_currencystr = "EUR"
                    End If
                Case 0
                    m_currencystr = "EUR"
                Case 1
                    m_currencystr = "USD"
                Case 2
                    m_currencystr = "CAD"
            End Select

            ' After the mapping the numeric code is cleared, so the next Save writes -1 followed
            ' by the resolved code string.
            m_currency = -1

            fio.LoadStringW(m_email)
            ' "NULL" is the marker Save writes for an empty value, because an empty string is not
            ' stored.
            If m_email = "NULL" Then
                m_email = ""
            End If
            ' Remembers the position after the email so the read below can be undone.
            Dim pos As Integer = fio.Tell()


            fio.LoadStringW(m_productname)
            ' A "}" here means the block ended after the email, with no product fields. Seeking
            ' back leaves the closing brace for the caller to read and blanks the product name and
            ' price.
            If m_productname = "}" Then
                fio.SeekFromSet(pos)
                m_productname = ""
                m_productprice = ""
                Return True
            End If
            fio.LoadStringW(m_productprice)

            If m_productname = "NULL" Then
                m_productname = ""
            End If

            If m_productprice = "NULL" Then
                m_productprice = ""
            End If

        Catch
            ' Any parse failure, such as missing tokens or a non-numeric type, makes the load
            ' report failure rather than throw.
            Return False
        End Try
        Return True
    End Function

    Public Overrides Function SetPageMarkerTag() As String
        ' Opening marker written around this object's saved block. Load relies on the matching "}"
        ' to detect a block without product fields.
        Return "Paypal {"
    End Function


    Public Overrides Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
        Dim s1 As String


        ' CInt(True) is -1 in VB, so negating it writes the flag as "1" or "0", e.g. "0 -1 1 EUR"
        ' for Buy Now, quantity allowed, euros.
        s1 = CStr(m_buttype) & " " & CStr(m_currency) & " " & CStr(-CInt(m_morethanone)) & " " & m_currencystr
        fio.WriteString(s1)
        s1 = m_email
        ' Empty values are written as "NULL" so each field stays a distinct string. Load turns
        ' "NULL" back into an empty value.
        If (s1 = "") Then
            s1 = "NULL"
        End If
        fio.WriteString(s1)

        s1 = m_productname
        If (s1 = "") Then
            s1 = "NULL"
        End If
        fio.WriteString(s1)

        s1 = m_productprice
        If (s1 = "") Then
            s1 = "NULL"
        End If
        fio.WriteString(s1)

        Return True
    End Function


    Public Overrides Sub Draw(ByVal graf As Graphics, _
        ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)


        ' Reloads the bitmaps when the page language changed since the last load, which also
        ' covers the very first draw.
        If m_currentlang <> GetLanguageCode().ToUpper() Then
            LoadBitmap()
        End If

        Dim bmp As Bitmap = Nothing

        Select Case m_buttype
            Case ButType.BuyNow
                bmp = m_bmpBuyNow
            Case ButType.AddToCart
                bmp = m_bmpAddToCart
            Case ButType.ViewCart
                bmp = m_bmpViewCart
        End Select

        ' On mobile full-width layout the image keeps its natural width and is centered. With
        ' wi=300 and a 100 px bitmap it starts at xi+100, and it is stretched only to the height
        ' hi. Otherwise the image is stretched to fill the whole rectangle.
        If CoreCtx.IsMobile() And m_objectwrp.IsFullWidth = 1 Then
            graf.DrawImage(bmp, xi + CInt((wi - bmp.Width) / 2), yi, bmp.Width, hi)
        Else
            graf.DrawImage(bmp, xi, yi, wi, hi)
        End If

    End Sub

    Public Overrides Sub DrawThumbnail(ByVal graf As Graphics, ByVal wi As Integer, ByVal hi As Integer)
        Dim di As Integer
        Dim dj As Integer
        Dim dw As Integer
        Dim dh As Integer
        ' GetBestFitRect turns the object's size and the thumbnail size into the target rectangle
        ' that Draw then renders into.
        VBHelpers.GetBestFitRect(m_objectwrp.W, m_objectwrp.H, wi, hi, di, dj, dw, dh)
        Draw(graf, di, dj, dw, dh)
    End Sub

    Public Overrides Function ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal strCSSObj As String, ByVal strCSSFrame As String, _
        ByVal userid As String, _
        ByVal zindex As Integer, _
        ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean

        ' On mobile full-width layout the first "width…px;" declaration is replaced by
        ' "width:100%;". For example "left:0px;width:120px;height:30px;" becomes
        ' "left:0px;width:100%;height:30px;". The base class then writes the rule.
        If CoreCtx.IsMobile() And m_objectwrp.IsFullWidth = 1 Then
            Dim i As Integer = strCSSObj.IndexOf("width")
            Dim j As Integer = strCSSObj.IndexOf("px;", i)
            Dim str1 As String = strCSSObj.Substring(0, i)
            Dim str2 As String = strCSSObj.Substring(j + "px;".Length)

            strCSSObj = str1 & "width:100%;" & str2
        End If

        MyBase.ExportCSSObject(fio, strCSSObj, strCSSFrame, userid, zindex, visible, x, y, w, h)
        Return True
    End Function


    Public Function GetLanguageCode() As String
        Dim page As CLMPage
        ' The page's resource language wins. Only when no page object is found does the
        ' application language apply, cut at the first hyphen, so "fr-FR" gives "fr". Callers
        ' upper-case the result.
        Dim framename As String = m_kernel.GetPageObjectName()
        m_kernel.GetObjectFromName(framename, page)
        If Not page Is Nothing Then
            Return CType(page, ILMPage).WebResLang
        End If
        Dim strlang As String
        m_kernel.GetAppliactionLanguage(strlang)
        Dim tab() As String = strlang.Split("-")
        Return tab(0)
    End Function

    Public Overrides Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, _
        ByVal strFrameStart As String, ByVal strFrameEnd As String, _
        ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean

        Dim alignattr As String = ""
        ' A centered div only for mobile full-width layout, matching the centered drawing in Draw.
        If CoreCtx.IsMobile And m_objectwrp.IsFullWidth = 1 Then
            alignattr = " align='center'"
        End If

        fio.WriteString("<div id='" & userid & "' " & alignattr & ">")

        Dim strlang As String = GetLanguageCode().ToUpper()


        ' The form action uses PayPal's localized path for FR, DE, ES and NL; EN and every other
        ' language use the default path. The form opens in a new window.
        Select Case strlang
            Case "FR"
                fio.WriteString("   <form target='_blank' action='https://www.paypal.com/fr/cgi-bin/webscr' method='post'>")
            Case "EN"
                fio.WriteString("   <form target='_blank' action='https://www.paypal.com/cgi-bin/webscr' method='post'>")
            Case "DE"
                fio.WriteString("   <form target='_blank' action='https://www.paypal.com/de/cgi-bin/webscr' method='post'>")
            Case "ES"
                fio.WriteString("   <form target='_blank' action='https://www.paypal.com/es/cgi-bin/webscr' method='post'>")
            Case "NL"
                fio.WriteString("   <form target='_blank' action='https://www.paypal.com/nl/cgi-bin/webscr' method='post'>")
            Case Else
                fio.WriteString("   <form target='_blank' action='https://www.paypal.com/cgi-bin/webscr' method='post'>")
        End Select


        ' The seller's email goes into the business field. The charset field declares UTF-8 for
        ' the posted values.
        fio.WriteString("   <input type='hidden' name='business' value='" & m_email & "'>")
        fio.WriteString("   <input type='hidden' name='charset' value='utf-8'>")
        ' Apostrophes in the item name become &apos;, because every field value here is written
        ' inside single-quoted attributes.
        Dim itemname As String = m_productname.Replace("'", "&apos;")

        Select Case m_buttype
            Case ButType.BuyNow
                ' Buy Now posts a single item with its price and currency straight to checkout.
                fio.WriteString("   <input type='hidden' name='cmd' value='_xclick'>")
                fio.WriteString("   <input type='hidden' name='display' value='1'>")
                fio.WriteString("   <input type='hidden' name='lc' value=" & strlang & ">")
                fio.WriteString("   <input type='hidden' name='item_name' value='" & itemname & "'>")
                fio.WriteString("   <input type='hidden' name='amount' value='" & m_productprice & "'>")
                fio.WriteString("   <input type='hidden' name='currency_code' value='" & m_currencystr & "'>")
                If m_morethanone = True Then
                    fio.WriteString("   <input type='hidden' name='undefined_quantity' value='1'>")
                End If
                ' Localized button image: for Buy Now, Dutch pages get the English image, while
                ' the cart buttons below do have a Dutch image.
                Select Case strlang
                    Case "FR"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/fr_FR/i/btn/btn_buynow_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case "EN"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/en_US/i/btn/btn_buynow_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case "DE"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/de_DE/i/btn/btn_buynow_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case "ES"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/es_ES/i/btn/btn_buynow_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case "NL"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/en_US/i/btn/btn_buynow_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case Else
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/en_US/i/btn/btn_buynow_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                End Select
                fio.WriteString("   <img alt='' width='1' height='1' src='https://www.paypal.com/en_US/i/scr/pixel.gif'>")
            Case ButType.AddToCart
                ' Add to Cart posts the same item fields with add=1 to the cart command.
                fio.WriteString("   <input type='hidden' name='cmd' value='_cart'>")
                fio.WriteString("   <input type='hidden' name='add' value='1'>")
                fio.WriteString("   <input type='hidden' name='lc' value=" & strlang & ">")
                fio.WriteString("   <input type='hidden' name='item_name' value='" & itemname & "'>")
                fio.WriteString("   <input type='hidden' name='amount' value='" & m_productprice & "'>")
                fio.WriteString("   <input type='hidden' name='currency_code' value='" & m_currencystr & "'>")

                Select Case strlang
                    Case "FR"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/fr_FR/i/btn/btn_cart_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case "EN"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/en_US/i/btn/btn_cart_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case "DE"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/de_DE/i/btn/btn_cart_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case "ES"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/es_ES/i/btn/btn_cart_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case "NL"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/nl_NL/i/btn/btn_cart_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case Else
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/en_US/i/btn/btn_cart_LG.gif' alt='PayPal - The safer, easier way to pay online'>")

                End Select
                fio.WriteString("   <img alt='' width='1' height='1' src='https://www.paypal.com/en_US/i/scr/pixel.gif'>")
            Case ButType.ViewCart
                ' View Cart needs no item, price or currency fields, only the cart command with
                ' display=1 and the language.
                fio.WriteString("   <input type='hidden' name='cmd' value='_cart'>")
                fio.WriteString("   <input type='hidden' name='display' value='1'>")
                fio.WriteString("   <input type='hidden' name='lc' value=" & strlang & ">")

                Select Case strlang
                    Case "FR"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/fr_FR/i/btn/btn_viewcart_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case "EN"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/en_US/i/btn/btn_viewcart_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case "DE"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/de_DE/i/btn/btn_viewcart_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case "ES"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/es_ES/i/btn/btn_viewcart_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case "NL"
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/nl_NL/i/btn/btn_viewcart_LG.gif' alt='PayPal - The safer, easier way to pay online'>")
                    Case Else
                        fio.WriteString("   <input type='image' name='submit' src='https://www.paypal.com/en_US/i/btn/btn_viewcart_LG.gif' alt='PayPal - The safer, easier way to pay online'>")


                End Select
                fio.WriteString("   <img alt='' width='1' height='1' src='https://www.paypal.com/en_US/i/scr/pixel.gif'>")
        End Select

        fio.WriteString("   </form>")

        fio.WriteString("</div>")

        Return True
    End Function

    Public Overrides Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
        ' Mobile export writes no script entry; elsewhere the object registers an LMDiv in the
        ' page's LMObjects array.
        If CoreCtx.IsMobile() Then
        Else
            fio.WriteString("LMObjects[objindex++] = LMDiv(" & strBaseParam & ");")
        End If
        Return True
    End Function


    Public Overrides Function GetPresetName() As String
        Return "Paypal"
    End Function

    Public Overrides Function GetPropertyClass() As Object
        Return m_propertyclass
    End Function

    'on peut modifier cette fonction pour autoriser des anchor
    Public Overrides Sub GetAnchorFlags(ByRef bMove As Boolean, ByRef bForceProportional As Boolean, ByRef bLeft As Boolean, _
                                        ByRef bTop As Boolean, ByRef bRight As Boolean, ByRef bBottom As Boolean)
        ' The button can only be moved. It never anchors to any edge or resizes proportionally.
        bMove = True
        bForceProportional = False
        bLeft = False
        bTop = False
        bRight = False
        bBottom = False
    End Sub

    ''' <summary>
    ''' Copies only the saved settings. Bitmaps and the cached language are not copied, so this
    ''' object loads its own images on its next Draw or GetDefaultWH.
    ''' </summary>
    Public Overrides Sub CopyFrom(ByVal obj As CLMManageObject)
        Dim source As OBJPaypal
        source = obj
        m_buttype = source.m_buttype
        m_email = source.m_email
        m_productname = source.m_productname
        m_productprice = source.m_productprice
        m_morethanone = source.m_morethanone
        m_currency = source.m_currency
        m_currencystr = source.m_currencystr
    End Sub

    Public Overrides Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        ' Same lazy reload as Draw, so the default size reflects the bitmap for the current page
        ' language.
        If m_currentlang <> GetLanguageCode().ToUpper() Then
            LoadBitmap()
        End If

        Dim bmp As Bitmap

        Select Case m_buttype
            Case ButType.BuyNow
                bmp = m_bmpBuyNow
            Case ButType.AddToCart
                bmp = m_bmpAddToCart
            Case ButType.ViewCart
                bmp = m_bmpViewCart
        End Select

        ' The default size is the bitmap's natural size for the current button type.
        w = bmp.Width
        h = bmp.Height
    End Sub

    Public Overrides Function WantLink() As Integer
        Return 0
    End Function

    Public Overrides Sub ShowTabElement(ByVal tab As TabPage)
        Dim onetab As TabPaypal
        ' One TabPaypal is cached per object dll name in m_tabelems. Later calls reuse it and
        ' point it at this object through Reset instead of building a new one.
        If m_tabelems.ContainsKey(m_objectwrp.dllname) = False Then
            onetab = New TabPaypal(Me, m_objectwrp)
            onetab.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            onetab.ForeColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.WindowText)
            onetab.Init()
            m_tabelems.Add(m_objectwrp.dllname, onetab)
        Else
            onetab = m_tabelems(m_objectwrp.dllname)
            onetab.Reset(Me, m_objectwrp)
        End If
        tab.Controls.Add(onetab)
    End Sub


    Public Overrides Sub SetTabOptions(ByVal tab As Object)
        tab.Init(m_objectwrp, "Paypal")

        tab.Visible = True
    End Sub

    Public Overrides Sub SetTabActions(ByVal tab As Object)
        Dim tblevents() As String
        Dim tblevents_desc() As String
        ' The object's event names and their descriptions are passed to the actions tab as two
        ' parallel arrays.
        m_objectwrp.GetEventsName(tblevents)
        m_objectwrp.GetEventsDescription(tblevents_desc)

        tab.Init(m_objectwrp, "", True, True, tblevents, tblevents_desc)


        tab.Visible = True
    End Sub

    Public Overrides Sub SetTabRollOver(ByVal tab As Object)


        tab.Init(m_objectwrp, "")
        tab.Visible = True
    End Sub


    Public Overrides Sub SetTabPosition(ByVal tab As Object)

        ' Unlike the other tab setters, this one casts the tab to LMTabPosition before calling
        ' InitTP.
        Dim tabpos As LMTabPosition = tab


        tabpos.InitTP(m_objectwrp, True, True, True, False, False, True, False, False, True, False)
        tabpos.Visible = True
    End Sub

End Class


''' <summary>
''' Property-grid view of a PayPal object. It hides inherited properties that do not apply to this
''' button, and keeps the OBJPaypal it was built for.
''' </summary>
Public Class PaypalPropertyClass
    Inherits ClassBasePropertiesObject

    Private m_paypal As OBJPaypal = Nothing
    Public Sub New(ByVal objet As LMHypKernelWrp11.CLMObject, ByVal manobjet As KernelManageObject.CLMManageObject)
        MyBase.New()
        ' Binds the base properties to the object wrapper; the manage object is cast to OBJPaypal
        ' on assignment.
        SetObjectBase(objet)
        m_paypal = manobjet
    End Sub

    ''' <summary>
    ''' Each Browsable(False) member below re-declares an inherited property as read-only and hides
    ''' it from the property grid, passing the base value through. The PayPal button has no link,
    ''' maximize, editable width or height, tooltip, rollover or action text here.
    ''' </summary>
    <Browsable(False)> _
    Shadows ReadOnly Property Link() As CLink
        Get
            Return MyBase.Link
        End Get
    End Property

    <Browsable(False)> _
    Shadows ReadOnly Property Maximize() As Boolean
        Get
            Return MyBase.Maximize
        End Get
    End Property

    <Browsable(False)> _
    Shadows ReadOnly Property Width() As Integer
        Get
            Return MyBase.Width
        End Get
    End Property


    <Browsable(False)> _
    Shadows ReadOnly Property Height() As Integer
        Get
            Return MyBase.Height
        End Get
    End Property

    '' indique a l'utilisateur ce que va faire chaques boutons
    <Browsable(False)> _
    Overloads ReadOnly Property ToolTip() As String
        Get
            Return MyBase.ToolTip
        End Get
    End Property

    ''indique a l'utilisateur ce qui vas passer lorsqu'il tient la souris sur l'objet
    <Browsable(False)> _
    Overloads ReadOnly Property RollOver() As String
        Get
            Return MyBase.RollOver
        End Get
    End Property

    ''indique a l'utilisateur ce qui vas se passer lorsue l'objet est acitif
    <Browsable(False)> _
    Shadows ReadOnly Property Event_Action() As String
        Get
            Return MyBase.Event_Action
        End Get
    End Property
End Class
