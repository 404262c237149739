Namespace MySessionTools
    ''' <summary>The signed-in user's defaults, kept in the ASP.NET session by the sign-in.</summary>
    Public Class SessionManager
        ''' <summary>
        ''' Each property needs a current request with session state, as the IRequiresSessionState
        ''' on SignIn provides; &amp; "" turns a missing entry into "".
        ''' </summary>
        Public Shared Property Default_UserName As String
            Get
                Return HttpContext.Current.Session("Default_UserName") & ""
            End Get
            Set(ByVal value As String)
                HttpContext.Current.Session("Default_UserName") = value
            End Set
        End Property

        ''' <summary>
        ''' Read from the session on each call; a missing entry converts to 0.
        ''' </summary>
        Public Shared Property Default_Year As Integer
            Get
                Return HttpContext.Current.Session("Default_Year")
            End Get
            Set(ByVal value As Integer)
                HttpContext.Current.Session("Default_Year") = value
            End Set
        End Property

        ''' <summary>
        ''' As with Default_Year, a missing entry reads as 0.
        ''' </summary>
        Public Shared Property Default_Month As Integer
            Get
                Return HttpContext.Current.Session("Default_Month")
            End Get
            Set(ByVal value As Integer)
                HttpContext.Current.Session("Default_Month") = value
            End Set
        End Property
    End Class
End Namespace
