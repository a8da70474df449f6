'''<summary>
'''Stand-in for the program's sign-in, which is not part of this code: served at ~/Login.aspx,
'''it puts ?HoCode=&amp;UserCode=&amp;UserName= into the session, with no password, and goes on to the reports page.
'''</summary>
Public Class SignIn
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        If String.IsNullOrEmpty(context.Request("UserCode")) Then
            context.Response.Write("No user code given: nobody is signed in.")
            Return
        End If
        For Each sKey As String In {"HoCode", "UserCode", "UserName"}
            context.Session(sKey) = context.Request(sKey)
        Next
        context.Response.Redirect("~/EMR/EMRReports.aspx")
    End Sub

End Class
