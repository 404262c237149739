Namespace MyDateTools
    Public Class DateTool
        '--該月第一天 yyyy/MM/dd
        Public Shared Function GetMonthStarDate(ByVal intYear As Integer, ByVal intMonth As Integer) As String
            ' The escaped slashes stay literal whatever the culture's date separator; a month
            ' outside 1 to 12 throws.
            Return New Date(intYear, intMonth, 1).ToString("yyyy\/MM\/dd")
        End Function

        '--該月最後一天 yyyy/MM/dd
        Public Shared Function GetMonthLastDate(ByVal intYear As Integer, ByVal intMonth As Integer) As String
            ' DaysInMonth picks the last day, e.g. 2024, 2 gives 2024/02/29 and 2026, 2 gives
            ' 2026/02/28.
            Return New Date(intYear, intMonth, Date.DaysInMonth(intYear, intMonth)).ToString("yyyy\/MM\/dd")
        End Function
    End Class
End Namespace
