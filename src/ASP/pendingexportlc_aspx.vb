' Builds and configures the request handler for the pending export LC page. The constructor fills
' three shared fields once, guarded by __initialized: a string resource and a wrapped list of the
' files the page depends on. FrameworkInitialize then points the page at that resource, builds the
' control tree, registers the dependencies and turns on request validation. The tree sets the
' master page and theme and supplies one content template for CPH_HelpDesk. That template adds a
' resource-backed literal, the trade finance grid and closing markup with a script variable.
Imports System.Web.UI

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class pendingexportlc_aspx
        Inherits Global.PendingExportLC

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/PendingExportLC.aspx"
            ' Only the first construction fills the shared fields; every later instance reuses
            ' them.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies As String() = New String(9) {}
                dependencies(0) = "~/UserControls/TradeFinanceGrid.ascx.vb"
                dependencies(1) = "~/UserControls/VerticalMenu.ascx"
                dependencies(2) = "~/PendingExportLC.aspx"
                dependencies(3) = "~/HelpDesk.master"
                dependencies(4) = "~/UserControls/HorizontalMenu.ascx"
                dependencies(5) = "~/UserControls/TradeFinanceGrid.ascx"
                dependencies(6) = "~/UserControls/HorizontalMenu.ascx.vb"
                dependencies(7) = "~/UserControls/VerticalMenu.ascx.vb"
                dependencies(8) = "~/HelpDesk.master.vb"
                dependencies(9) = "~/PendingExportLC.aspx.vb"
                ' The wrapped list is kept for AddWrappedFileDependencies in FrameworkInitialize,
                ' which attaches these files to the page.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' Returning False turns off name-based event wiring, so Page_Load runs only
                ' through its Handles Me.Load clause.
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControluxPendigExportLC() As usercontrols_tradefinancegrid_ascx
            Dim gridControl As New usercontrols_tradefinancegrid_ascx()
            ' The field is set before the control is initialized so that the code-behind's
            ' WithEvents field refers to this grid when Page_Load sets its properties.
            Me.uxPendigExportLC = gridControl
            gridControl.InitializeAsUserControl(Me.Page)
            gridControl.ID = "uxPendigExportLC"
            Return gridControl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(ByVal __ctrl As System.Web.UI.Control)
            Dim parser As IParserAccessor = __ctrl
            ' The leading markup is read from the shared string resource, starting at offset 0 and
            ' 388 characters long, rather than held inline.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 388, True))
            parser.AddParsedSubObject(Me.__BuildControluxPendigExportLC())
            ' The script sets _page to LCApplication.aspx with IsImport=0, which matches IsImport
            ' = False set on the grid in the code-behind.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </fieldset>" & vbCrLf & "        </td>" & vbCrLf & "        </tr>" & vbCrLf & "        " & vbCrLf & "           " & vbCrLf & "        " & vbCrLf & "        </table>" & vbCrLf & "       " & vbCrLf & "    <script>" & vbCrLf & "        var _page = ""LCApplication.aspx?IsImport=0"";" & vbCrLf & "    </script>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As pendingexportlc_aspx)
            __ctrl.Title = ""
            __ctrl.MasterPageFile = "~/HelpDesk.master"
            __ctrl.Theme = "bank_theme1"
            Me.InitializeCulture()
            ' The template is only registered here; __BuildControlContent1 runs later, when the
            ' master page instantiates the CPH_HelpDesk placeholder.
            Me.AddContentTemplate("CPH_HelpDesk", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent1)))
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' This must come before the tree is built, because the content literal reads its text
            ' through this resource pointer.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' With validation on, form, query string and cookie values are checked when they are
            ' first read.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -846722320
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
