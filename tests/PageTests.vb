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

End Class
