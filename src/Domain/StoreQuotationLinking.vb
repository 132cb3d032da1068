Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>One indent line linked to a quotation, to be ordered.</summary>
    Public Class StoreQuotationLinking
        Public Property INC_SLNO As String
        ''' <summary>
        ''' Together with StCode and ORC_MHCODE, this is read only from the first entry of each
        ''' supplier group.
        ''' </summary>
        Public Property OR_DATE As Date
        Public Property IN_NO As String
        Public Property INN_RATE As Double
        Public Property IT_CODE As String
        Public Property ORC_MHCODE As String
        Public Property PDN_RATE As Double
        Public Property QU_NO As String
        ''' <summary>
        ''' Written to the order line and also set on the indent line once that line is marked
        ''' ordered.
        ''' </summary>
        Public Property QUC_SLNO As String
        ''' <summary>
        ''' Entries are grouped by this code, one purchase order per code. An empty code is stored
        ''' as null on the order and on the indent line.
        ''' </summary>
        Public Property SU_CODE As String
        Public Property StCode As String
        Public Property OrderQty As Double
        Public Property InnQty As Double
        Public Property IndDate As Date
        ''' <summary>
        ''' The only key used to find the indent line to mark ordered; the save fails unless exactly
        ''' one pending line has it.
        ''' </summary>
        Public Property ITN_SLNO As Integer
        Public Property ORN_MANUAL As Integer
        Public Property ITN_QOH As Double
        Public Property ITN_REMAXLVL As Double
        Public Property ITN_REMEDLVL As Double
        Public Property ITN_REMINLVL As Double
        Public Property ITN_REORDERQTY As Double
        Public Property PHA_STOCK As Double
        Public Property ORNfree As Double
    End Class
End Namespace
