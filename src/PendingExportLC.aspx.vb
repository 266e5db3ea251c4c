' On the first, non-postback load, the page sets the trade finance grid to list LCs with status
' codes 1, 2 and 3 and marks it as export rather than import.
Imports System.web.UI
Imports Pelravia.UserControls

Public Class PendingExportLC
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents uxPendigExportLC As Global.ASP.usercontrols_tradefinancegrid_ascx

    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If Not Page.IsPostBack Then
                uxPendigExportLC.LCStatus = "1,2,3"
                uxPendigExportLC.IsImport = False
            End If
        Catch ex As Exception
            ' Any exception from setting the grid properties is shown through MessageBox.Show
            ' instead of being rethrown.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
