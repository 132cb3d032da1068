Imports System.Text.RegularExpressions

''' <summary>The page's string resource, rendered at its places around the controls.</summary>
Public Class PageTests
    ''' <summary>
    ''' Checks that each listed fragment appears in the rendered page in the given order, then that
    ''' the remaining markup's tags nest and close properly.
    ''' </summary>
    <Fact>
    Public Sub EachSliceRendersAtItsPlaceAndThePageIsWellFormed()
        ' Constructing the site resets the database to the sample data.
        Dim site As New Site
        ' Signs in and then opens the page, so Html holds the page only if that request answered
        ' OK.
        site.SignIn()
        Dim html = site.Html
        Dim places = {"EMRPatientRecord.css", "jquery-ui.min.js", "cupertino", "listbox.css", "jquery.dataTables.min.js", "jquery-DT-pagination.css",
            "CommonStyles.css", "function NewCal(", "function searchclk() {" & vbCrLf & "            $('#Button1').trigger(""click"");",
            "function saveclk() {" & vbCrLf & "            $('#Button2').trigger(""click"");", "</script>", "</head>",
            "<form", "Quotation Linking", "id=""divMessage""", "id=""UpdatePanel1""", "From Date", "id=""txtFromDate""", "To Date", "id=""txtToDate""",
            "id=""BtnLinkSingleQuotation""", "id=""BtnSelect""", "id=""btnDel""", "id=""tblQutationLinking""", "Quotation #", "class=""ClsItem""",
            "id=""BtnSave""", "id=""divQuotationList""", "id=""divSupplierList""", "id=""hidTempItemCodes""", "id=""divItemList""", "Supplier Offers",
            "id=""btnCloseItemList""", "class=""PopupBody""", "id=""BTNchooseFromItemList""", "id=""hidQUOTBASEDONOFFERITEM""", "</form>",
            "id=""divCancelReason""", "id=""lblCanctext""", "id=""txtCancelRemarks""", "</html>"}
        Dim at = 0
        For Each place In places
            ' The search starts at the previous match rather than after it, so a fragment may
            ' begin where the previous one did; any earlier-only occurrence fails.
            Dim found = html.IndexOf(place, at, StringComparison.Ordinal)
            Assert.True(found >= 0, place & " is missing or out of place")
            at = found
        Next

        ' Every element that opens closes, in order, outside the scripts.
        Dim markup = Regex.Replace(html, "<script\b.*?</script>|<!.*?>", "", RegexOptions.Singleline)
        Dim open As New Stack(Of String)
        ' Group 1 marks a closing tag and group 3 a self-closing one.
        For Each tag As Match In Regex.Matches(markup, "<(/?)(\w+)[^>]*?(/?)>")
            Dim name = tag.Groups(2).Value.ToLower()
            ' Void and self-closing elements never close, so they are not pushed.
            If tag.Groups(3).Value = "/" OrElse {"input", "img", "link", "br", "meta"}.Contains(name) Then Continue For
            If tag.Groups(1).Value = "" Then
                open.Push(name)
            Else
                ' Popping an empty stack throws, so a stray closing tag also fails.
                Assert.Equal(open.Pop(), name)
            End If
        Next
        ' Any element still open at the end fails.
        Assert.Empty(open)
    End Sub
End Class
