Imports System.Collections.Specialized
Imports System.Net
Imports System.Text.RegularExpressions
Imports MySqlConnector
Imports Xunit

' Runs against the site that start.sh serves, and its data base.
Public Class PendingExportLCTests
    ''' <summary>
    ''' The page and the connection string must point at the same database for the inserted rows to
    ''' show up.
    ''' </summary>
    Private Const PageUrl As String = "http://127.0.0.1:8080/PendingExportLC.aspx"
    Private Const ConnectionString As String = "Server=127.0.0.1;Database=helpdesk;User ID=helpdesk;Password=helpdesk"

    Private Shared Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Using connection As New MySqlConnection(ConnectionString)
            connection.Open()
            Dim command As New MySqlCommand(sql, connection)
            For i = 0 To values.Length - 1
                command.Parameters.AddWithValue("@p" & i, values(i))
            Next
            command.ExecuteNonQuery()
            Return CInt(command.LastInsertedId)
        End Using
    End Function

    Private Shared Function AddCredit(ByVal status As Integer, Optional ByVal isImport As Boolean = False) As Integer
        ' A random 20-character LCNo keeps repeated runs from reusing numbers.
        Return Execute("INSERT INTO LC (LCNo, Applicant, Beneficiary, Amount, LCStatus, IsImport) VALUES (@p0, 'Applicant', 'Beneficiary', 1000, @p1, @p2)",
            Guid.NewGuid().ToString("N").Substring(0, 20), status, isImport)
    End Function

    Private Shared Function Listed(ByVal html As String) As List(Of Integer)
        ' Collects LCIDs in page order from the rows' rendered onclick scripts.
        Return Regex.Matches(html, "LCID=(\d+)").Cast(Of Match)().Select(Function(m) CInt(m.Groups(1).Value)).ToList()
    End Function

    <Fact>
    Public Sub ListsPendingExportCreditsInsideThePageMarkup()
        Dim wanted = {AddCredit(1), AddCredit(2), AddCredit(3)}
        Dim closed = AddCredit(4), imported = AddCredit(1, True)
        Dim html = New WebClient().DownloadString(PageUrl)
        Dim ids = Listed(html)
        ' Only ids from this run's first insert onward are compared, so older rows don't matter,
        ' and the order checks ORDER BY LCID.
        Assert.Equal(wanted, ids.Where(Function(id) id >= wanted(0)))
        Assert.DoesNotContain(closed, ids)
        Assert.DoesNotContain(imported, ids)
        ' The onclick text as it is rendered, HTML-encoded, with quotes as &#39; and the ampersand
        ' as &amp;.
        Dim link = html.IndexOf("<tr onclick=""location.href = _page + &#39;&amp;LCID=" & wanted(0) & "&#39;;"">")
        ' The row must sit after the legend and before the closing fieldset.
        Assert.InRange(link, html.IndexOf("<legend>Export LCs in status 1, 2 or 3</legend>") + 1, html.IndexOf("</fieldset>"))
        Assert.Contains("var _page = ""LCApplication.aspx?IsImport=0"";", html)
    End Sub

    <Fact>
    Public Sub PostbackListsByTheSameFilter()
        Dim client As New WebClient()
        ' ViewState is captured before the rows are added, so the postback must list them by the
        ' filter stored in it.
        Dim viewState = Regex.Match(client.DownloadString(PageUrl), "id=""__VIEWSTATE"" value=""([^""]*)""").Groups(1).Value
        Dim added = AddCredit(2), closed = AddCredit(4), imported = AddCredit(2, True)
        Dim form As New NameValueCollection()
        form("__VIEWSTATE") = viewState
        ' Posting __VIEWSTATE makes the request a postback.
        Dim ids = Listed(Text.Encoding.UTF8.GetString(client.UploadValues(PageUrl, form)))
        Assert.Contains(added, ids)
        Assert.DoesNotContain(closed, ids)
        Assert.DoesNotContain(imported, ids)
    End Sub

    <Fact>
    Public Sub ListingErrorShowsAsAnAlert()
        ' Renaming the table makes the query fail, and Finally restores it even if the request
        ' throws.
        Execute("RENAME TABLE LC TO LC_away")
        Dim html As String
        Try
            html = New WebClient().DownloadString(PageUrl)
        Finally
            Execute("RENAME TABLE LC_away TO LC")
        End Try
        Assert.Matches("alert\(""Table \\u0027helpdesk\.LC\\u0027 doesn\\u0027t exist""\);", html)
    End Sub
End Class
