''' <summary>
''' Stand-in for the larger program's sign-in, which this project does not hold. It asks for no password:
''' it puts the four codes that the billing pages read into the session and goes on to the petty cash page.
''' </summary>
Public Class SignInStandIn
    Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

    Private Shared ReadOnly Fields() As String = {"UserCode", "OutletCode", "CounterCode", "HoCode"}

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        If context.Request.HttpMethod = "POST" Then
            For Each field As String In Fields
                context.Session(field) = context.Request.Form(field)
            Next
            context.Response.Redirect("~/Billing/BillPettyCash.aspx", False)
            Return
        End If
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in (stand-in)</title></head><body><form method=""post""><h3>Sign in (stand-in)</h3>")
        For Each field As String In Fields
            context.Response.Write("<p><label>" & field & " <input name=""" & field & """ required></label></p>")
        Next
        context.Response.Write("<button type=""submit"">Sign in</button></form></body></html>")
    End Sub

End Class
