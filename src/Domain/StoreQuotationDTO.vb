Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>A supplier quotation with its lines.</summary>
    Public Class StoreQuotationDTO
        ''' <summary>
        ''' Quodate and QuoExpiryDate set the validity window: quotation queries match a day lying
        ''' between them, both ends included.
        ''' </summary>
        Public Property Quodate As Date
        ''' <summary>
        ''' Written as given by SaveQuotation, unlike the tax code, which is stored as null when
        ''' empty.
        ''' </summary>
        Public Property SuCode As String
        Public Property QuoType As String
        Public Property QuoExpiryDate As Date
        Public Property UserCode As String
        Public Property MhCode As String
        Public Property StCode As String
        Public Property TotalAmount As Double
        ''' <summary>
        ''' Each element becomes one quotationline under the new serial.
        ''' </summary>
        Public Property DtoDetl As List(Of StoreQuotationDetlDTO)
        ''' <summary>Set by SaveQuotation.</summary>
        Public Property QuoSlNo As String
        ''' <summary>Set by SaveQuotation.</summary>
        Public Property QuNo As String
    End Class
End Namespace
