''' <summary>
''' The page as a user meets it, through the running site.
''' </summary>
Public Class PageTests
    Private Shared ReadOnly PageUrl As String = Environment.GetEnvironmentVariable("SITE_URL")
    Private Shared ReadOnly Client As New HttpClient()

    <Fact>
    Public Sub PageOpensWithItsForm()
        Dim Response As HttpResponseMessage = Client.GetAsync(PageUrl).Result
        Dim Html As String = Response.Content.ReadAsStringAsync().Result
        Assert.Equal(200, CInt(Response.StatusCode))
        Assert.Matches("<input type=""text"" name=""txtfrom"" id=""txtfrom""", Html)
        Assert.Matches("<input type=""text"" name=""txtto"" id=""txtto""", Html)
        Assert.Matches("<input type=""submit"" name=""butsearch"" value=""Search \[Alt\+R\]""", Html)
        Assert.Matches("<input type=""submit"" name=""btnClear"" value=""Clear \[Alt\+C\]""", Html)
    End Sub

    <Fact>
    Public Sub EveryStylesheetScriptAndThePlaceholderImageIsServed()
        Dim Html As String = Client.GetStringAsync(PageUrl).Result
        Dim Urls As New List(Of String) From {"../Img/nophoto.png"}
        For Each Found As Match In Regex.Matches(Html, "<(?:link href|script src)=""(\.\./[^""]+)""")
            Urls.Add(Found.Groups(1).Value)
        Next
        Assert.Equal(10, Urls.Count)
        For Each Url As String In Urls
            Dim Response As HttpResponseMessage = Client.GetAsync(New Uri(New Uri(PageUrl), Url)).Result
            Assert.True(Response.IsSuccessStatusCode, Url & " answered " & CInt(Response.StatusCode))
        Next
    End Sub

End Class
