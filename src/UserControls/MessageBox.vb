Namespace Pelravia.UserControls
    Public Class MessageBox
        ' Alerts the message in the browser when the current page renders.
        Public Shared Sub Show(ByVal message As String)
            Dim page As Page = CType(HttpContext.Current.Handler, Page)
            page.ClientScript.RegisterStartupScript(GetType(MessageBox), message, "alert(""" & HttpUtility.JavaScriptStringEncode(message) & """);", True)
        End Sub
    End Class
End Namespace
