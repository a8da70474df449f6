Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text

Partial Class EMR_EMRReports
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The session check and menu build run only on the first request, not on postbacks.
        If Not IsPostBack Then
            Dim objGen As New GenFunction
            objGen.CheckSession()
            LoadMenu()
        End If
    End Sub

    Private Sub LoadMenu()
        Dim objMenu As New Cylaza.Sysatro.CAS.Domain.MenuBLL
        Dim dtMenu As New DataTable
        Dim iPrevGroup As Integer
        Dim sb As New StringBuilder
        Dim sHref As String = ""
        Try
            dtMenu = objMenu.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "WE", "R", "")
            ' Rows are grouped in the order returned. A group opens whenever MenuGroupId changes,
            ' so rows of one group must be consecutive. Ids 3, 3, 5, 3 would produce two separate
            ' blocks for group 3.
            For Each row As DataRow In dtMenu.Select()
                If iPrevGroup <> row("MenuGroupId") Then '=================== New Menugroup
                    ' iPrevGroup starts at 0, so there is nothing to close before the first group.
                    If iPrevGroup > 0 Then
                        '============= close the previous group
                        sb.AppendLine("</div></div>")
                    End If

                    sb.AppendLine("<div class='divMenuGroup'>" & "<label>" & row("MenuGroup") & "</label> " & "<div class='divMenus LGBorder LGShadow'>")
                End If

                ' Picks the separator from the existing URL. For example, "Rpt.aspx?x=1" with
                ' MenuId 12, ReportCode 0, MenuGroupId 4 and Module M becomes
                ' "Rpt.aspx?x=1&Nsubmenuid=12&Submenuid=4&Module=M".
                If row("MenuUrl").ToString.IndexOf("?") > -1 Then
                    sHref = row("MenuUrl") & "&"
                Else
                    sHref = row("MenuUrl") & "?"
                End If
                sHref = sHref & "Nsubmenuid=" & row("MenuId")

                ' Code is appended only for a positive ReportCode.
                If row("ReportCode") > 0 Then
                    sHref = sHref & "&Code=" & row("ReportCode")
                End If

                sHref = sHref & "&Submenuid=" & row("MenuGroupId")
                sHref = sHref & "&Module=" & row("Module")

                '================ Show the MenuName
                sb.AppendLine("<div id='" & row("MenuId") & "' class='SMenu'>" & _
                "<a href='" & sHref & "' target='frmReports' class='menulink' Title='" & row("MenuName") & "' style='width:90%;text-decoration: none;'>" & _
                Mid(row("MenuName").ToString, 1, 38) & " </a></div>")
                iPrevGroup = row("MenuGroupId")
            Next
            ' Closes the last open group, since the loop only closes a group when the next one
            ' starts.
            If iPrevGroup > 0 Then
                '============= close the previous group
                sb.AppendLine("</div></div>")
            End If

            ' An empty table shows a no-rights message instead of the menu.
            If dtMenu.Rows.Count > 0 Then
                Me.divReportMenu.InnerHtml = sb.ToString
            Else
                Me.divReportMenu.InnerHtml = "<div style='margin-top:10px;padding-left:10px;font-size:12px;'>There is no menu available for you. You have no rights !<div>"
            End If
        Catch ex As Exception
            ' On failure the error is logged with the method name and raw URL, and a client-side
            ' ShowError call is queued.
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Load Menu.');")
        End Try

    End Sub

    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ' The key combines the current second with a random suffix, so several scripts registered
        ' in one request are unlikely to collide. True makes the script manager add the script
        ' tags.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, Date.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub

End Class
