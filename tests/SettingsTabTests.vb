''' <summary>The element's settings tab, shown through ShowTabElement as the host does.</summary>
Partial Public Class ElementTests
    ''' <summary>
    ''' Searches nested controls by Name and takes the first match; no match throws.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal tab As Control, ByVal name As String) As T
        Return CType(tab.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Raises a control's event as Windows Forms does when the user types or leaves it.</summary>
    Private Shared Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        ' Calls the protected On method by reflection, so the events fire without a shown window
        ' or real focus.
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub

    Private Shared Function ShowTab(ByVal element As OBJPaypal) As TabPaypal
        Dim page As New TabPage
        element.ShowTabElement(page)
        ' ShowTabElement puts the settings tab as the page's first control.
        Return CType(page.Controls(0), TabPaypal)
    End Function

    <Fact>
    Public Sub Tab_ShowsTheElement_EnterCommitsWithOneUndoRecord_EscapeRestores()
        Dim element As OBJPaypal = NewElement()
        Assert.True(element.Load(Reader("0 -1 1 USD", "a@b.c", "Mug", "3")))
        Dim tab As TabPaypal = ShowTab(element)
        Dim email As TextBox = Find(Of TextBox)(tab, "TextEmail")
        Assert.Equal("a@b.c", email.Text)
        Assert.Equal("Mug", Find(Of TextBox)(tab, "TextProductName").Text)
        Assert.Equal("U.S. Dollar (USD)", Find(Of ComboBox)(tab, "ComboCurrency").Text)
        Assert.True(Find(Of CheckBox)(tab, "CheckMoreThanOne").Checked)
        ' Showing the tab alone makes no undo record.
        Assert.Empty(m_kernel.UndoRecords)

        email.Text = "new@b.c"
        ' Enter commits the text to the element with one undo record.
        Raise(email, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        Assert.Equal("new@b.c", element.m_email)
        Assert.Single(m_kernel.UndoRecords)
        email.Text = "typo"
        ' Escape puts back the last committed text. Leaving the box afterwards commits nothing
        ' new, so there is still one record.
        Raise(email, "OnKeyUp", New KeyEventArgs(Keys.Escape))
        Assert.Equal("new@b.c", email.Text)
        Raise(email, "OnLostFocus", EventArgs.Empty)
        Assert.Single(m_kernel.UndoRecords)
    End Sub

    <Fact>
    Public Sub Tab_FiltersThePriceWhenTheBoxIsLeft()
        Dim element As OBJPaypal = NewElement()
        Dim price As TextBox = Find(Of TextBox)(ShowTab(element), "TextProductPrice")
        ' On leaving, the euro sign, the comma and the second dot are dropped, which gives 15.09
        ' here.
        price.Text = "€1,5.0.9"
        Raise(price, "OnLostFocus", EventArgs.Empty)
        Assert.Equal("15.09", element.m_productprice)
        Assert.Equal("15.09", price.Text)
        price.Text = ".5"
        ' A leading dot is kept as typed, and each leave that changed the price adds one undo
        ' record.
        Raise(price, "OnLostFocus", EventArgs.Empty)
        Assert.Equal(".5", element.m_productprice)
        Assert.Equal(2, m_kernel.UndoRecords.Count)
    End Sub

    <Fact>
    Public Sub Tab_CurrencyQuantityAndButtonTypeWriteTheElement()
        Dim element As OBJPaypal = NewElement()
        element.m_currencystr = "USD"
        element.LoadBitmap()
        Dim tab As TabPaypal = ShowTab(element)
        Dim currency As ComboBox = Find(Of ComboBox)(tab, "ComboCurrency")
        ' Each control writes the element at once, with one undo record per change.
        currency.SelectedIndex = currency.Items.IndexOf("Swiss Franc (CHF)")
        Assert.Equal("CHF", element.m_currencystr)
        Find(Of CheckBox)(tab, "CheckMoreThanOne").Checked = True
        Assert.True(element.m_morethanone)
        Dim product As Panel = Find(Of Panel)(tab, "PanelProduct")
        Assert.True(product.Enabled)
        ' View cart disables the product panel and changes the size, which is reported to the
        ' kernel.
        Find(Of ComboBox)(tab, "ComboButType").SelectedIndex = 2
        Assert.Equal(OBJPaypal.ButType.ViewCart, CType(element.m_buttype, OBJPaypal.ButType))
        Assert.False(product.Enabled)
        Assert.Equal("paypal1", m_kernel.SizeChanges.Last())
        Assert.Equal(3, m_kernel.UndoRecords.Count)
    End Sub

    <Fact>
    Public Sub Tab_IsSharedAndResetForTheNextElement()
        Dim first As OBJPaypal = NewElement()
        first.m_email = "one@b.c"
        Dim tab As TabPaypal = ShowTab(first)
        Dim second As New OBJPaypal
        second.Init(New CLMObject(m_kernel, "paypal2", "LMPaypal"))
        second.m_email = "two@b.c"
        second.m_buttype = OBJPaypal.ButType.AddToCart
        ' The second ShowTab returns the same tab, refilled with the second element's values.
        ' AddToCart disables the quantity box, and refilling makes no undo record.
        Assert.Same(tab, ShowTab(second))
        Dim email As TextBox = Find(Of TextBox)(tab, "TextEmail")
        Assert.Equal("two@b.c", email.Text)
        Assert.False(Find(Of CheckBox)(tab, "CheckMoreThanOne").Enabled)
        Assert.Empty(m_kernel.UndoRecords)
        email.Text = "second@b.c"
        ' Edits now go to the second element only.
        Raise(email, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        Assert.Equal("second@b.c", second.m_email)
        Assert.Equal("one@b.c", first.m_email)
    End Sub
End Class
