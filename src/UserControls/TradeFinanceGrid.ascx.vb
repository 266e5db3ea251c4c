Imports MySqlConnector
Imports Pelravia.UserControls

Public Class UserControls_TradeFinanceGrid
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Assigned by the generated subclass; WithEvents lets uxGrid_RowDataBound attach to whichever
    ''' grid is assigned.
    ''' </summary>
    Protected WithEvents uxGrid As GridView

    ' Comma-separated statuses to list; kept in ViewState, since the page sets it on the first request only.
    Public Property LCStatus() As String
        Get
            Return CStr(ViewState("LCStatus"))
        End Get
        Set(ByVal value As String)
            ViewState("LCStatus") = value
        End Set
    End Property

    Public Property IsImport() As Boolean
        Get
            ' CBool of a missing ViewState entry gives False, so an unset flag lists export
            ' credits.
            Return CBool(ViewState("IsImport"))
        End Get
        Set(ByVal value As Boolean)
            ViewState("IsImport") = value
        End Set
    End Property

    ''' <summary>
    ''' Queries on every request, postbacks included, so the grid is always rebound from the filter
    ''' kept in ViewState.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Using connection As New MySqlConnection(ConfigurationManager.ConnectionStrings("HelpDesk").ConnectionString)
                ' FIND_IN_SET tests LCStatus against the comma list: "1,2,3" matches status 2 but
                ' not 4, and the list must contain no spaces.
                Dim command As New MySqlCommand("SELECT LCID, LCNo, Applicant, Beneficiary, Amount, LCStatus FROM LC " &
                    "WHERE FIND_IN_SET(LCStatus, @LCStatus) > 0 AND IsImport = @IsImport ORDER BY LCID", connection)
                command.Parameters.AddWithValue("@LCStatus", LCStatus)
                command.Parameters.AddWithValue("@IsImport", IsImport)
                Dim credits As New DataTable()
                Dim adapter As New MySqlDataAdapter(command)
                ' Fill opens and closes the connection itself.
                adapter.Fill(credits)
                uxGrid.DataSource = credits
                uxGrid.DataBind()
            End Using
        Catch ex As Exception
            ' Any failure, such as a missing table, shows as a browser alert and leaves the grid
            ' unbound.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ' Each row opens the application page named by the page's _page script.
    Protected Sub uxGrid_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles uxGrid.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then
            ' The LCID goes inside a JavaScript string, and the hosting page must define _page.
            ' With _page "LCApplication.aspx?IsImport=0", a click on the row for LCID 7 goes to
            ' "LCApplication.aspx?IsImport=0&LCID=7".
            e.Row.Attributes("onclick") = "location.href = _page + '&LCID=" & DataBinder.Eval(e.Row.DataItem, "LCID") & "';"
        End If
    End Sub

End Class
