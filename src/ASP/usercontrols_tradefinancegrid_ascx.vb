Imports System.Web.UI

Namespace ASP
    ''' <summary>
    ''' Builds this user control's child controls in code, so the grid exists before the base
    ''' class's Load handler binds data to it.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class usercontrols_tradefinancegrid_ascx
        Inherits Global.UserControls_TradeFinanceGrid

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' The markup file that this control class stands for.
            Me.AppRelativeVirtualPath = "~/UserControls/TradeFinanceGrid.ascx"
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' Returning False turns off name-based event wiring, so the base class's handlers
                ' are attached only through their Handles clauses.
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControluxGrid() As GridView
            Dim gridControl As New GridView()
            ' Assigning to the WithEvents field uxGrid attaches the base class's RowDataBound
            ' handler to this grid.
            Me.uxGrid = gridControl
            gridControl.ID = "uxGrid"
            gridControl.AutoGenerateColumns = False
            gridControl.EmptyDataText = "No export letter of credit is pending."
            ' Each row pairs a query column with its header text; GetUpperBound(0) is 4, so five
            ' BoundFields are added in this order.
            Dim columns As String(,) = {{"LCNo", "LC No"}, {"Applicant", "Applicant"}, {"Beneficiary", "Beneficiary"}, {"Amount", "Amount"}, {"LCStatus", "Status"}}
            For i As Integer = 0 To columns.GetUpperBound(0)
                Dim field As New BoundField()
                field.DataField = columns(i, 0)
                field.HeaderText = columns(i, 1)
                gridControl.Columns.Add(field)
            Next
            Return gridControl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As usercontrols_tradefinancegrid_ascx)
            ' The grid is added as this control's only parsed child.
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.__BuildControluxGrid())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Runs after base initialization, so the grid is in place before Load.
            Me.__BuildControlTree(Me)
        End Sub
    End Class
End Namespace
