Namespace MyWebScriptTools
    Public Class ScriptTool
        '--執行 Javascript 後關閉網頁，不顯示訊息
        Public Shared Sub CloseWebPageNoMsg(ByVal strScript As String)
            ' window.close() is appended directly, so strScript ends with its own semicolon, e.g.
            ' fnGetInfo('2');.
            CType(HttpContext.Current.Handler, Page).ClientScript.RegisterStartupScript(GetType(ScriptTool), "CloseWebPage", strScript & "window.close();", True)
        End Sub
    End Class
End Namespace
