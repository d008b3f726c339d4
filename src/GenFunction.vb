Public Class GenFunction
    ''' <summary>Sends a user whose session holds no hospital (not signed in, or expired) to the sign-in page.</summary>
    Public Sub CheckSession()
        Dim context As HttpContext = HttpContext.Current
        If context.Session("HoCode") Is Nothing Then context.Response.Redirect("~/Login.aspx", True)
    End Sub

    ''' <summary>Has the browser run script after each load and partial postback: after the page's
    ''' controls, or before them when beforeControls is True.</summary>
    Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal beforeControls As Boolean)
        script = script.TrimEnd()
        If Not script.EndsWith(";") Then script &= ";"
        If beforeControls Then
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), script, script, True)
        Else
            ScriptManager.RegisterStartupScript(page, page.GetType(), script, script, True)
        End If
    End Sub
End Class
