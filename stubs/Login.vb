' Stand-in for the sign-in page (~/Login.aspx) of the larger application, which is not part of this
' project: it only stores the hospital code it is given in Session("HoCode"), as a sign-in does.
Namespace ASP
    Public Class login_aspx
        Inherits System.Web.UI.Page
        Implements System.Web.SessionState.IRequiresSessionState

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            Dim code As String = Request.Form("HoCode")
            If Not String.IsNullOrEmpty(code) Then
                Session("HoCode") = code
                Response.Redirect("~/Billing/DoctorSearch.aspx", True)
            End If
        End Sub

        Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
            writer.Write("<html><body><form method=""post"" action=""Login.aspx"">Hospital code " &
                "<input type=""text"" name=""HoCode"" /> <input type=""submit"" value=""Sign in"" /></form></body></html>")
        End Sub
    End Class
End Namespace
