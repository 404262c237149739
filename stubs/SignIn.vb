' Stand-in for the larger program's sign-in and for a page that opens the picker:
' SignIn.axd?user=NAME&year=YYYY&month=M&mod=N keeps the defaults in the session
' and opens FrmSearchTrlData.aspx?mod=N in a popup; WinReturn(key) shows the picked key.
Imports MySessionTools

Public Class SignIn
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        SessionManager.Default_UserName = context.Request("user")
        SessionManager.Default_Year = CInt(context.Request("year"))
        SessionManager.Default_Month = CInt(context.Request("month"))
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><meta charset=""utf-8""></head><body><button onclick=""window.open('FrmSearchTrlData.aspx?mod=" &
            HttpUtility.JavaScriptStringEncode(HttpUtility.UrlEncode(context.Request("mod") & "")) &
            "', 'picker', 'width=900,height=500')"">出差資料</button> 出差單號: <span id=""key""></span>" &
            "<script>function WinReturn(key) { document.getElementById('key').textContent = key; }</script></body></html>")
    End Sub
End Class
