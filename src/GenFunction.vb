Public Class GenFunction

    '''<summary>Sends a visitor with no signed-in user to the sign-in page.</summary>
    Public Sub CheckSession()
        If HttpContext.Current.Session("UserCode") Is Nothing Then
            HttpContext.Current.Response.Redirect("~/Login.aspx", True)
        End If
    End Sub

    '''<summary>Appends the message and exception to App_Data/Log.txt, which the host does not serve.</summary>
    Public Sub AddToLogFile(ByVal sMessage As String, ByVal ex As Exception, ByVal sFormName As String, ByVal sUserCode As String)
        Dim sFile As String = HttpContext.Current.Server.MapPath("~/App_Data/Log.txt")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(sFile))
        IO.File.AppendAllText(sFile, Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & sMessage & vbCrLf & ex.ToString & vbCrLf)
    End Sub

End Class
