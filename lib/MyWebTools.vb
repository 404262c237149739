Namespace MyWebTools
    Public Class WebMsgBox
        '--在目前網頁顯示訊息
        Public Shared Sub Show(ByVal strMsg As String)
            ' The fixed key lets only the first Show in a request emit an alert, so several
            ' messages must share one call.
            CType(HttpContext.Current.Handler, Page).ClientScript.RegisterStartupScript(GetType(WebMsgBox), "WebMsgBox", "alert(" & HttpUtility.JavaScriptStringEncode(strMsg, True) & ");", True)
        End Sub
    End Class
End Namespace
