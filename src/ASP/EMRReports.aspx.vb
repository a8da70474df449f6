Namespace ASP
''' <summary>
''' Concrete page type served for ~/EMR/EMRReports.aspx. It inherits EMR_EMRReports, so the
''' divReportMenu field set below is the same field that LoadMenu fills. IRequiresSessionState gives
''' the page read-write session state, which LoadMenu's Session lookups depend on.
''' </summary>
<Global.System.Runtime.CompilerServices.CompilerGlobalScopeAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("vbc", "4.0.30319.1"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Public Class emr_emrreports_aspx
    Inherits Global.EMR_EMRReports
    Implements Global.System.Web.SessionState.IRequiresSessionState
    
    ''' <summary>
    ''' Shared by every instance of the page. The first constructor run sets it, and later instances
    ''' then skip reading the resource and building the dependency list.
    ''' </summary>
    Private Shared __initialized As Boolean
    
    ''' <summary>
    ''' Holds the page's string resource block. The Masterhead literal reads its 1949 characters
    ''' from offset 0 of this block.
    ''' </summary>
    Private Shared __stringResource As Object
    
    ''' <summary>
    ''' Wrapped dependency list, built once and attached to each instance in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.AppRelativeVirtualPath = "~/EMR/EMRReports.aspx"
        If Global.ASP.emr_emrreports_aspx.__initialized = false Then
            Global.ASP.emr_emrreports_aspx.__stringResource = Me.ReadStringResource
            ' A bound of 7 gives eight slots, indices 0 to 7, one per file below. Adding a
            ' dependency means raising the bound as well.
            Dim dependencies(7) As String
            dependencies(0) = "~/EMR/EMRReports.aspx"
            dependencies(1) = "~/EMR/DoctorHome.master"
            dependencies(2) = "~/EMR/DoctorHome.master.vb"
            dependencies(3) = "~/UIComponents/Alerts.ascx"
            dependencies(4) = "~/UIComponents/Alerts.ascx.vb"
            dependencies(5) = "~/UIComponents/ToolBar.ascx"
            dependencies(6) = "~/UIComponents/ToolBar.ascx.vb"
            dependencies(7) = "~/EMR/EMRReports.aspx.vb"
            Global.ASP.emr_emrreports_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' The flag is set only after both shared fields are filled, so the next instance finds
            ' them ready.
            Global.ASP.emr_emrreports_aspx.__initialized = true
        End If
    End Sub
    
    ''' <summary>
    ''' Returning false turns off name-based event wiring. Page_Load still runs because the
    ''' code-behind attaches it with Handles Me.Load.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return false
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControlContent1(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl,Global.System.Web.UI.IParserAccessor)
        ' The whole Masterhead content is one literal whose text comes from the string resource.
        ' That resource pointer must already be set, which FrameworkInitialize does before
        ' building the tree.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1949, true))
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControldivReportMenu() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __parser As Global.System.Web.UI.IParserAccessor
        
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        ' The div is stored in the inherited field before it is returned, so LoadMenu can later
        ' replace its two line breaks of static content by setting InnerHtml.
        Me.divReportMenu = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "divReportMenu"
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "ac-container")
        CType(__ctrl,Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:99%;margin:2px;")
        __parser = CType(__ctrl,Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)))
        Return __ctrl
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControlContent2(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl,Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)))
        __parser.AddParsedSubObject(Me.__BuildControldivReportMenu)
        ' The iframe named frmReports is the target of every menu link LoadMenu writes, so a
        ' chosen report opens inside this page.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<iframe id=""frmReports"" name=""frmReports"" style=""width:99%;height:73%;"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "</iframe>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)))
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControlTree(ByVal __ctrl As Global.ASP.emr_emrreports_aspx)
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl,Global.System.Web.UI.IParserAccessor)
        __ctrl.Title = ""
        ' The master page is set before the content templates are added, so "Masterhead" and
        ' "DoctorContentPlaceHolder" map onto that master's placeholders. Each template's controls
        ' are built through its delegate when the master instantiates it.
        __ctrl.MasterPageFile = "~/EMR/DoctorHome.master"
        Me.InitializeCulture
        Me.AddContentTemplate("Masterhead", New Global.System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControlContent1))
        Me.AddContentTemplate("DoctorContentPlaceHolder", New Global.System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControlContent2))
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)))
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)))
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize
        ' This must come before __BuildControlTree, because the Masterhead literal reads from the
        ' resource at offset 0.
        Me.SetStringResourcePointer(Global.ASP.emr_emrreports_aspx.__stringResource, 0)
        Me.__BuildControlTree(Me)
        ' Registers all eight files as dependencies of the page.
        Me.AddWrappedFileDependencies(Global.ASP.emr_emrreports_aspx.__fileDependencies)
        ' Turns on request validation for the form, query string and cookie values this request
        ' reads afterwards.
        Me.Request.ValidateInput
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function GetTypeHashCode() As Integer
        Return 1071064968
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Sub ProcessRequest(ByVal context As Global.System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
Namespace __ASP
<Global.System.Runtime.CompilerServices.CompilerGlobalScopeAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("vbc", "4.0.30319.1")>  _
Friend Class FastObjectFactory_app_web_emrreports_aspx_24f97c27
    
    ''' <summary>
    ''' The private constructor means the class is only reached through its shared factory method.
    ''' </summary>
    Private Sub New()
    End Sub
    
    Public Shared Function [Create_ASP_emr_emrreports_aspx]() As Global.System.Object
        ' Uses the page's parameterless constructor, so the first call also performs the one-time
        ' shared setup.
        Return New Global.ASP.emr_emrreports_aspx
    End Function
End Class
End Namespace
