Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web.Script.Serialization
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The site that ./run.sh test runs, driven as the page's browser does: the sign-in stand-in,
''' postbacks of the fields the page rendered, and page methods. Each one resets the database to
''' the sample data.
''' </summary>
Public Class Site
    Public Const Url As String = "http://127.0.0.1:8080/PharmacyStore/QuotationLinking.aspx"
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False})
    ''' <summary>The page as it was last rendered.</summary>
    Public Property Html As String

    Public Sub New()
        Dim root = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "db", "schema.sql"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Execute("DROP SCHEMA public CASCADE; CREATE SCHEMA public; " & File.ReadAllText(Path.Combine(root, "db", "schema.sql")) & File.ReadAllText(Path.Combine(root, "db", "sample.sql")))
    End Sub

    Public Function SignIn(Optional store As String = "ST1") As HttpResponseMessage
        Send(HttpMethod.Post, "http://127.0.0.1:8080/Login.aspx", New FormUrlEncodedContent(New Dictionary(Of String, String) From {
            {"UserCode", "tester"}, {"StoreCounter", store}, {"HoCode", "H1"}}))
        Return Open()
    End Function

    Public Function Open(Optional query As String = "") As HttpResponseMessage
        Return Send(HttpMethod.Get, Url & query, Nothing)
    End Function

    ''' <summary>Posts the form back as __doPostBack(target) does, with the given fields changed.</summary>
    Public Function PostBack(target As String, Optional changes As Dictionary(Of String, String) = Nothing, Optional query As String = "") As HttpResponseMessage
        Dim fields = FormFields()
        fields("__EVENTTARGET") = target
        fields("__EVENTARGUMENT") = ""
        For Each change In If(changes, New Dictionary(Of String, String))
            fields(change.Key) = change.Value
        Next
        Return Send(HttpMethod.Post, Url & query, New FormUrlEncodedContent(fields))
    End Function

    ''' <summary>The name of a grid row's control: rows count from 0 as rendered first.</summary>
    Public Shared Function RowField(row As Integer, id As String) As String
        Return $"rptQutationLinking$ctl{row + 1:00}${id}"
    End Function

    ''' <summary>Each rendered grid row's text boxes and hidden fields by their IDs.</summary>
    Public Function Rows() As List(Of Dictionary(Of String, String))
        Return FormFields().Where(Function(f) f.Key.StartsWith("rptQutationLinking$")).
            GroupBy(Function(f) f.Key.Split("$"c)(1)).
            Select(Function(g) g.ToDictionary(Function(f) f.Key.Split("$"c)(2), Function(f) f.Value)).ToList()
    End Function

    ''' <summary>The named inputs of form1 that a browser posts, with their values.</summary>
    Public Function FormFields() As Dictionary(Of String, String)
        Dim form = Html.Substring(Html.IndexOf("<form"), Html.IndexOf("</form>") - Html.IndexOf("<form"))
        Dim fields As New Dictionary(Of String, String)
        For Each tag As Match In Regex.Matches(form, "<input\b[^>]*>")
            Dim attributes = Regex.Matches(tag.Value, "([\w$.-]+)=""([^""]*)""").Cast(Of Match)().
                GroupBy(Function(a) a.Groups(1).Value.ToLower()).ToDictionary(Function(g) g.Key, Function(g) WebUtility.HtmlDecode(g.First().Groups(2).Value))
            Dim type = If(attributes.ContainsKey("type"), attributes("type"), "text")
            If Not attributes.ContainsKey("name") OrElse {"button", "submit", "image"}.Contains(type) Then Continue For
            If type = "checkbox" AndAlso Not attributes.ContainsKey("checked") Then Continue For
            fields(attributes("name")) = If(attributes.ContainsKey("value"), attributes("value"), If(type = "checkbox", "on", ""))
        Next
        Return fields
    End Function

    ''' <summary>Calls a page method as the page's script does; returns its answer d.</summary>
    Public Function CallMethod(method As String, arguments As Object) As String
        Dim serializer As New JavaScriptSerializer
        Dim response = client.PostAsync(Url & "/" & method, New StringContent(serializer.Serialize(arguments), Encoding.UTF8, "application/json")).Result
        Return serializer.Deserialize(Of Dictionary(Of String, String))(response.Content.ReadAsStringAsync().Result)("d")
    End Function

    Private Function Send(method As HttpMethod, address As String, content As HttpContent) As HttpResponseMessage
        Dim response = client.SendAsync(New HttpRequestMessage(method, address) With {.Content = content}).Result
        Dim text = response.Content.ReadAsStringAsync().Result
        If response.StatusCode = HttpStatusCode.OK Then Html = text
        Return response
    End Function

    Public Shared Function Scalar(sql As String) As Object
        Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("PharmacyStore").ConnectionString)
            con.Open()
            Return New NpgsqlCommand(sql, con).ExecuteScalar()
        End Using
    End Function

    Public Shared Sub Execute(sql As String)
        Scalar(sql)
    End Sub
End Class
