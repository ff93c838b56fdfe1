'A signed-in browser on the page of one patient: GET, then post backs with the page's hidden fields, multipart.
Public Class Browser
    Public Const Site As String = "http://localhost:8085"
    Public ReadOnly Client As HttpClient
    Public ReadOnly Url As String
    Public Html As String
    'Hidden fields that the page's script sets, such as hidliId, posted with each post back.
    Public ReadOnly Fields As New Dictionary(Of String, String)

    Public Sub New(ByVal query As String)
        Client = New HttpClient(New HttpClientHandler With {.CookieContainer = New System.Net.CookieContainer()})
        Url = "/EMR/InsuranceFileAttach.aspx?" & query
        Html = Client.GetStringAsync(Site & "/Login.aspx?UserCode=TEST&ReturnUrl=" & Uri.EscapeDataString(Url)).Result
    End Sub

    'Posts the form back as its control target would, with a file and a document date when given.
    Public Function PostBack(ByVal target As String, Optional ByVal fileName As String = Nothing, Optional ByVal content As Byte() = Nothing, Optional ByVal documentDate As String = Nothing) As String
        Dim form As New MultipartFormDataContent()
        For Each field As Match In Regex.Matches(Html, "name=""(__\w+)""[^>]*value=""([^""]*)""")
            If field.Groups(1).Value <> "__EVENTTARGET" Then form.Add(New StringContent(field.Groups(2).Value), field.Groups(1).Value)
        Next
        form.Add(New StringContent(target), "__EVENTTARGET")
        For Each field As KeyValuePair(Of String, String) In Fields
            form.Add(New StringContent(field.Value), field.Key)
        Next
        form.Add(New StringContent(If(documentDate, DateTime.Now.ToString("dd/MM/yyyy"))), "txtDocumentDate")
        If fileName IsNot Nothing Then form.Add(New ByteArrayContent(content), "FileUpload1", fileName)
        Html = Client.PostAsync(Site & Url, form).Result.Content.ReadAsStringAsync().Result
        Return Html
    End Function
End Class
