' Supplies the web-application members of the My namespace, and is compiled only when _MyType is
' not "Empty". Computer, User and Log come from ThreadSafeObjectProvider fields, which create an
' instance on first GetInstance and keep one per thread. Request and Response are not cached: they
' are read from HttpContext.Current on each access. Because of HideModuleName, these members
' appear directly under My, as My.Request for example.
#If _MyType <> "Empty" Then

Namespace My
    ''' <summary>
    ''' 用來定義可用於 <see cref="My.Application"/>、<see cref="My.User"/>、
    ''' <see cref="My.Request"/>、<see cref="My.Response"/> 及 <see cref="My.Computer"/> 
    ''' 之屬性的內部類別。
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Module MyWebExtension
        ''' <summary>
        ''' Each provider builds its object lazily and gives each thread its own instance, so
        ''' concurrent requests on different threads never share one.
        ''' </summary>
        Private s_Computer As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Devices.ServerComputer)
        Private s_User As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.ApplicationServices.WebUser)
        Private s_Log As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Logging.AspLog)
        ''' <summary>
        ''' 傳回 Computer 物件。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Computer() As Global.Microsoft.VisualBasic.Devices.ServerComputer
            Get
                Return s_Computer.GetInstance()
            End Get
        End Property
        ''' <summary>
        ''' 傳回 User 物件。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
         Friend ReadOnly Property User() As Global.Microsoft.VisualBasic.ApplicationServices.WebUser
            Get
                Return s_User.GetInstance()
            End Get
        End Property
        ''' <summary>
        ''' 傳回 Request 物件。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
         <Global.System.ComponentModel.Design.HelpKeyword("My.Request")> _
         Friend ReadOnly Property Request() As Global.System.Web.HttpRequest
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                ' The context is read on every access rather than stored, because it belongs to
                ' the current request.
                Dim CurrentContext As Global.System.Web.HttpContext = Global.System.Web.HttpContext.Current
                If CurrentContext IsNot Nothing Then
                    Return CurrentContext.Request
                End If
                ' Outside a request, such as on a background thread with no HttpContext, callers
                ' get Nothing and must check for it.
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' 傳回 Response 物件。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
         <Global.System.ComponentModel.Design.HelpKeyword("My.Response")> _
         Friend ReadOnly Property Response() As Global.System.Web.HttpResponse
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Dim CurrentContext As Global.System.Web.HttpContext = Global.System.Web.HttpContext.Current
                If CurrentContext IsNot Nothing Then
                    Return CurrentContext.Response
                End If
                ' Like Request, this returns Nothing when there is no current request.
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' 傳回 Asp 記錄物件。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
         Friend ReadOnly Property Log() As Global.Microsoft.VisualBasic.Logging.AspLog
            Get
                ' Returns this thread's AspLog instance, created the first time this thread reads
                ' it.
                Return s_Log.GetInstance()
            End Get
        End Property

    End Module
End Namespace

#End If
