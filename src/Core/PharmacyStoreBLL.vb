Imports System.Configuration
Imports System.Web
Imports Cylaza.Mediware.CAS.Domain
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' The pharmacy store's business layer on the PostgreSQL database named by the connection
    ''' string "PharmacyStore" of web.config. A quotation is valid from quc_date to quc_expirydate.
    ''' </summary>
    Public Class PharmacyStoreBLL
        Private Const ValidSupplierQuotations As String = " FROM quotationline l JOIN quotation q ON q.quc_slno = l.quc_slno JOIN supplier s ON s.su_code = q.su_code" &
            " WHERE l.it_code = ANY(string_to_array(@codes, ',')) AND current_date BETWEEN q.quc_date AND q.quc_expirydate"

        ''' <summary>The store's quotation parameters and the hospital's inventory decimals.</summary>
        Public Function LoadCommonParameters(storeCode As String, hoCode As String) As StoreParameterDto
            ' Store and hospital are not related in this query: the hospital is joined by code
            ' alone. An unknown hospital still returns the store row, with a null decimals column,
            ' and an unknown store returns no row.
            Dim dt = GetTable("SELECT s.psc_quotbasedonofferitem, s.psn_quotmanufwise, h.hon_inventorydecimal FROM store s" &
                              " LEFT JOIN hospital h ON h.ho_code = @ho WHERE s.st_code = @st", "st", storeCode, "ho", hoCode)
            Dim result As New StoreParameterDto
            ' With no row, the DTO keeps its defaults: Nothing for both flags and 0 decimals.
            If dt.Rows.Count > 0 Then
                result.PSC_QUOTBASEDONOFFERITEM = dt.Rows(0)("psc_quotbasedonofferitem")
                result.PSN_QUOTMANUFWISE = dt.Rows(0)("psn_quotmanufwise")
                ' Only the decimals column is checked for null; a null leaves HON_INVENTORYDECIMAL
                ' at 0.
                If Not IsDBNull(dt.Rows(0)("hon_inventorydecimal")) Then result.HON_INVENTORYDECIMAL = dt.Rows(0)("hon_inventorydecimal")
            End If
            Return result
        End Function

        ''' <summary>The decimals of the signed-in hospital: one row, HON_DECIMAL and HON_INVENTORYDECIMAL.</summary>
        Public Function GetInventorySettingsForHospital() As DataTable
            ' The hospital code is read from the session. When it is missing, Command sends an
            ' empty string, so the query looks for a hospital with an empty code.
            Return GetTable("SELECT hon_decimal, hon_inventorydecimal FROM hospital WHERE ho_code = @ho", "ho", HttpContext.Current.Session("HoCode"))
        End Function

        ''' <summary>The store's pending indent lines dated within the range, in indent order.</summary>
        Public Function GetQutationLinkingData(fromDate As Date, toDate As Date, storeCode As String) As DataTable
            ' slno and orderno both number rows by window w, so they are always equal: oldest
            ' indent date first, then indent number, then line serial. Only lines with status P
            ' come back, because SaveQuotationLinking sets O and CancelIndent sets C. The ::date
            ' casts compare calendar days. Example: the range today-7 to today for ST1 lists
            ' IN/0000's line as 1 and IN/0001's five lines as 2 to 6.
            Return GetTable("SELECT row_number() OVER w AS slno, i.in_no, i.inc_slno, l.itn_slno, l.itn_reminlvl, l.itn_remedlvl, l.itn_remaxlvl," &
                            " l.itn_reorderqty, l.itn_qoh, l.pha_stock, i.ind_date, it.itc_desc, l.it_code, l.inn_ordqty, q.qu_no, l.quc_slno," &
                            " s.suc_name, l.su_code, l.inn_rate, row_number() OVER w AS orderno" &
                            " FROM indentline l JOIN indent i ON i.inc_slno = l.inc_slno JOIN item it ON it.it_code = l.it_code" &
                            " LEFT JOIN quotation q ON q.quc_slno = l.quc_slno LEFT JOIN supplier s ON s.su_code = l.su_code" &
                            " WHERE i.st_code = @st AND i.ind_date BETWEEN @from::date AND @to::date AND l.itc_status = 'P'" &
                            " WINDOW w AS (ORDER BY i.ind_date, i.in_no, l.itn_slno) ORDER BY orderno",
                            "st", storeCode, "from", fromDate, "to", toDate)
        End Function

        ''' <summary>The supplier quotation lines of the item valid on the date.</summary>
        Public Function GetQutationsAgainstItem(itemCode As String, onDate As Date) As DataTable
            ' Keeps only quotations that carry a supplier code, so quotations with a null su_code
            ' are left out.
            Return GetQuotationLines(itemCode, onDate, " AND q.su_code IS NOT NULL")
        End Function

        ''' <summary>The supplier and manufacturer quotation lines of the item valid on the date.</summary>
        Public Function GetQutationsAgainstItemSuppAndManuf(itemCode As String, onDate As Date) As DataTable
            ' An empty condition keeps quotations with or without a supplier, so manufacturer
            ' quotations (mf_code) are listed too.
            Return GetQuotationLines(itemCode, onDate, "")
        End Function

        ''' <summary>
        ''' condition is pasted into the SQL text as it is, so it must be a fixed fragment starting
        ''' with AND; both callers pass constants. A line is valid when the date lies between the
        ''' quotation date and the expiry, both ends included. Lines come cheapest rate first, with
        ''' ties ordered by quotation number. Example: an item whose only quotation has expired
        ''' returns nothing today, but does return it for a date inside the quotation's range.
        ''' </summary>
        Private Function GetQuotationLines(itemCode As String, onDate As Date, condition As String) As DataTable
            Return GetTable("SELECT q.qu_no, q.quc_slno, s.suc_name, q.su_code, m.manu_name, q.mf_code, l.qun_rate, q.quc_purtype, l.qun_qty," &
                            " q.quc_fretype, l.qun_freeqty, l.qun_disper, l.qun_disamt" &
                            " FROM quotationline l JOIN quotation q ON q.quc_slno = l.quc_slno" &
                            " LEFT JOIN supplier s ON s.su_code = q.su_code LEFT JOIN manufacturer m ON m.mf_code = q.mf_code" &
                            " WHERE l.it_code = @it AND @on::date BETWEEN q.quc_date AND q.quc_expirydate" & condition &
                            " ORDER BY l.qun_rate, q.qu_no", "it", itemCode, "on", onDate)
        End Function

        ''' <summary>
        ''' For comma-separated item codes: table 0 the valid supplier quotations holding them,
        ''' table 1 their lines for those items.
        ''' </summary>
        Public Function GetSingleQuotations(itemCodes As String) As DataSet
            ' Table 0 needs DISTINCT because a quotation holding several of the items gives one
            ' joined row per line. Table 1 keeps one row per line. Neither query has an ORDER BY.
            Dim ds As New DataSet
            ds.Tables.Add(GetTable("SELECT DISTINCT q.quc_slno, q.qu_no, s.suc_name, q.su_code" & ValidSupplierQuotations, "codes", itemCodes))
            ds.Tables.Add(GetTable("SELECT l.it_code, l.qun_rate, l.quc_slno" & ValidSupplierQuotations, "codes", itemCodes))
            Return ds
        End Function

        ''' <summary>
        ''' The newest supplier quotation holding the item, from the supplier when its code is not
        ''' empty: QuoMaster (quc_slno, SUC_NAME, SU_CODE) and QuoDetail (qun_rate, qu_no).
        ''' </summary>
        Public Function GetLastQuotations(itemCode As String, supplierCode As String) As DataSet
            ' LIMIT 1 gives at most one row: the quotation with the newest quc_date, with ties
            ' broken by the highest line serial. No expiry check is made here, so an expired
            ' quotation can be returned. An empty supplier code, or Nothing, which Command turns
            ' into an empty string, means any supplier.
            Dim dt = GetTable("SELECT q.quc_slno, s.suc_name, q.su_code, l.qun_rate, q.qu_no" &
                              " FROM quotationline l JOIN quotation q ON q.quc_slno = l.quc_slno JOIN supplier s ON s.su_code = q.su_code" &
                              " WHERE l.it_code = @it AND (@su = '' OR q.su_code = @su) ORDER BY q.quc_date DESC, l.qun_slno DESC LIMIT 1",
                              "it", itemCode, "su", supplierCode)
            Dim ds As New DataSet
            ' Both tables are projections of the same single row, so each holds one row or none.
            ' ToTable with distinct False copies only the named columns, in the given order.
            ds.Tables.Add(dt.DefaultView.ToTable("QuoMaster", False, "quc_slno", "suc_name", "su_code"))
            ds.Tables.Add(dt.DefaultView.ToTable("QuoDetail", False, "qun_rate", "qu_no"))
            Return ds
        End Function

        ''' <summary>Each item's last purchase line: IT_CODE and PDN_FREE.</summary>
        Public Function GetLastPurchaseDetails() As DataTable
            ' DISTINCT ON keeps, for each item, the first row in the ORDER BY: the latest
            ' pdn_date, then the highest pdn_slno. A null free quantity is reported as 0.
            Return GetTable("SELECT DISTINCT ON (it_code) it_code, COALESCE(pdn_free, 0) AS pdn_free FROM purchaseline" &
                            " ORDER BY it_code, pdn_date DESC, pdn_slno DESC")
        End Function

        ''' <summary>How many order lines for the item and supplier the store made today.</summary>
        Public Function GetTodaysQuotationPrepataionAgainstSupplier(itemCode As String, storeCode As String, supplierCode As String) As Integer
            ' COALESCE lets an empty supplier code match orders stored with a null supplier, in
            ' line with the NULLIF in SaveQuotationLinking. count(*) is a bigint and is narrowed
            ' by CInt. Example: after one S001 order holding I001 in ST1 today, (I001, ST1, S001)
            ' gives 1, while S002 or ST2 gives 0.
            Return CInt(Scalar("SELECT count(*) FROM orderline l JOIN purchaseorder o ON o.orc_slno = l.orc_slno" &
                               " WHERE l.it_code = @it AND o.st_code = @st AND COALESCE(o.su_code, '') = @su AND o.or_date = current_date",
                               "it", itemCode, "st", storeCode, "su", supplierCode))
        End Function

        ''' <summary>
        ''' Writes a purchase order per supplier with a line per entry and marks the indent lines
        ''' ordered with their quotation and supplier, in one transaction. False, with nothing
        ''' written, when it fails or a line is no longer pending.
        ''' </summary>
        Public Function SaveQuotationLinking(entries As List(Of StoreQuotationLinking)) As Boolean
            ' Any exception inside, such as a database constraint error, lands in the catch and
            ' becomes False.
            Try
                ' The transaction is committed only at the end. Leaving the Using early, by Return
                ' False or by an exception, disposes it uncommitted, which rolls back every order
                ' and indent update made so far.
                Using con = Open(), tran = con.BeginTransaction()
                    ' One purchase order is made per distinct SU_CODE, in the order the suppliers
                    ' first appear. An empty code forms its own group.
                    For Each supplierEntries In entries.GroupBy(Function(entry) entry.SU_CODE)
                        ' The order's date, store and code come from the group's first entry only;
                        ' the other entries' values for these fields are not used.
                        Dim first = supplierEntries.First()
                        ' The sequence value serves as both the serial and the digits of the
                        ' number: nextval 1 gives orc_slno '1' and or_no 'PO/0001'. An empty
                        ' supplier is stored as null. The returned serial ties the lines below to
                        ' this order.
                        Dim orderSlno = Scalar(con, "WITH n AS (SELECT nextval('purchaseorder_no')::text AS slno)" &
                                               " INSERT INTO purchaseorder (orc_slno, or_no, or_date, su_code, st_code, orc_mhcode)" &
                                               " SELECT slno, 'PO/' || lpad(slno, 4, '0'), @date, NULLIF(@su, ''), @st, @mh FROM n RETURNING orc_slno",
                                               "date", first.OR_DATE, "su", first.SU_CODE, "st", first.StCode, "mh", first.ORC_MHCODE)
                        ' Each entry becomes one orderline under this order; right after, its
                        ' indent line is marked as ordered.
                        For Each e In supplierEntries
                            Scalar(con, "INSERT INTO orderline (orc_slno, inc_slno, in_no, itn_slno, ind_date, it_code, quc_slno, qu_no, orn_qty, inn_qty," &
                                   " inn_rate, pdn_rate, orn_manual, orn_free, itn_qoh, itn_remaxlvl, itn_remedlvl, itn_reminlvl, itn_reorderqty, pha_stock)" &
                                   " VALUES (@orc, @inc, @in, @itn, @ind, @it, @quc, @qu, @qty, @innqty, @innrate, @pdnrate, @manual, @free, @qoh, @max, @med, @min, @reorder, @stock)",
                                   "orc", orderSlno, "inc", e.INC_SLNO, "in", e.IN_NO, "itn", e.ITN_SLNO, "ind", e.IndDate, "it", e.IT_CODE,
                                   "quc", e.QUC_SLNO, "qu", e.QU_NO, "qty", e.OrderQty, "innqty", e.InnQty, "innrate", e.INN_RATE, "pdnrate", e.PDN_RATE,
                                   "manual", e.ORN_MANUAL, "free", e.ORNfree, "qoh", e.ITN_QOH, "max", e.ITN_REMAXLVL, "med", e.ITN_REMEDLVL,
                                   "min", e.ITN_REMINLVL, "reorder", e.ITN_REORDERQTY, "stock", e.PHA_STOCK)
                            ' The update changes only a line that is still pending, and the query
                            ' counts the rows changed. Any count other than 1 returns False and
                            ' rolls everything back: the line was already ordered or cancelled,
                            ' the serial is unknown, or the serial is shared by several lines. The
                            ' line is found by itn_slno alone.
                            If Scalar(con, "WITH u AS (UPDATE indentline SET itc_status = 'O', quc_slno = @quc, su_code = NULLIF(@su, '')" &
                                      " WHERE itn_slno = @itn AND itc_status = 'P' RETURNING 1) SELECT count(*) FROM u",
                                      "quc", e.QUC_SLNO, "su", e.SU_CODE, "itn", e.ITN_SLNO) <> 1 Then Return False
                        Next
                    Next
                    ' Reached only when every indent line was updated exactly once.
                    tran.Commit()
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Writes the quotation and its lines; returns it with QuoSlNo and QuNo set.</summary>
        Public Function SaveQuotation(quotation As StoreQuotationDTO) As StoreQuotationDTO
            ' There is no catch here: a failing insert passes its exception to the caller, and
            ' disposing the uncommitted transaction rolls it back.
            Using con = Open(), tran = con.BeginTransaction()
                ' Numbering works as for purchase orders: sequence value 6 gives quc_slno '6' and
                ' qu_no 'QT/0006'. The inserted row is read back through RETURNING, so the lines
                ' and the caller get the new serial.
                Dim saved = GetTable(con, "WITH n AS (SELECT nextval('quotation_no')::text AS slno)" &
                                     " INSERT INTO quotation (quc_slno, qu_no, su_code, quc_date, quc_expirydate, quc_type, quc_usercode, quc_mhcode, st_code, qun_totalamount)" &
                                     " SELECT slno, 'QT/' || lpad(slno, 4, '0'), @su, @date, @expiry, @type, @user, @mh, @st, @total FROM n RETURNING quc_slno, qu_no",
                                     "su", quotation.SuCode, "date", quotation.Quodate, "expiry", quotation.QuoExpiryDate, "type", quotation.QuoType,
                                     "user", quotation.UserCode, "mh", quotation.MhCode, "st", quotation.StCode, "total", quotation.TotalAmount).Rows(0)
                ' Each detail line goes in under the new serial. An empty tax code is stored as
                ' null, while su_code above is written as given.
                For Each line In quotation.DtoDetl
                    Scalar(con, "INSERT INTO quotationline (quc_slno, it_code, qun_rate, qun_qty, qun_freeqty, qun_disper, qun_disamt, tx_code, qun_netamount," &
                           " quc_taxonmrp, qun_taxamount, qun_mrp) VALUES (@quc, @it, @rate, @qty, @free, @disper, @disamt, NULLIF(@tax, ''), @net, @onmrp, @taxamt, @mrp)",
                           "quc", saved("quc_slno"), "it", line.StrItemCode, "rate", line.NumRate, "qty", line.NumQuantity, "free", line.NumFreeQuantity,
                           "disper", line.NumDiscpercent, "disamt", line.NumDiscAmount, "tax", line.StrTaxCode, "net", line.NumNetAmount,
                           "onmrp", line.CharTaxOnMRP, "taxamt", line.NumTaxAmount, "mrp", line.NumMrp)
                Next
                tran.Commit()
                ' The DTO is filled only after Commit succeeds, so on failure it keeps its earlier
                ' values. The same object that was passed in is returned.
                quotation.QuoSlNo = saved("quc_slno")
                quotation.QuNo = saved("qu_no")
            End Using
            Return quotation
        End Function

        ''' <summary>The hospital's current supplier offers, of all items when itemCode is empty.</summary>
        Public Function GetSupplierOffers(hoCode As String, itemCode As String, supplierCode As String) As DataTable
            ' An offer is current when today lies between so_fromdate and so_todate, both
            ' included. An empty item or supplier code drops that filter. Rows are sorted by item
            ' description, then by actual purchase rate, so each item's cheapest offer comes
            ' first. The tax join is optional, so an offer without a tax code gets null tax
            ' columns.
            Return GetTable("SELECT it.itc_desc, o.it_code, s.suc_name, o.su_code, t.txc_desc, o.tx_code, o.itn_qty, o.itn_free, o.itn_prate," &
                            " o.itn_actprate, o.itn_strip, o.itn_pack, t.txn_mrpper, t.txn_purper, t.txc_freeqtytax" &
                            " FROM supplieroffer o JOIN item it ON it.it_code = o.it_code JOIN supplier s ON s.su_code = o.su_code" &
                            " LEFT JOIN tax t ON t.tx_code = o.tx_code" &
                            " WHERE o.ho_code = @ho AND current_date BETWEEN o.so_fromdate AND o.so_todate" &
                            " AND (@it = '' OR o.it_code = @it) AND (@su = '' OR o.su_code = @su) ORDER BY it.itc_desc, o.itn_actprate",
                            "ho", hoCode, "it", itemCode, "su", supplierCode)
        End Function

        ''' <summary>SUC_NAME and SU_CODE of the suppliers whose name holds the filter, ignoring case.</summary>
        Public Function GetSupplier(storeCode As String, nameFilter As String, supplierCode As String) As DataTable
            ' strpos on lowered text is a case-insensitive substring test. An empty or Nothing
            ' filter matches every name, because strpos of an empty string returns 1. Example:
            ' "med" matches both Medline Traders and Care Medicals.
            Return GetTable("SELECT suc_name, su_code FROM supplier WHERE strpos(lower(suc_name), lower(@name)) > 0" &
                            " AND (@su = '' OR su_code = @su) ORDER BY suc_name", "name", nameFilter, "su", supplierCode)
        End Function

        ''' <summary>Cancels the pending indent line with the reason; True when a line changed.</summary>
        Public Function CancelIndent(incSlno As String, itemCode As String, qty As Double, remarks As String) As Boolean
            ' Lines are matched by indent and item, not by line serial, so every pending line of
            ' that item in the indent is cancelled. Only lines with status P change, so repeating
            ' the call returns False.
            Return Scalar("WITH u AS (UPDATE indentline SET itc_status = 'C', itc_cancelremarks = @remarks, itn_cancelqty = @qty" &
                          " WHERE inc_slno = @inc AND it_code = @it AND itc_status = 'P' RETURNING 1) SELECT count(*) FROM u",
                          "remarks", remarks, "qty", qty, "inc", incSlno, "it", itemCode) > 0
        End Function

        Private Shared Function Open() As NpgsqlConnection
            ' Each call opens a new connection. The caller owns it and disposes it through Using.
            Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("PharmacyStore").ConnectionString)
            con.Open()
            Return con
        End Function

        ''' <summary>Runs the query with its parameters given as name, value pairs.</summary>
        Private Shared Function GetTable(sql As String, ParamArray parameters As Object()) As DataTable
            ' A new connection is opened per query and closed once the table is filled. The
            ' DataTable holds its own rows, so it outlives the connection.
            Using con = Open()
                Return GetTable(con, sql, parameters)
            End Using
        End Function

        ''' <summary>
        ''' Runs on the connection it is given; this is how SaveQuotation reads its RETURNING row
        ''' inside its open transaction.
        ''' </summary>
        Private Shared Function GetTable(con As NpgsqlConnection, sql As String, ParamArray parameters As Object()) As DataTable
            Dim dt As New DataTable
            Using adapter As New NpgsqlDataAdapter(Command(con, sql, parameters))
                adapter.Fill(dt)
            End Using
            Return dt
        End Function

        Private Shared Function Scalar(sql As String, ParamArray parameters As Object()) As Object
            ' A new connection is opened per call and closed as soon as the value is read.
            Using con = Open()
                Return Scalar(con, sql, parameters)
            End Using
        End Function

        Private Shared Function Scalar(con As NpgsqlConnection, sql As String, ParamArray parameters As Object()) As Object
            Using cmd = Command(con, sql, parameters)
                ' Returns the first column of the first row, or Nothing for an INSERT without
                ' RETURNING. Callers compare counts or read serials from this value.
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>A missing text value goes in as an empty string.</summary>
        Private Shared Function Command(con As NpgsqlConnection, sql As String, parameters As Object()) As NpgsqlCommand
            ' parameters alternate names and values, so an even count is expected: ("st", "ST1",
            ' "from", fromDate) binds @st and @from.
            Dim cmd As New NpgsqlCommand(sql, con)
            For i = 0 To parameters.Length - 1 Step 2
                ' A Nothing value becomes "", which is why optional codes can be passed as Nothing
                ' and tested in SQL as ''. AddWithValue infers the PostgreSQL type from the .NET
                ' value, so Dates arrive as timestamps, hence the ::date casts in the queries.
                cmd.Parameters.AddWithValue(CStr(parameters(i)), If(parameters(i + 1), ""))
            Next
            Return cmd
        End Function
    End Class
End Namespace
