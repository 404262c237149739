' Runs a search page for travel records and lets the user pick one row to send back to the page
' that opened it. On the first request, Page_Load fills the filters with defaults from the
' session. BtnList_Click checks both dates before calling BindGridData. BindGridData calls
' LoadGridData, which builds a parameterized condition from the filled-in fields. Choosing a row
' in GridView1 runs a script that passes the row's key to fnGetInfo and closes the window.
Imports MyWebTools
Imports MySessionTools
Imports MyEnumTools
Imports MyWebScriptTools
Imports DB.BraveVex.DAT
Imports MyDBTools
Imports MyExtensionsTools
Imports MyDateTools
Public Class FrmSearchTrlData
    Inherits System.Web.UI.Page
#Region "設定變數"
    ''' <summary>
    ''' Set to False once a row has been selected in GridView1_RowCommand.
    ''' </summary>
    Dim bolCancel As Boolean = True
    Dim strDefMod As String = ""
#End Region

#Region "Page Event"

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' 在這裡放置使用者程式碼以初始化網頁
        strDefMod = Request.QueryString("mod") & ""
        ' Defaults are applied only on the first request, so filters the user edits survive
        ' postbacks.
        If Not IsPostBack Then
            ' The name box can be edited only when mod is "2". Otherwise it stays locked on the
            ' session user's name, so LoadGridData always filters by that name.
            If strDefMod = "2" Then
                ctl_EmpName.Enabled = True

            Else
                ctl_EmpName.Enabled = False
            End If
            ctl_EmpName.Text = SessionManager.Default_UserName
            ' By default the date range covers the whole session month, from its first day to its
            ' last.
            ctl_SDate.Text = DateTool.GetMonthStarDate(SessionManager.Default_Year, SessionManager.Default_Month)
            ctl_EDate.Text = DateTool.GetMonthLastDate(SessionManager.Default_Year, SessionManager.Default_Month)
            ctl_ActPayFlag.SelectedValue = "0"
        End If
    End Sub

    Private Sub FrmSearchTrlData_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender

    End Sub

    Private Sub FrmSearchTrlData_PreRenderComplete(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRenderComplete

    End Sub

#End Region
    '--內部副程式，讀取GridView資料
    Private Function LoadGridData() As DataTable
        Dim S_Parameters As New DBBaseTool.ParameterCollection '建立參數化輸入參數之變數
        Dim S_DatCond As String = ""            '跟資料庫索取資料的條件
        Dim S_SDate As String = ""   '起始時間
        Dim S_EDate As String = ""   '結束時間
        ' A blank or unparsable date converts to "" and adds no date condition.
        S_SDate = ExtenDate.ToMyWesternDate(ctl_SDate.Text.Trim, MyEnumTools.EnumDate.DateSplitSymbol.SlashDeleteFromStart)
        If Not S_SDate = "" Then
            ' Together with the end-date condition below, this keeps trips that overlap the range.
            ' A trip that starts before the start date but ends inside the range still matches,
            ' because its end date is on or after the start date.
            S_DatCond &= " And [出差結束日] >= @parSDate " & ControlChars.CrLf
            S_Parameters.Add(DBSQLTool.GetSqlParameter("@parSDate", S_SDate, SqlDbType.VarChar))
        End If

        S_EDate = ExtenDate.ToMyWesternDate(ctl_EDate.Text.Trim, MyEnumTools.EnumDate.DateSplitSymbol.SlashDeleteFromStart)
        If Not S_EDate = "" Then
            S_DatCond &= " And [出差起始日] <= @parEDate " & ControlChars.CrLf
            S_Parameters.Add(DBSQLTool.GetSqlParameter("@parEDate", S_EDate, SqlDbType.VarChar))
        End If

        If Not ctl_EmpCode.Text.Trim = "" Then
            S_DatCond &= " And [員工代碼]=@parEmpCode " & ControlChars.CrLf
            S_Parameters.Add(DBSQLTool.GetSqlParameter("@parEmpCode", ctl_EmpCode.Text.Trim, SqlDbType.VarChar))
        End If
        If Not ctl_EmpName.Text.Trim = "" Then
            S_DatCond &= " And [員工姓名] Like @parEmpName " & ControlChars.CrLf
            ' The name is wrapped in % wildcards, so any name that contains the typed text
            ' matches.
            S_Parameters.Add(DBSQLTool.GetSqlParameter("@parEmpName", "%" & ctl_EmpName.Text.Trim & "%", SqlDbType.NVarChar))
        End If

        ' An empty selected value means the paid-flag filter is skipped. The first load sets it to
        ' "0".
        If Not ctl_ActPayFlag.SelectedValue = "" Then
            S_DatCond &= " And [已結報] = @parActPayFlag " & ControlChars.CrLf
            S_Parameters.Add(DBSQLTool.GetSqlParameter("@parActPayFlag", ctl_ActPayFlag.SelectedValue, SqlDbType.VarChar))
        End If


        ' Only the condition string and its parameters are passed; the other arguments are left at
        ' their defaults.
        Return DB.BraveVex.DAT.BRAVEVEX.GetSelectDT(, , S_DatCond, , S_Parameters)
    End Function
    Private Sub BindGridData()
        With GridView1
            .DataSource = LoadGridData()
            .DataBind()
        End With
    End Sub
    '--用GridView的RowCommand含主鍵
    '---點選後回前頁Javascritp function WinReturn
    Private Sub GridView1_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles GridView1.RowCommand
        ' Only the "Select" command is handled; CommandArgument carries the row's key.
        If e.CommandName = "Select" Then
            ScriptTool.CloseWebPageNoMsg("fnGetInfo('" & e.CommandArgument & "');")
            bolCancel = False
        End If
    End Sub

    '----
    '--點選後
    '  呼叫副程式BindGridData()
    Protected Sub BtnList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnList.Click
        Dim S_ErrorText As String = ""
        Dim S_ConvDateFormat As String = ""     '轉成西元年yyyy/MM/dd
        ' Each date is checked on its own, so when both are bad, both messages appear in a single
        ' box.
        S_ConvDateFormat = ExtenDate.ToMyWesternDate(ctl_SDate.Text.Trim, MyEnumTools.EnumDate.DateSplitSymbol.Slash)
        If S_ConvDateFormat = "" Then
            S_ErrorText &= "起始日期格式不正確，請重新輸入。" & ControlChars.CrLf
        End If
        S_ConvDateFormat = ExtenDate.ToMyWesternDate(ctl_EDate.Text.Trim, MyEnumTools.EnumDate.DateSplitSymbol.Slash)
        If S_ConvDateFormat = "" Then
            S_ErrorText &= "結束日期格式不正確，請重新輸入。" & ControlChars.CrLf
        End If
        ' Any error stops the search, so the grid keeps its previous contents.
        If Not S_ErrorText = "" Then
            WebMsgBox.Show(S_ErrorText)
            Exit Sub
        Else
            BindGridData()
        End If
    End Sub
End Class
