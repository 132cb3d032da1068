Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>One item line of a StoreQuotationDTO.</summary>
    Public Class StoreQuotationDetlDTO
        Public Property StrItemCode As String
        Public Property NumRate As Double
        Public Property NumDiscAmount As Double
        Public Property NumDiscpercent As Double
        Public Property StrTaxCode As String
        Public Property NumQuantity As Double
        Public Property NumFreeQuantity As Double
        Public Property NumNetAmount As Double
        ''' <summary>M: tax on MRP; P: tax on purchase rate.</summary>
        Public Property CharTaxOnMRP As String
        Public Property NumTaxAmount As Double
        Public Property NumMrp As Double
    End Class
End Namespace
