Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web
Imports System.Web.Script
Imports System.Web.Script.Serialization
Imports System.Text
Imports System.Web.UI
Imports System.Web.Services
Imports System.Data.SqlClient
Imports System.Web.Script.Services
Imports System.Text.RegularExpressions

Partial Class PharmacyStore_QuotationLinking
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Page-level helper that writes log entries and queues client script through RunScript.
    ''' Several handlers create their own GenFunction instead, so this field is not the only
    ''' instance in play.
    ''' </summary>
    Dim _genFun As New GenFunction

    ''' <summary>
    ''' Calls CheckSession on every request. Only on the first GET does it then do the rest: set
    ''' both filters to today, bind the indent grid, cache the offer flag, load the decimal
    ''' settings, fill the offers list and apply the display rules. Postbacks rely on view state for
    ''' all of these values.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim objGen As New GenFunction
            objGen.CheckSession()
            If Not IsPostBack Then

                ' The dates are written with the invariant culture as dd/MM/yyyy because
                ' FillRepeater parses them back with exactly that pattern. For example, 5 March
                ' becomes "05/03/…" with the day first.
                txtFromDate.Value = Date.Now.Date.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                txtToDate.Value = Date.Now.Date.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                ' FillRepeater reads txtFromDate and txtToDate, so it has to run after the two
                ' assignments above.
                FillRepeater()
                Dim objBLL As New PharmacyStoreBLL
                Dim objCommonParam As StoreParameterDto
                objCommonParam = objBLL.LoadCommonParameters(Session("StoreCounter"), Session("HoCode"))
                ' The flag is stored trimmed and upper-cased, so a stored "y " still compares
                ' equal to "Y". FillSupplierOffers below reads this hidden field, which is why
                ' this line must come before that call.
                hidQUOTBASEDONOFFERITEM.Value = UCase(Trim(objCommonParam.PSC_QUOTBASEDONOFFERITEM))

                Dim objDt As DataTable
                ' Only the first row of the settings table is read. An empty table makes Rows(0)
                ' throw, and the Catch then skips FillSupplierOffers and the display rules for
                ' this first load.
                objDt = New PharmacyStoreBLL().GetInventorySettingsForHospital
                hidDecimal.Value = Val(objDt.Rows(0)("HON_DECIMAL"))
                hidInventoryDecimal.Value = Val(objDt.Rows(0)("HON_INVENTORYDECIMAL"))

                ' Val gives 0 for blank or non-numeric text, so a missing or zero setting falls
                ' back to 2 quantity decimals and 4 rate decimals. For example, a stored blank
                ' yields hidDecimal = 2 and hidInventoryDecimal = 4.
                If Val(hidDecimal.Value) = 0 Then hidDecimal.Value = 2
                If Val(hidInventoryDecimal.Value) = 0 Then hidInventoryDecimal.Value = 4

                FillSupplierOffers()
                SetScreenDisplayChangesIfAny()
            End If

        Catch ex As Exception
            ' Failures are only logged, with the method name and raw URL. The user sees no message
            ' from Page_Load.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " _
                                             & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    'Fill the inind info to repeater
    Private Sub FillRepeater()

        ' Loads indent lines for the session's store counter between the two filter dates and
        ' optionally caps them by order number. It then binds them to the main repeater and shows
        ' the button panel only when rows exist. Any failure is logged and shown as a generic
        ' ShowError.
        Try
            Dim objBll As New PharmacyStoreBLL
            Dim objDt As New DataTable
            Dim FromDate As DateTime
            Dim Todate As DateTime
            Dim StCode As String = Session("StoreCounter")
            ' ConvertToDate returns False when the text is not dd/MM/yyyy. The throw sends control
            ' to the Catch, so the repeater keeps whatever it was bound to before.
            If _genFun.ConvertToDate(txtFromDate.Value.Trim(), FromDate, "dd/MM/yyyy") = False Then
                Throw New Exception("Error on From  date format")
            End If
            If _genFun.ConvertToDate(txtToDate.Value.Trim(), Todate, "dd/MM/yyyy") = False Then
                Throw New Exception("Error on From  date format")
            End If
            ' Both dates are already parsed here, and the store counter comes from session; a
            ' missing session value is passed on as is.
            objDt = objBll.GetQutationLinkingData(FromDate, Todate, StCode)

            Dim Maxitem As Integer = 0
            ' MaxItems may arrive in the query string or the form. Val turns non-numeric text into
            ' 0, which disables the cap. For example, MaxItems=10 keeps only rows with orderno 1
            ' to 10, sorted by orderno ascending.
            If Len(Request("MaxItems")) > 0 Then Maxitem = Val(Request("MaxItems"))
            If Maxitem > 0 Then
                ' The filtered result is checked for rows first because CopyToDataTable throws on
                ' an empty row set. When no row qualifies, the full uncapped table is kept.
                If objDt.Select("orderno<=" & Maxitem & "", "orderno").Length > 0 Then
                    objDt = objDt.Select("orderno<=" & Maxitem & "", "orderno").CopyToDataTable
                End If
            End If
            rptQutationLinking.DataSource = objDt
            rptQutationLinking.DataBind()

            ' DivButton holds the action buttons, so they only appear when there is at least one
            ' indent line to link.
            If objDt.Rows.Count > 0 Then
                DivButton.Visible = True
            Else
                DivButton.Visible = False
            End If
            ' The display rules are applied through RunScript, so they are queued again each time
            ' the grid is re-rendered.
            SetScreenDisplayChangesIfAny()
        Catch ex As Exception
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " _
                                         & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            ' The user sees only "Error on loading"; the detail goes to the log file.
            objGen.RunScript(Me, "ShowError('Error','Error on loading')", True)
        End Try


    End Sub

    'Load the inside grid
    <WebMethod()> _
    Public Shared Function GetQutations(ItmCode As String, ItemName As String, FDate As String) As String
        ' Shared page method called from client script. It builds an HTML table of the quotations
        ' for one item that apply on FDate. Being Shared, it cannot touch page controls, so it
        ' reads the store counter and HoCode from the current session. It returns an empty string
        ' both when there are no rows and when anything fails.
        Try
            Dim ObjBll As New PharmacyStoreBLL
            Dim objgenfun As New GenFunction
            Dim objdt As New DataTable
            Dim dtFDate As DateTime
            ' FDate must be dd/MM/yyyy. Otherwise the Catch returns "", which the caller cannot
            ' tell apart from "no quotations".
            If objgenfun.ConvertToDate(FDate.Trim(), dtFDate, "dd/MM/yyyy") = False Then
                Throw New Exception("Error on From  date format")
            End If
            Dim sbitem As New StringBuilder

            Dim objCommonParam As StoreParameterDto
            objCommonParam = ObjBll.LoadCommonParameters(HttpContext.Current.Session("StoreCounter"), HttpContext.Current.Session("HoCode"))

            ' PSN_QUOTMANUFWISE picks the query: "N" uses item-only quotations and "S" uses the
            ' supplier-and-manufacturer query. Any other value, "Y" included, leaves objdt as the
            ' empty table created above, so the method returns "".
            If objCommonParam.PSN_QUOTMANUFWISE = "N" Then
                objdt = ObjBll.GetQutationsAgainstItem(ItmCode, dtFDate)
            ElseIf objCommonParam.PSN_QUOTMANUFWISE = "S" Then
                objdt = ObjBll.GetQutationsAgainstItemSuppAndManuf(ItmCode, dtFDate)
            ElseIf objCommonParam.PSN_QUOTMANUFWISE = "Y" Then
            End If


            ' With zero rows nothing is appended at all, not even the table header, and an empty
            ' string is returned.
            If objdt.Rows.Count > 0 Then
                sbitem.Append("<div>")
                sbitem.Append("<table style='width:100%;' id='tblQuotations' class='RulledTable'>")
                sbitem.Append("<tr>")
                'Sl No
                sbitem.Append("<th width='2%'>  ")
                sbitem.Append("    Sl#          ")
                sbitem.Append("</th>            ")
                'Quotation No
                sbitem.Append("<th width='5%'>  ")
                sbitem.Append("    Quotation #  ")
                sbitem.Append("</th>            ")

                'Supplier / Manufacturer
                sbitem.Append("<th width='15%'> ")
                sbitem.Append("    Supplier/<lable style='color:blue;'>Manufacturer</lable>     ")
                sbitem.Append("</th>")

                'Rate
                sbitem.Append("<th width='10%' style='text-align: right'>")
                sbitem.Append("Rate")
                sbitem.Append("</th>")

                'Qty Type
                sbitem.Append("<th width='10%' style='text-align: left'>")
                sbitem.Append("Qty Type")
                sbitem.Append("</th>")

                'Quotation Qty
                sbitem.Append("<th width='10%' style='text-align: right'>")
                sbitem.Append("Quotation Qty")
                sbitem.Append("</th>")

                'Free Type
                sbitem.Append("<th width='10%' style='text-align: left'>")
                sbitem.Append("Free Type")
                sbitem.Append("</th>")

                'Free
                sbitem.Append("<th width='10%' style='text-align: right'>")
                sbitem.Append("Free")
                sbitem.Append("</th>")

                'Discount percent
                sbitem.Append("<th width='10%' style='text-align: right'>")
                sbitem.Append("Disc(%)")
                sbitem.Append("</th>")

                'Discount amount
                sbitem.Append("<th width='10%' style='text-align: right'>")
                sbitem.Append("Disc Amt")
                sbitem.Append("</th>")

                'Select
                sbitem.Append("<th style='width: 5%; text-align: center;'>           ")
                sbitem.Append("</th>")
                sbitem.Append("</tr>")
                ' Serial numbers start at 1 and follow the row order the BLL returns.
                Dim sl As Integer = 1
                For Each dr As DataRow In objdt.Rows
                    sbitem.Append("<tr>")
                    'Slno
                    sbitem.Append("  <td style='width: 2%;'>")
                    sbitem.Append("" & sl & " ")
                    sbitem.Append("     </td>")
                    'Quotation No
                    sbitem.Append("     <td style='width: 5%;'>")
                    sbitem.Append("" & dr("QU_NO") & "")
                    ' The hidden inputs carry the raw values that client script reads back by
                    ' class name once a row is chosen; the visible text is only for display.
                    sbitem.Append("         <input class='QutationNo' type='hidden' value='" & dr("QU_NO") & "' />")
                    ' The quotation serial (quc_slno) travels in its own hidden input next to the
                    ' displayed quotation number.
                    sbitem.Append("         <input class='hidQutationSlNo' type='hidden' value='" & dr("quc_slno") & "' />")

                    sbitem.Append("     </td>")
                    'Supplier/Manufacturer Name
                    sbitem.Append("     <td style='width: 15%;'>")
                    ' A row with a supplier name renders as a supplier and carries
                    ' hidSuCode/hidSupName. Otherwise it is treated as a manufacturer row: shown
                    ' in blue to match the header, with hidMFCode/hidMANUName instead. Client code
                    ' must therefore look for either pair of classes.
                    If IsDBNull(dr("SUC_NAME")) = False Then
                        sbitem.Append("" & dr("SUC_NAME") & "")
                        ' A DBNull code becomes an empty value attribute, so the hidden input
                        ' always exists for this kind of row.
                        sbitem.Append("         <input class='hidSuCode' type='hidden' value='" & IIf(IsDBNull(dr("SU_CODE")) = True, "", dr("SU_CODE")) & "' />")
                        sbitem.Append("         <input class='hidSupName' type='hidden' value='" & IIf(IsDBNull(dr("SUC_NAME")) = True, "", dr("SUC_NAME")) & "' />")
                        sbitem.Append("     </td>")
                    Else
                        sbitem.Append("<lable style='color:blue;'>" & dr("Manu_NAME") & "</lable>")
                        sbitem.Append("         <input class='hidMFCode' type='hidden' value='" & IIf(IsDBNull(dr("MF_CODE")) = True, "", dr("MF_CODE")) & "' />")
                        sbitem.Append("         <input class='hidMANUName' type='hidden' value='" & IIf(IsDBNull(dr("Manu_NAME")) = True, "", dr("Manu_NAME")) & "' />")
                        sbitem.Append("     </td>")
                    End If

                    'rate
                    sbitem.Append("     <td style='width: 10%; text-align: right;'>")
                    ' The visible rate always uses 3 decimals with digit grouping, regardless of
                    ' hidInventoryDecimal. For example, 1234.5 shows as "1,234.500" in an English
                    ' culture. A DBNull rate displays as 0.
                    sbitem.Append("        " & FormatNumber(IIf(IsDBNull(dr("QUN_RATE")) = True, 0, dr("QUN_RATE")), 3, TriState.UseDefault, TriState.UseDefault, TriState.True) & "")
                    ' The hidden rate keeps the unformatted value, so no grouping separators reach
                    ' client-side parsing.
                    sbitem.Append("         <input class='hidRate' type='hidden' value='" & dr("QUN_RATE") & "' />")
                    sbitem.Append("     </td>")
                    'pur type
                    sbitem.Append("     <td style='width: 10%; text-align: left;'>")
                    sbitem.Append("        " & dr("QUC_PURTYPE") & "")
                    sbitem.Append("         <input class='hidQtyType' type='hidden' value='" & dr("QUC_PURTYPE") & "' />")
                    sbitem.Append("     </td>")
                    'quotation qty
                    sbitem.Append("     <td style='width: 10%; text-align: right;'>")
                    ' Quantity and free quantity show 2 decimals without grouping, so 1500
                    ' displays as "1500.00".
                    sbitem.Append("        " & FormatNumber(IIf(IsDBNull(dr("QUN_QTY")) = True, 0, dr("QUN_QTY")), 2, TriState.UseDefault, TriState.UseDefault, TriState.False) & "")
                    sbitem.Append("         <input class='hidQty' type='hidden' value='" & dr("QUN_QTY") & "' />")
                    sbitem.Append("     </td>")
                    'free type
                    sbitem.Append("     <td style='width: 10%; text-align: left;'>")
                    sbitem.Append("        " & dr("QUC_FRETYPE") & "")
                    sbitem.Append("         <input class='hidFreeType' type='hidden' value='" & dr("QUC_FRETYPE") & "' />")
                    sbitem.Append("     </td>")
                    'free qty
                    sbitem.Append("     <td style='width: 10%; text-align: right;'>")
                    sbitem.Append("     " & FormatNumber(IIf(IsDBNull(dr("QUN_FREEQTY")) = True, 0, dr("QUN_FREEQTY")), 2, TriState.UseDefault, TriState.UseDefault, TriState.False) & "")
                    sbitem.Append("     <input class='hidFreeQty' type='hidden' value='" & dr("QUN_FREEQTY") & "' />")
                    sbitem.Append("     </td>")
                    'discount
                    sbitem.Append(" <td style='width: 10%; text-align: right;'>")
                    ' The two discount columns are display-only; unlike the other columns they
                    ' have no hidden input for client script to read.
                    sbitem.Append(FormatNumber(IIf(IsDBNull(dr("QUN_DISPER")) = True, 0, dr("QUN_DISPER")), 2, TriState.UseDefault, TriState.UseDefault, TriState.False))
                    sbitem.Append(" </td>")
                    sbitem.Append(" <td style='width: 10%; text-align: right;' >")
                    sbitem.Append(FormatNumber(IIf(IsDBNull(dr("QUN_DISAMT")) = True, 0, dr("QUN_DISAMT")), 2, TriState.UseDefault, TriState.UseDefault, TriState.False))
                    sbitem.Append(" </td>")
                    'Select
                    sbitem.Append("     <td style='width: 5%; text-align: center;'>")
                    ' The checkbox with class chkSelectQutation is how a user picks a quotation.
                    ' The hidden inputs in the same table row supply its values.
                    sbitem.Append("         <input type='checkbox' SelectQuotation' class='chkSelectQutation'  />")
                    sbitem.Append("     </td>")
                    sbitem.Append("</tr>")
                    sl = sl + 1
                Next
                sbitem.Append("</table>")
                sbitem.Append("</div>")
            End If
            Return sbitem.ToString
        Catch ex As Exception
            Dim objGF As New GenFunction
            objGF.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " _
                                          & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            ' Logged failures return "", the same as the no-data case.
            Return ""
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Rebinds using whatever dates are currently posted in the two filter boxes.
    ''' </summary>
    Protected Sub btnSearch_ServerClick(sender As Object, e As EventArgs) Handles btnSearch.ServerClick
        FillRepeater()
    End Sub

    'Trim the data
    Public Function TrimData(ByVal Val As String, ByVal Trimlength As Integer) As String
        ' Returns the first Trimlength characters followed by ".." when the trimmed text is longer
        ' than Trimlength; otherwise it returns the text unchanged. For example, ("Amoxicillin",
        ' 4) gives "Amox..". The length is judged on the trimmed text but the cut is taken from
        ' the untrimmed text, so leading spaces count among the kept characters.
        If IsDBNull(Val) Then
            Return ""
        End If
        If Val.ToString.Trim.Length > Trimlength Then
            Return Val.ToString.Substring(0, Trimlength) + ".."
        Else
            Return Val
        End If
    End Function

    'Rate decimal concept
    Protected Function formatRate(ByVal Val As Object) As String
        ' Loads the store parameters on every call, so each bound value costs one lookup. The
        ' decimals come from HON_INVENTORYDECIMAL on the parameter DTO, not from
        ' hidInventoryDecimal. With 4 decimals, DBNull gives "0.0000" and 12.5 gives "12.5000",
        ' with no grouping.
        Dim objBLL As New PharmacyStoreBLL
        Dim objCommonParam As StoreParameterDto
        objCommonParam = objBLL.LoadCommonParameters(HttpContext.Current.Session("StoreCounter"), HttpContext.Current.Session("HoCode"))

        If IsDBNull(Val) Then
            Return FormatNumber(0, Convert.ToInt32(objCommonParam.HON_INVENTORYDECIMAL), TriState.UseDefault, TriState.UseDefault, TriState.False)
        Else
            Return FormatNumber(CDbl(Val), Convert.ToInt32(objCommonParam.HON_INVENTORYDECIMAL), TriState.UseDefault, TriState.UseDefault, TriState.False)
        End If
    End Function

    'Qty decimal concept
    Protected Function FormatQty(ByVal Val As Object) As String
        ' Reads the hospital settings on every call. When HON_DECIMAL is non-blank it sets the
        ' decimals; otherwise 2 is used. For example, HON_DECIMAL 3 with a value of 7 gives
        ' "7.000"; a blank setting with DBNull gives "0.00".
        Dim obj As New PharmacyStoreBLL
        Dim dt As DataTable
        dt = obj.GetInventorySettingsForHospital
        If dt.Rows(0)("HON_DECIMAL").ToString.Trim.Length > 0 Then
            If IsDBNull(Val) Then
                Return FormatNumber(0, CInt(dt.Rows(0)("HON_DECIMAL")), TriState.UseDefault, TriState.UseDefault, TriState.False)
            Else
                Return FormatNumber(CDbl(Val), CInt(dt.Rows(0)("HON_DECIMAL")), TriState.UseDefault, TriState.UseDefault, TriState.False)
            End If
        Else
            Return FormatNumber(CDbl(IIf(IsDBNull(Val), 0, Val)), 2, TriState.UseDefault, TriState.UseDefault, TriState.False)
        End If
    End Function

    ''' <summary>
    ''' Only "AddSupplier" does any work; "GetQuotations", "DeleteRow" and "ClearQuotation" are
    ''' accepted and ignored. AddSupplier filters the offers list by the command argument, passed as
    ''' the item code. It then remembers the clicked row index, which BTNchooseFromItemList_Click
    ''' later uses to decide which row receives the chosen offer.
    ''' </summary>
    Protected Sub rptQutationLinking_ItemCommand(source As Object, e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptQutationLinking.ItemCommand
        Try
            Select Case e.CommandName
                Case "GetQuotations"
                Case "DeleteRow"
                Case "ClearQuotation"
                Case "AddSupplier"
                    FillSupplierOffers(e.CommandArgument.ToString)
                    ' The index is stored server-side here and repeated client-side by the script
                    ' below, so both sides agree on the active row.
                    hidActiveItemRow.Value = e.Item.ItemIndex
                    SetScreenDisplayChangesIfAny()
                    ' Besides setting the hidden index, the script reopens the offers panel, which
                    ' is hidden by default.
                    _genFun.RunScript(Me, "$('#divItemList').css('display','');$('#hidActiveItemRow').val('" + e.Item.ItemIndex.ToString + "');", True)
            End Select
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " _
                                          & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub

    'Delete repeater row
    Protected Sub BtnDelete_ServerClick(sender As Object, e As EventArgs) Handles BtnDelete.ServerClick
        ' Rows whose hiRemoved was set to "R" on the client are only hidden, not removed from
        ' Items. Every other handler therefore skips them by checking the "R" flag, not by
        ' checking Visible.
        Try
            For Each ri As System.Web.UI.WebControls.RepeaterItem In rptQutationLinking.Items
                If CType(ri.FindControl("hiRemoved"), HtmlControls.HtmlInputHidden).Value.Trim = "R" Then
                    ri.Visible = False
                End If
            Next
            SetScreenDisplayChangesIfAny()
        Catch ex As Exception
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " _
                                        & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            objGen.RunScript(Me, "ShowError('Error','Failed to delete row');", True)
        End Try
    End Sub

    'Get the Single Qutations
    Protected Sub btnTempSingleQutation_ServerClick(sender As Object, e As EventArgs) Handles btnTempSingleQutation.ServerClick
        ' hidTempItemCodes holds comma-separated item codes; the trailing comma is stripped before
        ' the call. In the returned set, table 1 maps item codes to quotation lines (it_code,
        ' qun_rate, quc_slno), and table 0 holds quotation headers keyed by quc_slno (qu_no,
        ' SUC_NAME, su_code).
        Dim ds As New DataSet
        Dim objBLL As New PharmacyStoreBLL
        Try
            Dim LoadQuotationCount As Integer = 0
            ds = objBLL.GetSingleQuotations(hidTempItemCodes.Value.Trim.TrimEnd(","c))
            For Each ri As System.Web.UI.WebControls.RepeaterItem In rptQutationLinking.Items

                If CType(ri.FindControl("hiRemoved"), HtmlControls.HtmlInputHidden).Value <> "R" Then
                    ' A row is filled only when exactly one table 1 line matches its item code. An
                    ' item with zero or two quotations is left unchanged and not counted.
                    If ds.Tables(1).Select("it_code='" & CType(ri.FindControl("hidItemCode"), HtmlControls.HtmlInputHidden).Value.Trim & "'").Count = 1 Then

                        ' The rate is formatted with hidInventoryDecimal digits, which Page_Load
                        ' sets (default 4). For example, a rate of 12.5 becomes "12.5000".
                        CType(ri.FindControl("txtRate"), HtmlControls.HtmlInputText).Value = FormatNumber(Val(ds.Tables(1).Select("it_code='" & CType(ri.FindControl("hidItemCode"), HtmlControls.HtmlInputHidden).Value.Trim & "'")(0)("qun_rate")), hidInventoryDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                        CType(ri.FindControl("hidQuotSlno"), HtmlControls.HtmlInputHidden).Value = ds.Tables(1).Select("it_code='" & CType(ri.FindControl("hidItemCode"), HtmlControls.HtmlInputHidden).Value.Trim & "'")(0)("quc_slno")
                        ' The header is found through the line's quc_slno. If table 0 has no
                        ' matching header, the (0) index throws and the Catch reports failure,
                        ' after earlier rows in the loop have already been changed.
                        CType(ri.FindControl("txtQtationNo"), HtmlControls.HtmlInputText).Value = ds.Tables(0).Select("quc_slno='" & ds.Tables(1).Select("it_code='" & CType(ri.FindControl("hidItemCode"), HtmlControls.HtmlInputHidden).Value.Trim & "'")(0)("quc_slno") & "'")(0)("qu_no")

                        'Supplier Name
                        If IsDBNull(ds.Tables(0).Select("quc_slno='" & ds.Tables(1).Select("it_code='" & CType(ri.FindControl("hidItemCode"), HtmlControls.HtmlInputHidden).Value.Trim & "'")(0)("quc_slno") & "'")(0)("SUC_NAME")) = True Then
                            CType(ri.FindControl("txtSupname"), HtmlControls.HtmlInputText).Value = ""
                        Else
                            CType(ri.FindControl("txtSupname"), HtmlControls.HtmlInputText).Value = ds.Tables(0).Select("quc_slno='" & ds.Tables(1).Select("it_code='" & CType(ri.FindControl("hidItemCode"), HtmlControls.HtmlInputHidden).Value.Trim & "'")(0)("quc_slno") & "'")(0)("SUC_NAME")
                        End If
                        If IsDBNull(ds.Tables(0).Select("quc_slno='" & ds.Tables(1).Select("it_code='" & CType(ri.FindControl("hidItemCode"), HtmlControls.HtmlInputHidden).Value.Trim & "'")(0)("quc_slno") & "'")(0)("su_code")) = True Then
                            CType(ri.FindControl("hidSuCode"), HtmlControls.HtmlInputHidden).Value = ""
                        Else
                            CType(ri.FindControl("hidSuCode"), HtmlControls.HtmlInputHidden).Value = ds.Tables(0).Select("quc_slno='" & ds.Tables(1).Select("it_code='" & CType(ri.FindControl("hidItemCode"), HtmlControls.HtmlInputHidden).Value.Trim & "'")(0)("quc_slno") & "'")(0)("su_code")
                        End If

                        LoadQuotationCount = LoadQuotationCount + 1

                    End If
                End If

            Next
            ' The warning appears only when no row at all received a quotation; the buttons below
            ' are re-enabled either way.
            If LoadQuotationCount = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','No Quotations Found ');", True)
            End If
            _genFun.RunScript(Me, "$('#BtnLinkSingleQuotation').removeAttr('disabled');", True)
            _genFun.RunScript(Me, "$('#BntLinkLastQuotation').removeAttr('disabled');", True)
            _genFun.RunScript(Me, "$('#BtnSave').removeAttr('disabled');", True)
            SetScreenDisplayChangesIfAny()
        Catch ex As Exception
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " _
                                        & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            objGen.RunScript(Me, "ShowError('Error','Failed to link single quotation ');", True)
        End Try
    End Sub

    'Get last single Quotaton
    Protected Sub btnTemplastQuotationLinking_ServerClick(sender As Object, e As EventArgs) Handles btnTemplastQuotationLinking.ServerClick
        ' Makes one BLL call per visible row, passing its item code and current hidSuCode. The
        ' result is used only when it has more than one table and both "QuoMaster" and "QuoDetail"
        ' have rows; only the first row of each is read.
        Dim ds As New DataSet
        Dim objBLL As New PharmacyStoreBLL
        Try
            Dim LoadQuotationCount As Integer = 0
            For Each ri As System.Web.UI.WebControls.RepeaterItem In rptQutationLinking.Items
                If CType(ri.FindControl("hiRemoved"), HtmlControls.HtmlInputHidden).Value <> "R" Then
                    ds = objBLL.GetLastQuotations(CType(ri.FindControl("hidItemCode"), HtmlControls.HtmlInputHidden).Value.Trim, CType(ri.FindControl("hidSuCode"), HtmlControls.HtmlInputHidden).Value.Trim)
                    If ds.Tables.Count > 1 Then

                        ' VB's And evaluates both sides. If either named table is absent, the name
                        ' lookup returns Nothing, reading Rows throws, and the Catch reports
                        ' failure for the whole run.
                        If ds.Tables("QuoMaster").Rows.Count > 0 And ds.Tables("QuoDetail").Rows.Count > 0 Then
                            CType(ri.FindControl("txtRate"), HtmlControls.HtmlInputText).Value = FormatNumber(Val(ds.Tables("QuoDetail").Rows(0)("qun_rate")), hidInventoryDecimal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                            ' The serial comes from the master row while the number comes from the
                            ' detail row, so both tables must describe the same quotation.
                            CType(ri.FindControl("hidQuotSlno"), HtmlControls.HtmlInputHidden).Value = ds.Tables("QuoMaster").Rows(0)("quc_slno")
                            CType(ri.FindControl("txtQtationNo"), HtmlControls.HtmlInputText).Value = ds.Tables("QuoDetail").Rows(0)("qu_no")
                            CType(ri.FindControl("txtSupname"), HtmlControls.HtmlInputText).Value = ds.Tables("QuoMaster").Rows(0)("SUC_NAME")
                            CType(ri.FindControl("hidSuCode"), HtmlControls.HtmlInputHidden).Value = ds.Tables("QuoMaster").Rows(0)("SU_CODE")
                            LoadQuotationCount = LoadQuotationCount + 1
                        End If

                    End If
                End If

            Next
            If LoadQuotationCount = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','No Quotations Found ');", True)
            End If
            _genFun.RunScript(Me, "$('#BtnLinkSingleQuotation').removeAttr('disabled');", True)
            _genFun.RunScript(Me, "$('#BntLinkLastQuotation').removeAttr('disabled');", True)
            _genFun.RunScript(Me, "$('#BtnSave').removeAttr('disabled');", True)
            SetScreenDisplayChangesIfAny()
        Catch ex As Exception
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " _
                                        & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            objGen.RunScript(Me, "ShowError('Error','Failed to link single quotation ');", True)
        End Try
    End Sub

    'Save Call is commit
    Protected Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        'Save the datatable
        Dim objDtLastPurchaseDetails As New DataTable
        ' When offer-based mode is "Y", quotations are first created per supplier, and their
        ' serials are written into the rows. Then every visible row that has a quotation serial
        ' becomes a StoreQuotationLinking DTO, and the whole list is saved in one call. One row
        ' already ordered today for the same supplier stops the save before anything is linked.
        Dim objBLL As New PharmacyStoreBLL
        Dim lstObj As New List(Of StoreQuotationLinking)
        Dim objLinkingDto As StoreQuotationLinking
        If hidQUOTBASEDONOFFERITEM.Value = "Y" Then
            Dim retval As Object = PrepareQuotationAndSave()
            ' PrepareQuotationAndSave returns the String "N" when no row had both a supplier name
            ' and code, Boolean True on success, and Boolean False on an exception. The TypeOf
            ' test tells these apart: "N" gives a warning, False gives an error, and True falls
            ' through to linking.
            If Not TypeOf (retval) Is Boolean Then
                If retval = "N" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Please select a valid Supplier ');", True)
                    SetScreenDisplayChangesIfAny()
                    Exit Sub
                End If
            ElseIf retval = False Then
                _genFun.RunScript(Me, "ShowError('Error','Failed to save quotation ');", True)
                SetScreenDisplayChangesIfAny()
                Exit Sub
            End If
        End If

        ' The last-purchase table is loaded once for all rows. This call and the quotation step
        ' above sit outside the Try, so their exceptions bypass this handler's Catch.
        objDtLastPurchaseDetails = objBLL.GetLastPurchaseDetails()
        Try
            Dim ItemCodes As String = ""
            Dim LoadQuotationCount As Integer = 0
            For Each ri As System.Web.UI.WebControls.RepeaterItem In rptQutationLinking.Items

                ' Only rows with a quotation serial that are not flagged "R" are linked; rows with
                ' no linked quotation are skipped silently.
                If CType(ri.FindControl("hidQuotSlno"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0 And CType(ri.FindControl("hiRemoved"), HtmlControls.HtmlInputHidden).Value <> "R" Then
                    objLinkingDto = New StoreQuotationLinking
                    With objLinkingDto
                        ' The check runs per row before its DTO is built. The first conflicting
                        ' row exits the handler, so rows already added to lstObj are not saved
                        ' either.
                        If Val(objBLL.GetTodaysQuotationPrepataionAgainstSupplier(CType(ri.FindControl("hidItemCode"), HtmlControls.HtmlInputHidden).Value.Trim, Session("StoreCounter"), CType(ri.FindControl("hidSuCode"), HtmlControls.HtmlInputHidden).Value.Trim)) > 0 Then
                            _genFun.RunScript(Me, "ShowErrorQ('Warning','Order already prepared for item " & CType(ri.FindControl("hidItemName"), HtmlControls.HtmlInputHidden).Value.Trim & " with supplier " & CType(ri.FindControl("txtSupname"), HtmlControls.HtmlInputText).Value.Trim & " today');", True)
                            CType(ri.FindControl("txtSupname"), HtmlControls.HtmlInputText).Focus()
                            _genFun.RunScript(Me, "$('#BtnLinkSingleQuotation').removeAttr('disabled');", True)
                            _genFun.RunScript(Me, "$('#BntLinkLastQuotation').removeAttr('disabled');", True)
                            _genFun.RunScript(Me, "$('#BtnSave').removeAttr('disabled');", True)
                            SetScreenDisplayChangesIfAny()
                            Exit Sub
                        End If

                        .INC_SLNO = CType(ri.FindControl("hidInSlno"), HtmlControls.HtmlInputHidden).Value.Trim
                        ' OR_DATE becomes today at midnight, obtained by formatting and reparsing;
                        ' the returned success flag is not checked.
                        _genFun.ConvertToDate(Date.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture), .OR_DATE, "dd/MM/yyyy")
                        .IN_NO = CType(ri.FindControl("hidIndentNo"), HtmlControls.HtmlInputHidden).Value.Trim
                        ' INN_RATE and PDN_RATE both take the rate text. Val reads only the
                        ' leading numeric part; rates written by this page carry no grouping, so
                        ' "12.5000" becomes 12.5.
                        .INN_RATE = Val(CType(ri.FindControl("txtRate"), HtmlControls.HtmlInputText).Value.Trim)
                        .IT_CODE = CType(ri.FindControl("hidItemCode"), HtmlControls.HtmlInputHidden).Value.Trim
                        .ORC_MHCODE = Session("HoCode")
                        .PDN_RATE = Val(CType(ri.FindControl("txtRate"), HtmlControls.HtmlInputText).Value.Trim)
                        .QU_NO = CType(ri.FindControl("txtQtationNo"), HtmlControls.HtmlInputText).Value.Trim
                        .QUC_SLNO = CType(ri.FindControl("hidQuotSlno"), HtmlControls.HtmlInputHidden).Value.Trim
                        .SU_CODE = CType(ri.FindControl("hidSuCode"), HtmlControls.HtmlInputHidden).Value.Trim
                        .StCode = Session("StoreCounter")
                        ' OrderQty, InnQty and ORN_MANUAL all come from txtQty. CInt rounds half
                        ' to even, so for ORN_MANUAL "7.6" gives 8 and "2.5" gives 2.
                        .OrderQty = Val(CType(ri.FindControl("txtQty"), HtmlControls.HtmlInputText).Value.Trim)

                        .InnQty = Val(CType(ri.FindControl("txtQty"), HtmlControls.HtmlInputText).Value.Trim)

                        ' A bad indent date throws into the Catch before SaveQuotationLinking
                        ' runs, so nothing from this click is linked.
                        Dim ret As Boolean = _genFun.ConvertToDate(CType(ri.FindControl("hidIndentDate"), HtmlControls.HtmlInputHidden).Value.Trim, .IndDate, "dd/MM/yyyy")
                        If ret = False Then Throw New Exception("Invalid indent date")
                        .ITN_SLNO = CInt(Val(CType(ri.FindControl("hidItnSlno"), HtmlControls.HtmlInputHidden).Value.Trim))
                        .ORN_MANUAL = CInt(Val(CType(ri.FindControl("txtQty"), HtmlControls.HtmlInputText).Value.Trim))
                        .ITN_QOH = Val(CType(ri.FindControl("hdnqoh"), HtmlControls.HtmlInputHidden).Value.Trim)
                        .ITN_REMAXLVL = Val(CType(ri.FindControl("hdnmaxval"), HtmlControls.HtmlInputHidden).Value.Trim)
                        .ITN_REMEDLVL = Val(CType(ri.FindControl("hdnmedval"), HtmlControls.HtmlInputHidden).Value.Trim)
                        .ITN_REMINLVL = Val(CType(ri.FindControl("hdnminvl"), HtmlControls.HtmlInputHidden).Value.Trim)
                        .ITN_REORDERQTY = Val(CType(ri.FindControl("hdnreorderqty"), HtmlControls.HtmlInputHidden).Value.Trim)
                        .PHA_STOCK = Val(CType(ri.FindControl("hdnphastock"), HtmlControls.HtmlInputHidden).Value.Trim)

                        Dim objDtLastPurchase As New DataTable
                        ' ORNfree takes PDN_FREE from the first last-purchase row for the item.
                        ' Items with no purchase history leave ORNfree at the DTO's own initial
                        ' value.
                        If objDtLastPurchaseDetails.Select("IT_CODE='" & Trim(.IT_CODE) & "'").Count > 0 Then
                            objDtLastPurchase = objDtLastPurchaseDetails.Select("IT_CODE='" & Trim(.IT_CODE) & "'").CopyToDataTable()
                        End If
                        If objDtLastPurchase.Rows.Count > 0 Then
                            .ORNfree = objDtLastPurchase.Rows(0)("PDN_FREE")
                        End If
                    End With
                    LoadQuotationCount = LoadQuotationCount + 1
                    lstObj.Add(objLinkingDto)
                End If
            Next
            ' With no linkable rows nothing is saved; the user gets a warning and the buttons are
            ' re-enabled.
            If LoadQuotationCount = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','No linked item Found ')", True)
                _genFun.RunScript(Me, "$('#BtnLinkSingleQuotation').removeAttr('disabled');", True)
                _genFun.RunScript(Me, "$('#BntLinkLastQuotation').removeAttr('disabled');", True)
                _genFun.RunScript(Me, "$('#BtnSave').removeAttr('disabled');", True)
                SetScreenDisplayChangesIfAny()
                Exit Sub
            End If
            ' The whole list goes to SaveQuotationLinking in one call, and its Boolean result
            ' alone decides success.
            Dim retval As Boolean = objBLL.SaveQuotationLinking(lstObj)

            If retval = True Then
                _genFun.RunScript(Me, "ShowError('Info','Data saved ')", True)
                _genFun.RunScript(Me, "$('#BtnLinkSingleQuotation').removeAttr('disabled');", True)
                _genFun.RunScript(Me, "$('#BntLinkLastQuotation').removeAttr('disabled');", True)
                _genFun.RunScript(Me, "$('#BtnSave').removeAttr('disabled');", True)
                SetScreenDisplayChangesIfAny()
                ' After a successful save the grid is rebound from the data source using the
                ' posted date filters, replacing the row values the user entered.
                FillRepeater()
            Else
                _genFun.RunScript(Me, "ShowError('Error','Failed to save ')", True)
                _genFun.RunScript(Me, "$('#BtnLinkSingleQuotation').removeAttr('disabled');", True)
                _genFun.RunScript(Me, "$('#BntLinkLastQuotation').removeAttr('disabled');", True)
                _genFun.RunScript(Me, "$('#BtnSave').removeAttr('disabled');", True)
                SetScreenDisplayChangesIfAny()
            End If
            ' The buttons are re-enabled and the display rules re-queued after either outcome.
            _genFun.RunScript(Me, "$('#BtnLinkSingleQuotation').removeAttr('disabled');", True)
            _genFun.RunScript(Me, "$('#BntLinkLastQuotation').removeAttr('disabled');", True)
            _genFun.RunScript(Me, "$('#BtnSave').removeAttr('disabled');", True)
            SetScreenDisplayChangesIfAny()
        Catch ex As Exception

            Dim objgen As New GenFunction
            objgen.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " _
                                        & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            objgen.RunScript(Me, "ShowError('Error','Failed to save quotation linking ')", True)
            objgen.RunScript(Me, "$('#BtnLinkSingleQuotation').removeAttr('disabled');", True)
            objgen.RunScript(Me, "$('#BntLinkLastQuotation').removeAttr('disabled');", True)
            objgen.RunScript(Me, "$('#BtnSave').removeAttr('disabled');", True)
            SetScreenDisplayChangesIfAny()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the offer flag from the store parameters on every call, which refreshes
    ''' hidQUOTBASEDONOFFERITEM, then queues display scripts. In "Y" mode it hides the
    ''' quotation-linking buttons and the quotation number cells. Otherwise it disables and
    ''' recolours the supplier text boxes and hides the supplier buttons, so a supplier can only be
    ''' picked by hand in "Y" mode.
    ''' </summary>
    Public Sub SetScreenDisplayChangesIfAny()
        Dim objBLL As New PharmacyStoreBLL
        Dim objCommonParam As StoreParameterDto
        objCommonParam = objBLL.LoadCommonParameters(Session("StoreCounter"), Session("HoCode"))
        hidQUOTBASEDONOFFERITEM.Value = UCase(Trim(objCommonParam.PSC_QUOTBASEDONOFFERITEM))
        If hidQUOTBASEDONOFFERITEM.Value = "Y" Then
            _genFun.RunScript(Me, "$('#BtnLinkSingleQuotation').css('display','none');", True)
            _genFun.RunScript(Me, "$('#BntLinkLastQuotation').css('display','none');", True)
            _genFun.RunScript(Me, "$('#BtnClear').css('display','none');", True)
            _genFun.RunScript(Me, "$('#BtnSelect').css('display','none');", True)
            _genFun.RunScript(Me, "$('.clsQtnNum').css('display','none');", True)

        Else
            _genFun.RunScript(Me, "$('.suptxt').attr('disabled','disabled');", True)
            _genFun.RunScript(Me, "$('.supbtn').css('display','none');", True)
            _genFun.RunScript(Me, "$('.suptxt').css('color','#000');", True)
        End If
    End Sub

    ''Purpose         :  Fill the Active Offer details for SELECTED item.
    ''Parameters      :  Item Code

    Public Sub FillSupplierOffers(Optional ItemCode As String = "")

        ' The offers repeater is filled only in "Y" mode. An empty ItemCode, as sent from
        ' Page_Load and the refresh button, is passed on unchanged. SetItemListataTable is queued
        ' after binding so the client can act on the new rows.
        If hidQUOTBASEDONOFFERITEM.Value = "Y" Then
            Dim dtInvDetails As New DataTable
            dtInvDetails = New PharmacyStoreBLL().GetSupplierOffers(Session("HoCode"), ItemCode, "")

            rptItemList.DataSource = dtInvDetails
            rptItemList.DataBind()
            _genFun.RunScript(Me, "SetItemListataTable();", True)
        End If
    End Sub
    Protected Sub btnCloseItemList_Click(sender As Object, e As ImageClickEventArgs) Handles btnCloseItemList.Click
        ' Closing only hides the panel on the client; the bound offers stay as they are.
        _genFun.RunScript(Me, "$('#divItemList').css('display','none');", True)
        SetScreenDisplayChangesIfAny()

    End Sub

    Protected Sub BTNchooseFromItemList_Click(sender As Object, e As EventArgs) Handles BTNchooseFromItemList.Click
        ' Runs the display rules before the row is filled, as every postback must re-queue them.
        SetScreenDisplayChangesIfAny()

        ' The row index comes from hidActiveItemRow, set by AddSupplier. A blank value cannot
        ' convert to an Integer and an out-of-range index fails, and this handler has no Try
        ' around either.
        With rptQutationLinking.Items(hidActiveItemRow.Value)

            ' These hidden fields are filled on the client when an offer is picked.
            ' PrepareQuotationAndSave later reads the row's hidSuCode, txtRate, hidQuotQty,
            ' hidQuotFreeQty, hidQuotTax, hidmrpper, hidpurper and hidfreetax to build the
            ' quotation.
            CType(.FindControl("hidSuCode"), HtmlControls.HtmlInputHidden).Value = Trim(hidSelectedSupplierCode.Value)
            CType(.FindControl("txtSupname"), HtmlControls.HtmlInputText).Value = Trim(hidSelectedSupplierName.Value)

            CType(.FindControl("txtRate"), HtmlControls.HtmlInputText).Value = Trim(hidSelectedSupplierRate.Value)
            CType(.FindControl("hidQuotQty"), HtmlControls.HtmlInputHidden).Value = Trim(hidSelectedSupplierQty.Value)
            CType(.FindControl("hidQuotFreeQty"), HtmlControls.HtmlInputHidden).Value = Trim(hidSelectedSupplierFreeQty.Value)
            CType(.FindControl("hidQuotTax"), HtmlControls.HtmlInputHidden).Value = Trim(hidSelectedSupplierTax.Value)
            CType(.FindControl("hidstrip"), HtmlControls.HtmlInputHidden).Value = Trim(hidSelectedSupplierStrip.Value)
            CType(.FindControl("hidpack"), HtmlControls.HtmlInputHidden).Value = Trim(hidSelectedSupplierPack.Value)
            CType(.FindControl("hidmrpper"), HtmlControls.HtmlInputHidden).Value = Trim(hidSelectedSupplierMRPTaxPer.Value)
            CType(.FindControl("hidpurper"), HtmlControls.HtmlInputHidden).Value = Trim(hidSelectedSupplierPURTaxPer.Value)
            CType(.FindControl("hidfreetax"), HtmlControls.HtmlInputHidden).Value = Trim(hidSelectedSupplierFreeTax.Value)

        End With
        ' The panel is hidden once the values are copied. The display rules were already queued at
        ' the start of the handler.
        _genFun.RunScript(Me, "$('#divItemList').css('display','none');", True)

    End Sub
    Protected Sub BTNRefreshItemList_Click(sender As Object, e As EventArgs) Handles BTNRefreshItemList.Click
        ' The refresh reloads the offers list with no item filter and then reopens the panel.
        FillSupplierOffers()
        SetScreenDisplayChangesIfAny()
        _genFun.RunScript(Me, "$('#divItemList').css('display','');", True)
    End Sub

    ''' <summary>
    ''' Shared page method feeding the autocomplete list; it returns an HTML ul as a string.
    ''' paramData must contain "Type", and for "Supplier" also "sFilter" and "CtrlId". A missing key
    ''' throws and yields "Initializing Error". An unknown Type returns an empty string.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function LoadAjax(ByVal paramData As Dictionary(Of String, String)) As String
        Dim objGF As GenFunction
        Dim objDt As New DataTable
        Dim strHtml As New StringBuilder
        strHtml.Append("")
        Dim strData As String = ""

        Try
            ' Len of a missing session value is 0, so an absent UserCode is treated as an expired
            ' session.
            If Len(HttpContext.Current.Session("UserCode")) <= 0 Then
                strHtml.AppendLine("<Ul>")
                strHtml.AppendLine("<li><a><span style='color:red'>Session Expired</span></a><li>")
                strHtml.AppendLine("</Ul>")
                Return strHtml.ToString
            End If

            Dim typ As String = paramData("Type")
            Select Case typ
                Case "Supplier"
                    Dim objSupp As New PharmacyStoreBLL
                    objDt = objSupp.GetSupplier(Trim(HttpContext.Current.Session("StoreCounter")), paramData("sFilter"), "")

                    If objDt.Rows.Count > 0 Then
                        strHtml.AppendLine("<Ul style='white-space: nowrap;'>")
                        Dim sno As Integer = 0
                        For Each dr As DataRow In objDt.Rows
                            ' sno starts at 0 and the loop exits once sno exceeds 50, so at most
                            ' 51 suppliers are listed. For example, 80 matches produce entries for
                            ' sno 0 through 50.
                            If sno > 50 Then Exit For
                            ' Names are proper-cased, so "ACME DRUGS" becomes "Acme Drugs". Every
                            ' occurrence of the filter is wrapped in a red span,
                            ' case-insensitively. Regex.Escape makes characters such as "." or "("
                            ' in the filter match literally. InsertSupplier receives the name, the
                            ' code and the target control id.
                            strHtml.AppendLine("<li><a href='javascript:void(0)' onclick=""javascript:InsertSupplier('" & StrConv(dr("SUC_NAME"), VbStrConv.ProperCase) & "','" & dr("SU_CODE") & "','" & paramData("CtrlId") & "');"">" & Regex.Replace(StrConv(dr("SUC_NAME"), VbStrConv.ProperCase), Regex.Escape(paramData("sFilter")), "<span style='color:red'>" & paramData("sFilter") & "</span>", RegexOptions.IgnoreCase) & "</a></li>")
                            sno = sno + 1
                        Next
                        strHtml.AppendLine("</Ul>")
                    Else
                        strHtml.AppendLine("<Ul>")
                        strHtml.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        strHtml.AppendLine("</Ul>")
                    End If
            End Select

            Return strHtml.ToString
        Catch ex As Exception
            objGF = New GenFunction
            objGF.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " _
                                          & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            ' Every failure is logged and reported to the client with the same fixed text.
            Return "Initializing Error"
        End Try
    End Function

    ''' <summary>
    ''' Groups visible rows by supplier code. The first row seen with both a supplier name and a
    ''' code starts one quotation, holding a detail for every visible row with that exact code. The
    ''' quotation is saved, and its serial and number are written back into the matching rows. It
    ''' returns "N", True or False as BtnSave expects.
    ''' </summary>
    Public Function PrepareQuotationAndSave() As Object

        Try
            Dim objQtnDto As StoreQuotationDTO
            Dim objQtnDtlVar As StoreQuotationDetlDTO
            Dim objQtn As StoreQuotationDTO
            Dim prevSupcode As String = ""
            Dim SupCode As String = ""

            For Each ri As System.Web.UI.WebControls.RepeaterItem In rptQutationLinking.Items
                If CType(ri.FindControl("hiRemoved"), HtmlControls.HtmlInputHidden).Value <> "R" Then
                    If (CType(ri.FindControl("txtSupname"), HtmlControls.HtmlInputText).Value.Trim.Length > 0 And CType(ri.FindControl("hidSuCode"), HtmlControls.HtmlInputHidden).Value.Trim.Length > 0) Then
                        SupCode = Trim(CType(ri.FindControl("hidSuCode"), HtmlControls.HtmlInputHidden).Value)

                        ' prevSupcode accumulates entries like "S10, S2, ", and both sides of the
                        ' test are wrapped in ", ". This stops a code such as "S1" from matching
                        ' inside "S10": ", S10, S2, " does not contain ", S1, ".
                        If Not (", " & prevSupcode).Contains(", " & SupCode & ", ") Then
                            prevSupcode = prevSupcode + SupCode + ", "
                            objQtn = New StoreQuotationDTO
                            objQtnDto = New StoreQuotationDTO
                            Dim totqtnValue As Double = 0.0 ' Total Quotation Value
                            Dim totTaxValue As Double = 0.0 ' Total Tax Value
                            Dim totDisValue As Double = 0.0 ' Total Discount Value
                            Dim ls As New List(Of StoreQuotationDetlDTO)


                            For Each ci As System.Web.UI.WebControls.RepeaterItem In rptQutationLinking.Items

                                ' This match is a case-sensitive trimmed comparison, while the
                                ' write-back further down compares case-insensitively.
                                If SupCode = Trim(CType(ci.FindControl("hidSuCode"), HtmlControls.HtmlInputHidden).Value) And CType(ci.FindControl("hiRemoved"), HtmlControls.HtmlInputHidden).Value <> "R" Then
                                    objQtnDtlVar = New StoreQuotationDetlDTO
                                    objQtnDtlVar.StrItemCode = Trim(CType(ci.FindControl("hidItemCode"), HtmlControls.HtmlInputHidden).Value)
                                    objQtnDtlVar.NumRate = Val(Trim(CType(ci.FindControl("txtRate"), HtmlControls.HtmlInputText).Value))

                                    ' Discounts are fixed at zero, so the net amount is simply
                                    ' quantity times rate. For example, 10 × 2.5 gives 25.
                                    objQtnDtlVar.NumDiscAmount = 0.0
                                    objQtnDtlVar.NumDiscpercent = 0.0

                                    objQtnDtlVar.StrTaxCode = Trim(CType(ci.FindControl("hidQuotTax"), HtmlControls.HtmlInputHidden).Value)
                                    objQtnDtlVar.NumQuantity = Val(Trim(CType(ci.FindControl("hidQuotQty"), HtmlControls.HtmlInputHidden).Value))
                                    objQtnDtlVar.NumFreeQuantity = Val(Trim(CType(ci.FindControl("hidQuotFreeQty"), HtmlControls.HtmlInputHidden).Value))

                                    objQtnDtlVar.NumNetAmount = objQtnDtlVar.NumQuantity * objQtnDtlVar.NumRate - objQtnDtlVar.NumDiscAmount

                                    Dim strtaxbase = UCase(Trim(CType(ci.FindControl("hidfreetax"), HtmlControls.HtmlInputHidden).Value))
                                    Dim numitembaseamt As Double = 0.0
                                    ' A positive MRP percentage marks the line "M" with zero tax.
                                    ' Otherwise a positive purchase percentage marks it "P", and
                                    ' hidfreetax sets the tax base: "Y" uses (qty + free) × rate,
                                    ' "F" uses free × rate, and any other value gives base 0. For
                                    ' example, qty 10, free 2, rate 5 and 12% give tax 7.2 under
                                    ' "Y" and 1.2 under "F".
                                    If Val(Trim(CType(ci.FindControl("hidmrpper"), HtmlControls.HtmlInputHidden).Value)) > 0 Then
                                        objQtnDtlVar.CharTaxOnMRP = "M"
                                        objQtnDtlVar.NumTaxAmount = 0
                                    ElseIf Val(Trim(CType(ci.FindControl("hidpurper"), HtmlControls.HtmlInputHidden).Value)) > 0 Then
                                        objQtnDtlVar.CharTaxOnMRP = "P"
                                        If strtaxbase = "Y" Then
                                            numitembaseamt = (objQtnDtlVar.NumQuantity + objQtnDtlVar.NumFreeQuantity) * objQtnDtlVar.NumRate - objQtnDtlVar.NumDiscAmount
                                        ElseIf strtaxbase = "F" Then
                                            numitembaseamt = objQtnDtlVar.NumFreeQuantity * objQtnDtlVar.NumRate - objQtnDtlVar.NumDiscAmount
                                        End If
                                        objQtnDtlVar.NumTaxAmount = numitembaseamt * 0.01 * Val(Trim(CType(ci.FindControl("hidpurper"), HtmlControls.HtmlInputHidden).Value))
                                    Else
                                        ' No tax handling
                                        objQtnDtlVar.NumTaxAmount = 0
                                    End If
                                    objQtnDtlVar.NumMrp = 0.0
                                    ' TotalAmount ends up as the sum of quantity × rate over this
                                    ' supplier's rows, excluding tax and free goods.
                                    totqtnValue = totqtnValue + (objQtnDtlVar.NumQuantity * objQtnDtlVar.NumRate)

                                    totDisValue = totDisValue + objQtnDtlVar.NumDiscAmount
                                    totTaxValue = totTaxValue + objQtnDtlVar.NumTaxAmount
                                    ls.Add(objQtnDtlVar)
                                End If
                            Next

                            objQtnDto.Quodate = Date.Now
                            objQtnDto.SuCode = SupCode
                            ' Type "T" with expiry 30 days from now. QuoSlNo starts blank; the
                            ' serial and number used afterwards are read from the DTO that
                            ' SaveQuotation returns.
                            objQtnDto.QuoType = "T"
                            objQtnDto.QuoExpiryDate = Date.Now.AddDays(30)
                            objQtnDto.UserCode = HttpContext.Current.Session("UserCode")
                            objQtnDto.MhCode = HttpContext.Current.Session("HoCode")
                            objQtnDto.StCode = HttpContext.Current.Session("StoreCounter")
                            objQtnDto.TotalAmount = totqtnValue
                            objQtnDto.DtoDetl = ls
                            objQtnDto.QuoSlNo = ""

                            ' The current row always matches its own supplier code, so ls holds at
                            ' least one detail and the save runs once per new supplier.
                            If objQtnDto.DtoDetl.Count > 0 Then objQtn = New PharmacyStoreBLL().SaveQuotation(objQtnDto)


                            ' The write-back happens only when both the serial and the number came
                            ' back non-blank. BtnSave later requires a non-blank hidQuotSlno to
                            ' link a row.
                            If Len(Trim(objQtn.QuoSlNo)) > 0 And Len(Trim(objQtn.QuNo)) <> 0 Then
                                'update the hidden quotation slno in the repeater
                                For Each ci1 As System.Web.UI.WebControls.RepeaterItem In rptQutationLinking.Items
                                    If CType(ci1.FindControl("hiRemoved"), HtmlControls.HtmlInputHidden).Value <> "R" Then

                                        If UCase(SupCode) = UCase(Trim(CType(ci1.FindControl("hidSuCode"), HtmlControls.HtmlInputHidden).Value)) Then
                                            CType(ci1.FindControl("hidQuotSlno"), HtmlControls.HtmlInputHidden).Value = UCase(Trim(objQtn.QuoSlNo))
                                            CType(ci1.FindControl("txtQtationNo"), HtmlControls.HtmlInputText).Value = Trim(objQtn.QuNo)
                                        End If
                                    End If
                                Next
                            End If
                        End If

                        ' SupCode is reset so the next row's code is read fresh.
                        SupCode = ""
                    End If

                End If

            Next
            ' "N" is returned only when no visible row had both a supplier name and a code.
            If Len(prevSupcode) = 0 Then
                Return "N"
            Else
                Return True
            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " _
                                          & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            ' An exception returns False. Quotations already saved for earlier suppliers in the
            ' loop are not reversed here.
            Return False
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Shared page method that returns the strings "True" or "False" for client script. Qty passes
    ''' through Val, so non-numeric text cancels a quantity of 0. Exceptions return "False" without
    ''' logging, exactly like a refused cancel.
    ''' </summary>
    <WebMethod()>
    Public Shared Function CancelIndent(incslno As String, itemcode As String, Qty As String, canRemarks As String) As String
        Try
            Dim objStPharBLL As New PharmacyStoreBLL
            If objStPharBLL.CancelIndent(incslno, itemcode, Val(Qty), canRemarks) = True Then
                Return "True"


            Else
                Return "False"

            End If

        Catch ex As Exception
            Return "False"
        End Try
    End Function

End Class
