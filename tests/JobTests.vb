Imports System.Globalization
Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>Each job of the page through the running site, as the page's buttons and script drive it.</summary>
Public Class JobTests
    Private ReadOnly site As New Site
    ''' <summary>
    ''' Matches the page's dd/MM/yyyy date fields.
    ''' </summary>
    Private Shared ReadOnly Today As String = Date.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    Private Shared ReadOnly WeekAgo As String = Date.Today.AddDays(-7).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    ''' <summary>
    ''' Each code is followed by a comma, as the posted hidTempItemCodes field carries them.
    ''' </summary>
    Private Const AllItems As String = "I001,I002,I003,I004,I005,"

    ''' <summary>
    ''' Collects one field's value from every row the page currently shows.
    ''' </summary>
    Private Function Column(id As String) As String()
        Return site.Rows().Select(Function(r) r(id)).ToArray()
    End Function

    <Fact>
    Public Sub OpenShowsTodaysPendingLinesSettingsAndSendsSignedOutUsersToSignIn()
        ' Before sign-in, the page answers with a redirect to sign-in and sends no form body.
        Dim response = site.Open()
        Assert.Equal(HttpStatusCode.Redirect, response.StatusCode)
        Assert.Equal("/Login.aspx", response.Headers.Location.OriginalString)
        Assert.DoesNotContain("form1", response.Content.ReadAsStringAsync().Result)

        site.SignIn()
        Dim fields = site.FormFields()
        ' The dates default to today, and the decimals come from hospital H1.
        Assert.Equal({Today, Today, "2", "4", "N"}, {fields("txtFromDate"), fields("txtToDate"), fields("hidDecimal"), fields("hidInventoryDecimal"), fields("hidQUOTBASEDONOFFERITEM")})
        Assert.Equal({"I001", "I002", "I003", "I004", "I005"}, Column("hidItemCode"))
        ' The first row's quantity shows 2 decimals and its rate 4, the same counts as hidDecimal
        ' and hidInventoryDecimal.
        Assert.Equal({"100.00", "1.2000"}, {site.Rows()(0)("txtQty"), site.Rows()(0)("txtRate")})
    End Sub

    <Fact>
    Public Sub SearchTakesTheDateRangeAndMaxItems()
        site.SignIn()
        ' Only the from date is changed; the to date stays at today.
        site.PostBack("btnSearch", New Dictionary(Of String, String) From {{"txtFromDate", WeekAgo}})
        Assert.Equal({"IN/0000", "IN/0001", "IN/0001", "IN/0001", "IN/0001", "IN/0001"}, Column("hidIndentNo"))

        ' The MaxItems query value keeps only the first two rows.
        site.PostBack("btnSearch", Nothing, "?MaxItems=2")
        Assert.Equal({"IN/0000", "IN/0001"}, Column("hidIndentNo"))
    End Sub

    <Fact>
    Public Sub SelectListsTheItemsQuotationsByModeAndTheChosenOneIsOrdered()
        site.SignIn()
        ' Both supplier quotations of I002 are listed, in the order GetQuotationLines returns
        ' them.
        Dim amoxicillin = site.CallMethod("GetQutations", New With {.ItmCode = "I002", .ItemName = "Amoxicillin 250mg Capsule", .FDate = Today})
        Assert.Equal({"QT/0002", "QT/0003"}, Regex.Matches(amoxicillin, "class='QutationNo' type='hidden' value='([^']*)'").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
        ' In the default mode N, manufacturer quotations such as M001 are left out.
        Assert.DoesNotContain("M001", site.CallMethod("GetQutations", New With {.ItmCode = "I004", .ItemName = "", .FDate = Today}))
        Site.Execute("UPDATE store SET psn_quotmanufwise = 'S'")
        ' Mode S switches to the query without the supplier filter, so M001 appears.
        Assert.Contains("class='hidMFCode' type='hidden' value='M001'", site.CallMethod("GetQutations", New With {.ItmCode = "I004", .ItemName = "", .FDate = Today}))

        ' The script puts the ticked quotation QT/0003 into the Amoxicillin row.
        site.PostBack("BtnSave", New Dictionary(Of String, String) From {
            {Site.RowField(1, "txtQtationNo"), "QT/0003"}, {Site.RowField(1, "hidQuotSlno"), "3"},
            {Site.RowField(1, "txtSupname"), "CARE MEDICALS"}, {Site.RowField(1, "hidSuCode"), "S003"}, {Site.RowField(1, "txtRate"), "4.750"}})
        ' The ticked quotation, supplier and posted rate reach the order line.
        Assert.Equal("I002 3 S003 4.7500", Site.Scalar("SELECT l.it_code || ' ' || l.quc_slno || ' ' || o.su_code || ' ' || l.inn_rate FROM orderline l JOIN purchaseorder o USING (orc_slno)"))
    End Sub

    <Fact>
    Public Sub SupplierSuggestionsMarkTheTypedTextOrSayWhyThereAreNone()
        ' Asks for supplier suggestions with the given filter text.
        Dim ask = Function(filter As String) site.CallMethod("LoadAjax", New With {.paramData = New Dictionary(Of String, String) From {{"Type", "Supplier"}, {"sFilter", filter}, {"CtrlId", "box"}}})
        ' Before sign-in, the answer reports an expired session instead of suggestions.
        Assert.Contains("Session Expired", ask("med"))
        site.SignIn()
        Dim answer = ask("med")
        ' The match is case-insensitive, and the typed part is wrapped in a red span. The link
        ' fills the control named by CtrlId.
        Assert.Contains("InsertSupplier('Medline Traders','S001','box');""><span style='color:red'>med</span>line Traders</a>", answer)
        Assert.Contains("InsertSupplier('Care Medicals','S003','box')", answer)
        ' S002's name does not contain "med".
        Assert.DoesNotContain("S002", answer)
        Assert.Contains("No Data Found", ask("zzz"))
    End Sub

    <Fact>
    Public Sub LinkSingleQuotationLinksItemsWithExactlyOneValidQuotation()
        ' Changes this line's rate so the test can follow it into the order.
        Site.Execute("UPDATE quotationline SET qun_rate = 1250.50 WHERE quc_slno = '1' AND it_code = 'I001'")
        site.SignIn()
        site.PostBack("btnTempSingleQutation", New Dictionary(Of String, String) From {{"hidTempItemCodes", AllItems}})
        ' Only items with exactly one valid supplier quotation are linked. I001 and I004 get
        ' QT/0001; I002 has two quotations, I003 has none and I005's quotation has expired.
        Assert.Equal({"QT/0001", "", "", "QT/0001", ""}, Column("txtQtationNo"))
        Assert.Equal({"S001", "", "", "S001", ""}, Column("hidSuCode"))
        ' Linked rows take the quotation's rate; the other rows keep their own.
        Assert.Equal({"1250.5000", "4.4000", "0.8000", "3.1000", "1.9000"}, Column("txtRate"))
        site.PostBack("BtnSave")
        ' The linked rate is saved as both the indent rate and the purchase rate.
        Assert.Equal("1250.5000 1250.5000", Site.Scalar("SELECT inn_rate || ' ' || pdn_rate FROM orderline WHERE it_code = 'I001'"))

        site.PostBack("btnTempSingleQutation", New Dictionary(Of String, String) From {{"hidTempItemCodes", "I003,"}})
        ' An item without any valid quotation gives a warning.
        Assert.Contains("ShowError('Warning','No Quotations Found ');", site.Html)
    End Sub

    <Fact>
    Public Sub LinkLastQuotationTakesTheNewestFromTheRowsSupplier()
        ' Changes this line's rate so the test can follow it into the order.
        Site.Execute("UPDATE quotationline SET qun_rate = 1250.50 WHERE quc_slno = '2' AND it_code = 'I002'")
        site.SignIn()
        ' Row 1 is given supplier S002, so it gets S002's newest quotation, QT/0002, instead of
        ' the overall newest, QT/0003.
        site.PostBack("btnTemplastQuotationLinking", New Dictionary(Of String, String) From {{Site.RowField(1, "hidSuCode"), "S002"}})
        ' Rows without a supplier take the newest quotation of any supplier, even the expired
        ' QT/0004 for I005, since no expiry check is made. I003 has none.
        Assert.Equal({"QT/0001", "QT/0002", "", "QT/0001", "QT/0004"}, Column("txtQtationNo"))
        Assert.Equal({"MEDLINE TRADERS", "APEX PHARMA DISTRIBUTORS", "", "MEDLINE TRADERS", "APEX PHARMA DISTRIBUTORS"}, Column("txtSupname"))
        site.PostBack("BtnSave")
        Assert.Equal("1250.5000 1250.5000", Site.Scalar("SELECT inn_rate || ' ' || pdn_rate FROM orderline WHERE it_code = 'I002'"))
    End Sub

    <Fact>
    Public Sub RemovedRowsAndClearedQuotationsAreNotOrdered()
        site.SignIn()
        site.PostBack("btnTempSingleQutation", New Dictionary(Of String, String) From {{"hidTempItemCodes", AllItems}})
        ' Marking a row R and pressing Delete drops it from the list.
        site.PostBack("BtnDelete", New Dictionary(Of String, String) From {{Site.RowField(0, "hiRemoved"), "R"}})
        Assert.Equal({"I002", "I003", "I004", "I005"}, Column("hidItemCode"))

        ' Clear Linked Quotation empties the Omeprazole row's quotation and supplier.
        site.PostBack("BtnSave", New Dictionary(Of String, String) From {
            {Site.RowField(3, "txtQtationNo"), ""}, {Site.RowField(3, "hidQuotSlno"), ""}, {Site.RowField(3, "txtSupname"), ""}, {Site.RowField(3, "hidSuCode"), ""}})
        ' With the removed row gone and the remaining link cleared, no row is linked, so the save
        ' stops with a warning and writes nothing.
        Assert.Contains("ShowError('Warning','No linked item Found ')", site.Html)
        Assert.Equal(0L, Site.Scalar("SELECT count(*) FROM orderline"))
    End Sub

    <Fact>
    Public Sub SaveOrdersPerSupplierOnceADay()
        site.SignIn()
        site.PostBack("btnTempSingleQutation", New Dictionary(Of String, String) From {{"hidTempItemCodes", AllItems}})
        site.PostBack("BtnSave")
        ' I001 and I004 both link to S001, so a single order PO/0001 holds both, and the remaining
        ' pending rows stay listed.
        Assert.Contains("ShowError('Info','Data saved ')", site.Html)
        Assert.Equal({"I002", "I003", "I005"}, Column("hidItemCode"))
        Assert.Equal("PO/0001 S001 I001 10.000, PO/0001 S001 I004 0.000", Site.Scalar(
            "SELECT string_agg(o.or_no || ' ' || o.su_code || ' ' || l.it_code || ' ' || l.orn_free, ', ' ORDER BY l.it_code) FROM orderline l JOIN purchaseorder o USING (orc_slno)"))
        ' Both saved indent lines are now marked ordered (O).
        Assert.Equal("O O", Site.Scalar("SELECT string_agg(itc_status, ' ') FROM indentline WHERE inc_slno = 'IND1' AND it_code IN ('I001', 'I004')"))

        ' Last week's Paracetamol line, linked to the same supplier, is refused today.
        site.PostBack("btnSearch", New Dictionary(Of String, String) From {{"txtFromDate", WeekAgo}})
        site.PostBack("btnTempSingleQutation", New Dictionary(Of String, String) From {{"hidTempItemCodes", AllItems}})
        site.PostBack("BtnSave")
        ' Last week's I001 line links to S001 again, but today's count for I001, ST1 and S001 is
        ' already 1, so the save is refused and the order count stays at 1.
        Assert.Contains("ShowErrorQ('Warning','Order already prepared for item Paracetamol 500mg Tablet with supplier MEDLINE TRADERS today');", site.Html)
        Assert.Equal(1L, Site.Scalar("SELECT count(*) FROM purchaseorder"))
    End Sub

    <Fact>
    Public Sub OfferModeChoosesOffersAndSavesTheirQuotationFirst()
        ' Offer mode makes the page choose supplier offers instead of quotations.
        Site.Execute("UPDATE store SET psc_quotbasedonofferitem = 'Y'")
        site.SignIn()
        site.PostBack("BtnSave")
        ' With no offer chosen, the save is refused.
        Assert.Contains("ShowError('Warning','Please select a valid Supplier ');", site.Html)

        ' The Amoxicillin row's supplier button lists its offers; Refresh lists all; Close hides them.
        Dim offers = Function() Regex.Matches(site.Html, "attr-sucode=""(\w+)""").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray()
        ' An image button is posted as name.x and name.y coordinates; this one opens the offer
        ' list for row 1.
        site.PostBack("", New Dictionary(Of String, String) From {{Site.RowField(1, "ImageButton1") & ".x", "4"}, {Site.RowField(1, "ImageButton1") & ".y", "4"}})
        ' The list is shown and row 1 is remembered as the active row.
        Assert.Contains("$('#divItemList').css('display','');$('#hidActiveItemRow').val('1');", site.Html)
        ' Only S003 offers I002 at H1.
        Assert.Equal({"S003"}, offers())
        site.PostBack("", New Dictionary(Of String, String) From {{"BTNRefreshItemList", "Refresh"}})
        ' Refresh lists every current offer.
        Assert.Equal({"S001", "S002", "S003"}, offers().OrderBy(Function(s) s))
        site.PostBack("", New Dictionary(Of String, String) From {{"btnCloseItemList.x", "4"}, {"btnCloseItemList.y", "4"}})
        Assert.Contains("$('#divItemList').css('display','none');", site.Html)

        ' Ticking Care Medicals' offer copies its values into the form; Select puts them into the row.
        site.PostBack("", New Dictionary(Of String, String) From {{Site.RowField(1, "ImageButton1") & ".x", "4"}, {Site.RowField(1, "ImageButton1") & ".y", "4"}})
        ' Reads each attr-* attribute of the first offer checkbox into a name-to-value map.
        Dim offer = Regex.Matches(Regex.Match(site.Html, "<input[^>]*chkSupplierSelect[^>]*>").Value, "attr-(\w+)=""([^""]*)""").Cast(Of Match).ToDictionary(Function(m) m.Groups(1).Value, Function(m) m.Groups(2).Value)
        Dim choice As New Dictionary(Of String, String) From {{"BTNchooseFromItemList", "Select"}, {"hidActiveItemRow", "1"}}
        ' Each pair maps an offer attribute to the suffix of the hidden field it fills.
        For Each pair In {"sucode:Code", "suname:Name", "surate:Rate", "qty:Qty", "freeqty:FreeQty", "tax:Tax", "txmrpper:MRPTaxPer", "txpurper:PURTaxPer", "freetax:FreeTax", "strip:Strip", "pack:Pack"}
            choice("hidSelectedSupplier" & pair.Split(":"c)(1)) = offer(pair.Split(":"c)(0))
        Next
        site.PostBack("", choice)
        ' Select copies the chosen supplier and rate into row 1.
        Assert.Equal({"CARE MEDICALS", "S003", "4.1800"}, {site.Rows()(1)("txtSupname"), site.Rows()(1)("hidSuCode"), site.Rows()(1)("txtRate")})

        site.PostBack("BtnSave")
        Assert.Contains("ShowError('Info','Data saved ')", site.Html)
        ' Saving in offer mode first writes a quotation, QT/0006, from the chosen offer.
        Assert.Equal("QT/0006 S003 I002 4.1800 11.4950", Site.Scalar(
            "SELECT q.qu_no || ' ' || q.su_code || ' ' || l.it_code || ' ' || l.qun_rate || ' ' || l.qun_taxamount FROM quotation q JOIN quotationline l USING (quc_slno) WHERE q.quc_slno = '6'"))
        ' The order line is then linked to that new quotation.
        Assert.Equal("6 S003", Site.Scalar("SELECT l.quc_slno || ' ' || o.su_code FROM orderline l JOIN purchaseorder o USING (orc_slno) WHERE l.it_code = 'I002'"))

        ' Each supplier's quotation holds its own kept rows, though code S00 stands inside S001; a removed row is left out.
        Site.Execute("INSERT INTO supplier VALUES ('S00', 'PRIME PHARMA')")
        ' Builds the posted name, code and rate fields for one row.
        Dim supplier = Function(row As Integer, name As String, code As String, rate As String) New Dictionary(Of String, String) From {
            {Site.RowField(row, "txtSupname"), name}, {Site.RowField(row, "hidSuCode"), code}, {Site.RowField(row, "txtRate"), rate}}
        Dim removed = supplier(2, "MEDLINE TRADERS", "S001", "3.00")
        ' Marks row 2 as removed in the same post that sets its values.
        removed(Site.RowField(2, "hiRemoved")) = "R"
        site.PostBack("BtnDelete", removed)
        site.PostBack("BtnSave", supplier(0, "MEDLINE TRADERS", "S001", "1.18").Concat(supplier(1, "PRIME PHARMA", "S00", "0.75")).ToDictionary(Function(f) f.Key, Function(f) f.Value))
        ' Rows split by exact supplier code, so S001 and S00 each get their own quotation.
        Assert.Equal("S001 I001, S00 I003", Site.Scalar("SELECT string_agg(q.su_code || ' ' || l.it_code, ', ' ORDER BY q.quc_slno) FROM quotation q JOIN quotationline l USING (quc_slno) WHERE q.quc_slno > '6'"))
        ' Only the kept rows are ordered against the new quotations.
        Assert.Equal("I001 I003", Site.Scalar("SELECT string_agg(it_code, ' ' ORDER BY it_code) FROM orderline WHERE quc_slno > '6'"))

        ' A quotation that fails to save stops the save.
        site.PostBack("BtnSave", supplier(0, "MEDLINE TRADERS", "S001", "3.00").Concat(supplier(1, "OLD SUPPLIER", "S009", "1.50")).ToDictionary(Function(f) f.Key, Function(f) f.Value))
        ' The unknown supplier S009 makes the quotation save fail, and the page reports the error.
        Assert.Contains("ShowError('Error','Failed to save quotation ');", site.Html)
        ' The failure stops the save, so no order line is written for I004.
        Assert.Equal(0L, Site.Scalar("SELECT count(*) FROM orderline WHERE it_code = 'I004'"))
    End Sub

    <Fact>
    Public Sub DeleteCancelsOnlyThatIndentLineWithTheReason()
        site.SignIn()
        ' The quantity is posted as text.
        Dim cancel = Function() site.CallMethod("CancelIndent", New With {.incslno = "IND1", .itemcode = "I003", .Qty = "20.00", .canRemarks = "Not needed"})
        Assert.Equal("True", cancel())
        ' The reason and quantity are stored only on the cancelled line.
        Assert.Equal("IND1 I003 Not needed 20.000", Site.Scalar("SELECT string_agg(inc_slno || ' ' || it_code || ' ' || COALESCE(itc_cancelremarks, '') || ' ' || itn_cancelqty, ', ') FROM indentline WHERE itn_cancelqty IS NOT NULL"))
        ' The other cancelled line comes from the sample data.
        Assert.Equal(2L, Site.Scalar("SELECT count(*) FROM indentline WHERE itc_status = 'C'"))
        ' The line is no longer pending, so a second cancel changes nothing.
        Assert.Equal("False", cancel())
    End Sub
End Class
