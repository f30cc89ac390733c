''' <summary>
''' The page as a user meets it: opened, searched and cleared through the running site, as the browser's
''' UpdatePanel posts back.
''' </summary>
Public Class PageTests
    Implements IClassFixture(Of Patients)

    ''' <summary>
    ''' Relative paths found in the page are resolved against this address, so it must name the page
    ''' itself and not only the site.
    ''' </summary>
    Private Shared ReadOnly PageUrl As String = Environment.GetEnvironmentVariable("SITE_URL")
    Private Shared ReadOnly Client As New HttpClient()

    <Fact>
    Public Sub PageOpensWithItsForm()
        Dim Response As HttpResponseMessage = Client.GetAsync(PageUrl).Result
        Dim Html As String = Response.Content.ReadAsStringAsync().Result
        Assert.Equal(200, CInt(Response.StatusCode))
        ' Assert.Matches reads its first argument as a regular expression, which is why the
        ' brackets and plus signs in the button captions are escaped.
        Assert.Matches("<input type=""text"" name=""txtfrom"" id=""txtfrom""", Html)
        Assert.Matches("<input type=""text"" name=""txtto"" id=""txtto""", Html)
        Assert.Matches("<input type=""submit"" name=""butsearch"" value=""Search \[Alt\+R\]""", Html)
        Assert.Matches("<input type=""submit"" name=""btnClear"" value=""Clear \[Alt\+C\]""", Html)
    End Sub

    <Fact>
    Public Sub EveryStylesheetScriptAndThePlaceholderImageIsServed()
        Dim Html As String = Client.GetStringAsync(PageUrl).Result
        ' The placeholder image is not linked by a link or script tag, so it is added by hand; the
        ' regex below only catches href or src values that start with "../".
        Dim Urls As New List(Of String) From {"../Img/nophoto.png"}
        For Each Found As Match In Regex.Matches(Html, "<(?:link href|script src)=""(\.\./[^""]+)""")
            Urls.Add(Found.Groups(1).Value)
        Next
        ' Ten means the placeholder plus nine stylesheets and scripts; adding or removing one on
        ' the page changes this count.
        Assert.Equal(10, Urls.Count)
        For Each Url As String In Urls
            Dim Response As HttpResponseMessage = Client.GetAsync(New Uri(New Uri(PageUrl), Url)).Result
            Assert.True(Response.IsSuccessStatusCode, Url & " answered " & CInt(Response.StatusCode))
        Next
    End Sub

    <Fact>
    Public Sub SearchListsThePatientsDischargedFromTheStartOfFromToTheEndOfTo()
        ' Dates are day/month/year, so the range is 5 to 9 March 2031. T-IP1 leaves at 10:30 on
        ' the 5th and T-IP2 at 23:59 on the 9th. T-IP4 leaves at 23:59:59 on the 4th and T-IP3 at
        ' 00:00:00 on the 10th, each one second outside the range, so exactly two rows must come
        ' back.
        Dim Rows As List(Of String) = ListedRows(PostBack("butsearch", "05/03/2031", "09/03/2031"))
        Assert.Equal(2, Rows.Count)
        Assert.Matches("<td>1</td>\s+<td >\s+01/03/2031 09:15 AM\s+<input name=""[^""]+"" id=""[^""]+"" type=""hidden"" value=""T-IP1"" />\s+</td>\s+<td >\s+05/03/2031 10:30 AM\s+</td>", Rows(0))
        Assert.Matches(">T-P1</span>[\s\S]*>Mr. Test One</span>[\s\S]*>Dr. Test</span>[\s\S]*>T-B1</span>[\s\S]*>Test Ward</span>[\s\S]*>Patient</span>", Rows(0))
        ' T-IP2 is seeded without a bed, and its row is expected to show the placeholder image in
        ' place of a photo.
        Assert.Matches("<td>2</td>[\s\S]*value=""T-IP2""[\s\S]*09/03/2031 11:59 PM[\s\S]*>T-P2</span>[\s\S]*src='../Img/nophoto.png'[\s\S]*>Mrs. Test Two</span>", Rows(1))
    End Sub

    <Fact>
    Public Sub TheDatePickersFormOfADateGivesTheSameRows()
        Assert.Equal(ListedRows(PostBack("butsearch", "05/03/2031", "09/03/2031")),
                     ListedRows(PostBack("butsearch", "05/March/2031", "09/March/2031")))
    End Sub

    <Fact>
    Public Sub ClearEmptiesFromToAndTheList()
        ' Clear is posted with both dates filled in, so the empty inputs and empty list show that
        ' the handler reset them.
        Dim Panel As String = PostBack("btnClear", "05/03/2031", "09/03/2031")
        Assert.Matches("<input type=""text"" name=""txtfrom"" id=""txtfrom""", Panel)
        Assert.Matches("<input type=""text"" name=""txtto"" id=""txtto""", Panel)
        Assert.Empty(ListedRows(Panel))
    End Sub

    <Fact>
    Public Sub AnEmptyFromListsNothingWithoutAnError()
        Dim Panel As String = PostBack("butsearch", "", "09/03/2031")
        ' A partial-render reply is a run of length|type|id|content| entries, and the first must
        ' be the panel's own update.
        Assert.Matches("^\d+\|updatePanel\|UpdatePanel1\|", Panel)
        Assert.DoesNotContain("|error|", Panel)
        Assert.Empty(ListedRows(Panel))
    End Sub

    ''' <summary>Opens the page, then posts From and To back with a click of the button, as an async postback.</summary>
    Private Shared Function PostBack(ByVal Button As String, ByVal FromText As String, ByVal ToText As String) As String
        ' Each postback fetches the page again to get a current __VIEWSTATE and __EVENTVALIDATION;
        ' event validation rejects a post whose button value or state the page did not render.
        Dim Html As String = Client.GetStringAsync(PageUrl).Result
        ' ScriptManager1 carries "panel|control", which tells the server which control caused the
        ' async postback.
        Dim Fields As New Dictionary(Of String, String) From {
            {"ScriptManager1", "UpdatePanel1|" & Button}, {"__ASYNCPOST", "true"}, {"__EVENTTARGET", ""}, {"__EVENTARGUMENT", ""},
            {"txtfrom", FromText}, {"txtto", ToText}, {Button, Regex.Match(Html, "name=""" & Button & """ value=""([^""]*)""").Groups(1).Value}}
        For Each Name As String In {"__VIEWSTATE", "__EVENTVALIDATION"}
            ' A field missing from the page yields an empty string here, not an error.
            Fields(Name) = Regex.Match(Html, "name=""" & Name & """ id=""" & Name & """ value=""([^""]*)""").Groups(1).Value
        Next
        Dim Request As New HttpRequestMessage(HttpMethod.Post, PageUrl) With {.Content = New FormUrlEncodedContent(Fields)}
        ' Without this header the server answers with the whole page rather than the panel delta.
        Request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Dim Response As HttpResponseMessage = Client.SendAsync(Request).Result
        Assert.Equal(200, CInt(Response.StatusCode))
        Return Response.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>The rows that the list holds: each must stand in the tblpatlist table, after its header.</summary>
    Private Shared Function ListedRows(ByVal Panel As String) As List(Of String)
        Dim Rows As New List(Of String)
        ' The two spaces before class match the page's markup exactly; the lazy match stops each
        ' row at its own closing tag.
        For Each Row As Match In Regex.Matches(Panel, "<tr  class=""Selectedrow"" >([\s\S]*?)</tr>")
            Rows.Add(Row.Groups(1).Value)
        Next
        ' Only checked when rows exist: the rows must follow the header directly, with nothing
        ' between them and the table's end.
        If Rows.Count > 0 Then Assert.Matches("<table id=""tblpatlist""[^>]*>\s+<thead>[\s\S]*</thead>\s+(<tr  class=""Selectedrow"" >[\s\S]*?</tr>\s+)+</table>", Panel)
        Return Rows
    End Function

End Class

''' <summary>
''' Patients put into the SQL Server stand-in's database file, discharged on and around the days that the tests
''' search: 05/03/2031 to 09/03/2031 holds T-IP1 and T-IP2; T-IP3 and T-IP4 leave a second outside it.
''' </summary>
Public Class Patients

    ''' <summary>
    ''' xUnit builds this fixture once for PageTests, before its tests run, against the file named
    ''' by DATABASE.
    ''' </summary>
    Public Sub New()
        Using Con As New SqliteConnection("Data Source=" & Environment.GetEnvironmentVariable("DATABASE"))
            Con.Open()
            ' INSERT OR REPLACE replaces a row that clashes with a unique key, so seeding the same
            ' file again does not fail on those keys.
            Run(Con, "INSERT OR REPLACE INTO Doctor VALUES (@p0, @p1)", "T-D1", "Dr.. Test")
            Run(Con, "INSERT OR REPLACE INTO Bed VALUES (@p0, @p1, @p2)", "T-B1", "Test Ward", "Patient")
            ' Each stay holds, in order: inpatient number, patient number, title, name, doctor,
            ' bed, admitted and discharged; DBNull stores NULL for a missing doctor or bed.
            Dim Stays As Object()() = {
                New Object() {"T-IP1", "T-P1", "Mr.", "Test One", "T-D1", "T-B1", "2031-03-01 09:15:00", "2031-03-05 10:30:00"},
                New Object() {"T-IP2", "T-P2", "Mrs.", "Test Two", "T-D1", DBNull.Value, "2031-03-02 14:00:00", "2031-03-09 23:59:00"},
                New Object() {"T-IP3", "T-P3", "Mr.", "Test Three", DBNull.Value, DBNull.Value, "2031-03-03 08:00:00", "2031-03-10 00:00:00"},
                New Object() {"T-IP4", "T-P4", "Ms.", "Test Four", DBNull.Value, DBNull.Value, "2031-03-01 08:00:00", "2031-03-04 23:59:59"}}
            For Each Stay As Object() In Stays
                Run(Con, "INSERT OR REPLACE INTO Patient (PT_NO, SAC_ALIAS, PTC_PTNAME) VALUES (@p0, @p1, @p2)", Stay(1), Stay(2), Stay(3))
                ' The values are matched to InPatient's columns by position, so they must follow
                ' the table's declared column order.
                Run(Con, "INSERT OR REPLACE INTO InPatient VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", Stay(0), Stay(1), Stay(4), Stay(5), Stay(6), Stay(7))
            Next
        End Using
    End Sub

    Private Shared Sub Run(ByVal Con As SqliteConnection, ByVal Sql As String, ByVal ParamArray Values As Object())
        Using Cmd As SqliteCommand = Con.CreateCommand()
            Cmd.CommandText = Sql
            For I As Integer = 0 To Values.Length - 1
                ' The names @p0, @p1 and so on match the placeholders in the statement by position
                ' in the argument list.
                Cmd.Parameters.AddWithValue("@p" & I, Values(I))
            Next
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
