'''<summary>The reports page as the host serves it (start.sh running), on rows that each test puts in.</summary>
Public Class ReportsTests

    ''' <summary>
    ''' This is where start.sh serves the site. The database is reached separately, on port 3307.
    ''' </summary>
    Private Const Site As String = "http://127.0.0.1:8080/"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with ids of 900 and above
    ''' cleared and with groups 901 Clinical and 902 Billing in place. Rights are deleted before
    ''' menus, and menus before groups.
    ''' </summary>
    Public Sub New()
        Exec("DELETE FROM UserMenuRight WHERE MenuId >= 900; DELETE FROM Menu WHERE MenuId >= 900; DELETE FROM MenuGroup WHERE MenuGroupId >= 900")
        Exec("INSERT INTO MenuGroup VALUES (@0, 'Clinical'), (@1, 'Billing')", 901, 902)
    End Sub

    Private Shared Sub Exec(ByVal sSql As String, ParamArray values() As Object)
        Using con As New MySqlConnection("Server=127.0.0.1;Port=3307;Database=emr;User ID=emr;Password=emr")
            con.Open()
            Dim cmd As New MySqlCommand(sSql, con)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@" & i, values(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The defaults, app WE and type R, are the pair the reports page lists. The name is Menu plus
    ''' the id, and the module is always Lab.
    ''' </summary>
    Private Shared Sub AddMenu(ByVal iMenuId As Integer, ByVal iGroupId As Integer, ByVal sUrl As String, ByVal iReportCode As Integer, Optional ByVal sApp As String = "WE", Optional ByVal sType As String = "R")
        Exec("INSERT INTO Menu VALUES (@0, @1, @2, @3, @4, 'Lab', @5, @6)", iMenuId, iGroupId, "Menu" & iMenuId, sUrl, iReportCode, sApp, sType)
    End Sub

    Private Shared Sub Grant(ByVal sHoCode As String, ByVal sUserCode As String, ByVal iMenuId As Integer)
        Exec("INSERT INTO UserMenuRight VALUES (@0, @1, @2)", sHoCode, sUserCode, iMenuId)
    End Sub

    '''<summary>Signs in through the sign-in stand-in, which goes on to the reports page.</summary>
    Private Shared Function SignedInPage(ByVal sUserCode As String, Optional ByVal sQuery As String = "") As String
        ' The cookie container carries the session cookie from the sign-in request to the reports
        ' request; without it the second call is sent back to sign-in.
        Dim client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
        client.GetStringAsync(Site & "Login.aspx?HoCode=HO1&UserName=Ann&UserCode=" & sUserCode).Wait()
        Return client.GetStringAsync(Site & "EMR/EMRReports.aspx" & sQuery).Result
    End Function

    ''' <summary>
    ''' Counts non-overlapping occurrences: for text abcab and part ab, (5 - 1) \ 2 = 2.
    ''' </summary>
    Private Shared Function Count(ByVal sText As String, ByVal sPart As String) As Integer
        Return (sText.Length - sText.Replace(sPart, "").Length) \ sPart.Length
    End Function

    <Fact>
    Public Sub SignedInUserSeesEachMenuOnceInItsGroup()
        AddMenu(911, 901, "R/Visits.aspx", 5)
        AddMenu(912, 901, "R/Labs.aspx?x=1", 0)
        AddMenu(921, 902, "R/Bills.aspx", 0)
        ' Rights are granted out of id order, so the grouping on the page must come from the
        ' query's ordering.
        For Each iMenuId As Integer In {921, 911, 912}
            Grant("HO1", "T1", iMenuId)
        Next
        Dim sPage As String = SignedInPage("T1")
        Assert.Equal(1, Count(sPage, "<label>Clinical</label>"))
        Assert.Equal(1, Count(sPage, "<label>Billing</label>"))
        ' Report code 5 adds Code=5, code 0 adds nothing, and a URL that already has a query gets
        ' & rather than ?.
        Assert.Equal(1, Count(sPage, "href='R/Visits.aspx?Nsubmenuid=911&Code=5&Submenuid=901&Module=Lab' target='frmReports'"))
        Assert.Equal(1, Count(sPage, "href='R/Labs.aspx?x=1&Nsubmenuid=912&Submenuid=901&Module=Lab' target='frmReports'"))
        Assert.Equal(1, Count(sPage, "href='R/Bills.aspx?Nsubmenuid=921&Submenuid=902&Module=Lab' target='frmReports'"))
        Assert.Contains("name=""frmReports""", sPage)
    End Sub

    <Fact>
    Public Sub MenuHoldsOnlyThisUsersRightsAtThisHeadOfficeForWEAndR()
        ' Each menu after 911 breaks exactly one condition: another app, another type, another
        ' head office or another user.
        AddMenu(911, 901, "R/Mine.aspx", 0)
        AddMenu(912, 901, "R/OtherApp.aspx", 0, "WX")
        AddMenu(913, 901, "R/OtherType.aspx", 0, "WE", "Q")
        AddMenu(914, 901, "R/OtherOffice.aspx", 0)
        AddMenu(915, 901, "R/OtherUser.aspx", 0)
        For Each iMenuId As Integer In {911, 912, 913}
            Grant("HO1", "T2", iMenuId)
        Next
        Grant("HO2", "T2", 914)
        Grant("HO1", "T3", 915)
        Dim sPage As String = SignedInPage("T2")
        Assert.Contains("R/Mine.aspx", sPage)
        Assert.DoesNotContain("R/Other", sPage)
    End Sub

    <Fact>
    Public Sub UserWithNoRightsIsToldSo()
        Assert.Contains("There is no menu available for you. You have no rights !", SignedInPage("T4"))
    End Sub

    <Fact>
    Public Sub VisitorWhoHasNotSignedInIsSentToSignIn()
        ' Automatic redirects are off so that the 302 and its Location header can be checked.
        Dim client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False})
        Dim response As HttpResponseMessage = client.GetAsync(Site & "EMR/EMRReports.aspx").Result
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.Equal("/Login.aspx", response.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub UnreadableMenuShowsErrorAndIsLogged()
        Dim sMark As String = Guid.NewGuid.ToString("N")
        ' Renaming Menu makes the menu query fail. The Finally puts the table back even if the
        ' request throws. The unique query string picks out this run's log entry.
        Exec("RENAME TABLE Menu TO MenuGone")
        Dim sPage As String
        Try
            sPage = SignedInPage("T1", "?" & sMark)
        Finally
            Exec("RENAME TABLE MenuGone TO Menu")
        End Try
        Assert.Contains("ShowError('Error','Failed to Load Menu.');", sPage)
        ' The log is read from src/App_Data, four levels up from the test output folder.
        Dim sLog As String = IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../src/App_Data/Log.txt"))
        Assert.Contains("Method : LoadMenu , Exception: Table 'emr.Menu' doesn't exist Exception Path : /EMR/EMRReports.aspx?" & sMark, sLog)
    End Sub

End Class
