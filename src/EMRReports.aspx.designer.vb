Partial Public Class EMR_EMRReports

    '''<summary>
    '''divReportMenu control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divReportMenu As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
