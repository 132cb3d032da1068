Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>The store's quotation parameters and its hospital's inventory decimals.</summary>
    Public Class StoreParameterDto
        ''' <summary>Y: the store links supplier offers instead of quotations.</summary>
        Public Property PSC_QUOTBASEDONOFFERITEM As String
        ''' <summary>N: supplier quotations; S: supplier and manufacturer quotations; Y: manufacturer-wise.</summary>
        Public Property PSN_QUOTMANUFWISE As String
        Public Property HON_INVENTORYDECIMAL As Integer
    End Class
End Namespace
