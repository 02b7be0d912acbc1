' Binds a PayPal button object to form controls. The constructor reads the application language
' and prepares the controls. Init, or Reset with a new object, loads the object's values into the
' controls, and the event handlers write edits back. Each handler that changes a value first
' pushes an undo entry on the kernel for the selected object, then updates the PayPal object. A
' shared init flag stops the handlers from writing back while FillPaypalTab is setting the
' controls. Prices that fail a two-decimal pattern are cleaned by filterPriceString before they
' are stored.
Imports LMWebCreatorCommon
Imports System.Text.RegularExpressions

Public Class TabPaypal
    Public m_objwrp As LMHypKernelWrp11.CLMObject                 'current wrp object (selected)
    Public m_paypal As OBJPaypal                               ' current paypal object

    Public m_kernel As LMHypKernelWrp11.CLMKernel
    Public lang As String
    Public country As String

    ''' <summary>
    ''' Stays False until Init has filled the controls. The combo and checkbox handlers exit while
    ''' it is False, so FillPaypalTab's own assignments push no undo entries and change nothing on
    ''' the object.
    ''' </summary>
    Dim m_blnInitDone As Boolean = False

    ''' <summary>
    ''' Built in Init. It accepts an empty string, "12", "12.5" or ".5", and rejects "12." and
    ''' "1.999".
    ''' </summary>
    Dim DoubleRegexValidation As Regex

    Public Sub New(ByVal objmanage As OBJPaypal, ByVal obj As LMHypKernelWrp11.CLMObject)
        Dim strLanguage As String
        Dim strParts() As String

        m_paypal = objmanage
        m_objwrp = obj
        ' The kernel comes from the selected object and then supplies the language tag that is
        ' split below.
        m_objwrp.GetKernel(m_kernel)
        m_kernel.GetAppliactionLanguage(strLanguage)
        ' Expects a tag with a hyphen such as "en-US", giving lang "en" and country "US".
        strParts = strLanguage.Split("-"c)
        lang = strParts(0)
        country = strParts(1)

        ' this call is required by the Windows Form Designer.
        InitializeComponent()

        ' The name panel is shown only in a mobile context.
        If Not Context.CoreCtx.IsMobile Then
            PanelName.Visible = False
        End If

        LMWebCreatorKernelRes11.VBHelpers.LMInitControls(Me.Controls)

        ' add any initialization after the InitializeComponent() call

    End Sub

#Region " Init "

    ''' <summary>
    ''' Runs once per bound object. Reset clears the flag so the next call reloads the controls.
    ''' </summary>
    Public Sub Init()
        If m_blnInitDone Then
            Exit Sub
        End If

        ' The name control gets the kernel, the object and the preset name from the PayPal object.
        UcManageNameAndAlt1.Init(m_kernel, m_objwrp, m_paypal.GetPresetName())

        ' Created here rather than in the constructor, so Init must run before FillPaypalTab or
        ' the price handler use it.
        DoubleRegexValidation = New Regex("^([0-9]*)(\.[0-9]{1,2})?$")

        FillPaypalTab()

        m_blnInitDone = True
    End Sub

    ''' <summary>
    ''' Rebinds the tab to another object and reloads every control through Init.
    ''' </summary>
    Public Sub Reset(ByVal objmanage As OBJPaypal, ByVal obj As LMHypKernelWrp11.CLMObject)
        m_blnInitDone = False
        m_paypal = objmanage
        m_objwrp = obj
        Init()
    End Sub

    'Insert the given price condition in terms of the double data type value
    Private Sub filterPriceString(ByRef priceString As String)
        ' Keeps digits, only the first dot and two digits after it, dropping everything else and
        ' a trailing dot; "€1,5.0.9" becomes "15.09" and "1.999" becomes "1.99".
        Dim filteredString As String = ""
        Dim digit As Integer = -1
        Dim dotAlreadyExists As Boolean = False
        For Each c As Char In priceString.ToCharArray
            If Integer.TryParse(c, digit) Then
                ' The digit is kept while the count from the dot to the end is at most 2. "1."
                ' gives 2-1=1 and "1.9" gives 3-1=2, so both accept a digit, but "1.99" gives
                ' 4-1=3 and drops it.
                If Not dotAlreadyExists OrElse filteredString.Length - filteredString.IndexOf(".") <= 2 Then filteredString &= c
            ElseIf c = "." AndAlso Not dotAlreadyExists Then
                filteredString &= c
                dotAlreadyExists = True
            End If
        Next
        ' Assigning the ByRef parameter writes back to the caller's argument. When that argument
        ' is a TextBox's Text property, VB copies the result back into the control.
        priceString = filteredString.TrimEnd("."c)
    End Sub

    Private Sub FillPaypalTab()
        Dim i As Integer

        ' CONTROLS OF PANEL 3

        Select Case m_paypal.m_buttype
            Case OBJPaypal.ButType.BuyNow
                PanelProduct.Enabled = True
                ' Combo indexes map 0 to BuyNow, 1 to AddToCart and anything else to 2.
                ' ComboButType_SelectedIndexChanged relies on the same mapping.
                ComboButType.SelectedIndex = 0
                CheckMoreThanOne.Enabled = True
            Case OBJPaypal.ButType.AddToCart
                PanelProduct.Enabled = True
                ComboButType.SelectedIndex = 1
                CheckMoreThanOne.Enabled = False
            Case Else
                PanelProduct.Enabled = False
                ComboButType.SelectedIndex = 2
                CheckMoreThanOne.Enabled = False
        End Select


        TextEmail.Text = m_paypal.m_email
        TextProductName.Text = m_paypal.m_productname
        TextProductPrice.Text = m_paypal.m_productprice

        For i = 0 To ComboCurrency.Items.Count - 1
            Dim strCurR As String = ComboCurrency.Items(i).ToString
            ' Items are matched on the currency code in parentheses, and the first match is
            ' selected. If nothing matches, the selection is left as it was.
            If strCurR.IndexOf("(" & m_paypal.m_currencystr & ")") >= 0 Then
                ComboCurrency.SelectedIndex = i
                Exit For
            End If
        Next


        If TextProductPrice.Text <> "" Then
            ' A stored price that fails the pattern is cleaned and written straight back to the
            ' object, with no undo entry.
            If Not DoubleRegexValidation.Match(TextProductPrice.Text).Success Then
                filterPriceString(TextProductPrice.Text)
                m_paypal.m_productprice = TextProductPrice.Text
            End If
        End If


        CheckMoreThanOne.Checked = m_paypal.m_morethanone


    End Sub

    Private Sub ComboButType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboButType.SelectedIndexChanged
        If Not (m_blnInitDone) Then
            Exit Sub
        End If
        ' The undo entry is pushed before the object changes, so undoing restores the previous
        ' button type.
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        Select Case ComboButType.SelectedIndex
            Case 0
                m_paypal.m_buttype = OBJPaypal.ButType.BuyNow
                PanelProduct.Enabled = True
                CheckMoreThanOne.Enabled = True
            Case 1
                m_paypal.m_buttype = OBJPaypal.ButType.AddToCart
                PanelProduct.Enabled = True
                CheckMoreThanOne.Enabled = False
            Case 2
                m_paypal.m_buttype = OBJPaypal.ButType.ViewCart
                PanelProduct.Enabled = False
                CheckMoreThanOne.Enabled = False
        End Select
        ' UpdateSize is called after every button type change.
        m_paypal.UpdateSize()
    End Sub

#End Region
#Region " TextBox Email "
    Private Sub TextEmail_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextEmail.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Enter commits through the same path as losing focus. Nothing is passed because that
            ' handler ignores its arguments.
            TextEmail_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.Escape Then
            ' Escape discards the edit, restores the stored email and puts the caret at the end.
            TextEmail.Text = m_paypal.m_email
            TextEmail.SelectionStart = TextEmail.Text.Length

        End If
    End Sub
    Private Sub TextEmail_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextEmail.LostFocus
        Try
            ' Unchanged text returns early, so moving focus without editing adds no undo entry.
            ' The empty Catch means a failure here never escapes the focus event.
            If m_paypal.m_email = TextEmail.Text Then
                Exit Sub
            End If

            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_paypal.m_email = TextEmail.Text
        Catch
        End Try
    End Sub
#End Region

#Region " TextBox Product's Name "
    Private Sub TextProductName_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextProductName.KeyUp
        If e.KeyCode = Keys.Enter Then
            TextProductName_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.Escape Then
            TextProductName.Text = m_paypal.m_productname
            TextProductName.SelectionStart = TextProductName.Text.Length

        End If
    End Sub
    Private Sub TextProductName_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextProductName.LostFocus
        Try
            ' Works like the email handler: no undo entry when the name is unchanged, and any
            ' exception is swallowed.
            If m_paypal.m_productname = TextProductName.Text Then
                Exit Sub
            End If

            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_paypal.m_productname = TextProductName.Text
        Catch
        End Try
    End Sub
#End Region

#Region " TextBox Product's Price "
    Private Sub TextProductPrice_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextProductPrice.KeyUp
        If e.KeyCode = Keys.Enter Then
            TextProductPrice_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.Escape Then
            TextProductPrice.Text = m_paypal.m_productprice
            TextProductPrice.SelectionStart = TextProductPrice.Text.Length
        End If
    End Sub
    Private Sub TextProductPrice_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextProductPrice.LostFocus
        Try
            ' The text is cleaned before it is compared. "1.999" becomes "1.99", so if "1.99" is
            ' already stored, no undo entry is pushed.
            If Not TextProductPrice.Text = "" AndAlso Not DoubleRegexValidation.Match(TextProductPrice.Text).Success Then
                filterPriceString(TextProductPrice.Text)
            End If

            If m_paypal.m_productprice = TextProductPrice.Text Then
                Exit Sub
            End If

            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_paypal.m_productprice = TextProductPrice.Text
        Catch
        End Try
    End Sub
#End Region

#Region " Currency "
    Private Sub ComboCurrency_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboCurrency.SelectedIndexChanged
        If Not (m_blnInitDone) Then
            Exit Sub
        End If
        Dim strCurR As String
        Dim intPos As Integer
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        strCurR = ComboCurrency.Items(ComboCurrency.SelectedIndex).ToString
        intPos = strCurR.IndexOf("(")
        If intPos >= 0 Then
            ' Takes the three characters after "(", so "Euro (EUR)" gives "EUR".
            strCurR = strCurR.Substring(intPos + 1, 3)
            m_paypal.m_currencystr = strCurR
        Else
            ' Items without a parenthesis fall back to "EUR".
            m_paypal.m_currencystr = "EUR"
        End If
    End Sub
#End Region

#Region " Check More than one "
    Private Sub CheckMoreThanOne_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckMoreThanOne.CheckedChanged
        If Not (m_blnInitDone) Then
            Exit Sub
        End If
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        ' The checkbox state is copied to the object after the undo entry is pushed.
        m_paypal.m_morethanone = CheckMoreThanOne.Checked
    End Sub
#End Region


End Class
