Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

''' <summary>The rules PharmacyStoreBLL holds, on the sample data.</summary>
Public Class BusinessLayerTests
    ''' <summary>
    ''' xUnit makes a new test class instance for each test, so each test gets its own Site object.
    ''' </summary>
    Private ReadOnly site As New Site
    Private ReadOnly bll As New PharmacyStoreBLL

    ''' <summary>
    ''' Joins the named columns of each row with spaces and keeps row order. Convert.ToString turns
    ''' DBNull into "".
    ''' </summary>
    Private Shared Function Values(dt As DataTable, ParamArray columns As String()) As String()
        Return dt.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", columns.Select(Function(c) Convert.ToString(r(c))))).ToArray()
    End Function

    <Fact>
    Public Sub PendingLinesAreTheStoresNotOrderedNorCancelledWithinTheDates()
        ' The seven-day range brings in last week's IN/0000 line, which comes first because rows
        ' are ordered by indent date.
        Dim lines = bll.GetQutationLinkingData(Date.Today.AddDays(-7), Date.Today, "ST1")
        Assert.Equal({"1 IN/0000 I001", "2 IN/0001 I001", "3 IN/0001 I002", "4 IN/0001 I003", "5 IN/0001 I004", "6 IN/0001 I005"}, Values(lines, "orderno", "in_no", "it_code"))
        ' A different store sees only its own pending line, here with a one-day range.
        Assert.Equal({"IN/0009 I001"}, Values(bll.GetQutationLinkingData(Date.Today, Date.Today, "ST2"), "in_no", "it_code"))
    End Sub

    <Fact>
    Public Sub QuotationsAreThoseValidOnTheDate()
        Assert.Empty(Values(bll.GetQutationsAgainstItem("I005", Date.Today), "qu_no"))
        ' Forty days back falls inside QT/0004's validity, while today falls outside it.
        Assert.Equal({"QT/0004"}, Values(bll.GetQutationsAgainstItem("I005", Date.Today.AddDays(-40)), "qu_no"))
    End Sub

    <Fact>
    Public Sub SingleQuotationsHoldTheValidSupplierLinesOfTheItems()
        Dim ds = bll.GetSingleQuotations("I001,I002,I004,I005")
        ' I005 is absent because QT/0004 is no longer valid. The rows are sorted here because
        ' neither query orders them.
        Assert.Equal({"I001 1", "I002 2", "I002 3", "I004 1"}, Values(ds.Tables(1), "it_code", "quc_slno").OrderBy(Function(s) s))
        Assert.Equal({"1 QT/0001 S001", "2 QT/0002 S002", "3 QT/0003 S003"}, Values(ds.Tables(0), "quc_slno", "qu_no", "su_code").OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub LastQuotationIsTheNewestOfTheSupplierWhenGiven()
        ' With no supplier given, the newest quotation of any supplier is QT/0003.
        Assert.Equal({"3 CARE MEDICALS S003"}, Values(bll.GetLastQuotations("I002", "").Tables("QuoMaster"), "quc_slno", "suc_name", "su_code"))
        ' Naming S002 picks that supplier's newest quotation instead.
        Assert.Equal({"4.5000 QT/0002"}, Values(bll.GetLastQuotations("I002", "S002").Tables("QuoDetail"), "qun_rate", "qu_no"))
        ' An item with no quotation leaves both tables empty.
        Assert.Equal(0, bll.GetLastQuotations("I003", "").Tables("QuoDetail").Rows.Count)
    End Sub

    Private Shared Function Entry(itnSlno As Integer, itemCode As String, quotation As String, supplier As String) As StoreQuotationLinking
        ' QU_NO is built from the serial: "1" gives "QT/0001". Every entry belongs to indent IND1
        ' and store ST1.
        Return New StoreQuotationLinking With {.ITN_SLNO = itnSlno, .IT_CODE = itemCode, .INC_SLNO = "IND1", .IN_NO = "IN/0001", .QUC_SLNO = quotation,
            .QU_NO = "QT/000" & quotation, .SU_CODE = supplier, .StCode = "ST1", .ORC_MHCODE = "H1", .OR_DATE = Date.Today, .IndDate = Date.Today, .OrderQty = 10}
    End Function

    <Fact>
    Public Sub SaveLinkingOrdersPerSupplierCountsTodaysOrdersAndRollsBackOnFailure()
        ' Two S001 entries and one S002 entry give two orders: PO/0001 with 2 lines and PO/0002
        ' with 1.
        Assert.True(bll.SaveQuotationLinking(New List(Of StoreQuotationLinking) From {Entry(1, "I001", "1", "S001"), Entry(2, "I002", "2", "S002"), Entry(4, "I004", "1", "S001")}))
        Assert.Equal("PO/0001 S001 2, PO/0002 S002 1", Site.Scalar("SELECT string_agg(or_no || ' ' || su_code || ' ' || (SELECT count(*) FROM orderline l WHERE l.orc_slno = o.orc_slno), ', ' ORDER BY or_no) FROM purchaseorder o"))
        Assert.Equal({"I003", "I005"}, Values(bll.GetQutationLinkingData(Date.Today, Date.Today, "ST1"), "it_code"))
        ' Today's count matches only the same item, store and supplier: 1 for S001 in ST1, 0
        ' otherwise.
        Assert.Equal({1, 0, 0}, {bll.GetTodaysQuotationPrepataionAgainstSupplier("I001", "ST1", "S001"),
                                 bll.GetTodaysQuotationPrepataionAgainstSupplier("I001", "ST1", "S002"), bll.GetTodaysQuotationPrepataionAgainstSupplier("I001", "ST2", "S001")})

        ' The Ibuprofen line is pending, the Paracetamol line is ordered now: nothing is written.
        Assert.False(bll.SaveQuotationLinking(New List(Of StoreQuotationLinking) From {Entry(5, "I005", "4", "S002"), Entry(1, "I001", "1", "S001")}))
        ' The rollback also undoes the order already inserted for the pending line, so the count
        ' stays at 2.
        Assert.Equal(2L, Site.Scalar("SELECT count(*) FROM purchaseorder"))
        Assert.Equal("P", Site.Scalar("SELECT itc_status FROM indentline WHERE itn_slno = 5"))
    End Sub

    <Fact>
    Public Sub SaveQuotationReturnsItsSerialAndNumber()
        Dim saved = bll.SaveQuotation(New StoreQuotationDTO With {.SuCode = "S003", .Quodate = Date.Today, .QuoExpiryDate = Date.Today.AddDays(30), .QuoType = "T",
            .StCode = "ST1", .MhCode = "H1", .UserCode = "tester", .DtoDetl = New List(Of StoreQuotationDetlDTO) From {
                New StoreQuotationDetlDTO With {.StrItemCode = "I003", .NumRate = 0.75, .NumQuantity = 20, .StrTaxCode = "T5"}}})
        Assert.Equal({"6", "QT/0006"}, {saved.QuoSlNo, saved.QuNo})
        Assert.Equal({"6 QT/0006 S003"}, Values(bll.GetSingleQuotations("I003").Tables(0), "quc_slno", "qu_no", "su_code"))
    End Sub

    <Fact>
    Public Sub OffersAreTheHospitalsCurrentOnesOfTheItem()
        Assert.Equal({"I001 S001", "I001 S002"}, Values(bll.GetSupplierOffers("H1", "I001", ""), "it_code", "su_code"))
        Assert.Equal({"I002 S003", "I001 S001", "I001 S002"}, Values(bll.GetSupplierOffers("H1", "", ""), "it_code", "su_code"))
        Assert.Empty(Values(bll.GetSupplierOffers("H2", "", ""), "it_code"))
    End Sub
End Class
