Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>The lab results business layer. The page's LoadAjax only creates one.</summary>
    Public Class LabResultBLL
    End Class
End Namespace
