Imports System.IO
Imports System.Net.Http
Imports Xunit

' Runs against the site that start.sh serves.
Public Class PageTests
    Const PageUrl As String = "http://127.0.0.1:8080/Pharmacy/PharmacyHome.aspx"

    Private Shared Function ExpiredEntries() As Integer
        Dim log As String = Path.Combine(AppContext.BaseDirectory, "../../../../src/App_Data/ErrorLog.txt")
        If Not File.Exists(log) Then Return 0
        ' Counts expired-session entries by splitting the log on their message text. n matches
        ' give n+1 pieces, so one is subtracted, and a missing log counts as zero.
        Return File.ReadAllText(log).Split("Page_Load , Exception: Session has expired.").Length - 1
    End Function

    <Fact>
    Public Sub PageShowsTodayInScriptAndFields()
        Dim html As String = New HttpClient().GetStringAsync(PageUrl).Result
        Dim shortDate As String = Today.ToString("dd/MM/yyyy")
        Assert.Contains("$('#lblDate').text('" & Today.ToString("dd MMM yyyy") & "');", html)
        Assert.Contains("$('#txtSelectedDate').val('" & shortDate & "');", html)
        Assert.Contains("value='" & shortDate & "' />", html)
        Assert.Contains("id=""ctl00_DoctorContentPlaceHolder_hdnScreen"" type=""hidden""", html)
        Assert.Contains("Processing.. Please Wait...", html)
    End Sub

    <Fact>
    Public Sub ExpiredSessionIsLoggedAndPageStillRenders()
        Dim before As Integer = ExpiredEntries()
        ' Cookie handling is off so the handwritten header goes out unchanged. The made-up id has
        ' no live session, so the server starts a new one while the cookie is present, which is
        ' the expired case.
        Dim client As New HttpClient(New HttpClientHandler With {.UseCookies = False})
        client.DefaultRequestHeaders.Add("Cookie", "ASP.NET_SessionId=ABCDEFGHIJKLMNOPQRSTUVWX")
        ' A 200 shows the error is logged instead of failing the request.
        Assert.Equal(200, CInt(client.GetAsync(PageUrl).Result.StatusCode))
        Assert.Equal(before + 1, ExpiredEntries())
    End Sub

    <Fact>
    Public Sub FirstVisitAndLiveSessionAreNotLogged()
        Dim before As Integer = ExpiredEntries()
        Dim client As New HttpClient()
        ' The first request has no cookie. The second returns the cookie the server just set, so
        ' neither counts as expired.
        client.GetStringAsync(PageUrl).Wait()
        client.GetStringAsync(PageUrl).Wait()
        Assert.Equal(before, ExpiredEntries())
    End Sub
End Class
