Option Strict On
Option Explicit On

Partial Public Class FrmSearchTrlData

    '''<summary>
    '''form1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它之前，請將欄位的宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ctl_SDate 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它之前，請將欄位的宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents ctl_SDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ctl_EDate 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它之前，請將欄位的宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents ctl_EDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ctl_EmpCode 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它之前，請將欄位的宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents ctl_EmpCode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ctl_EmpName 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它之前，請將欄位的宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents ctl_EmpName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ctl_ActPayFlag 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它之前，請將欄位的宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents ctl_ActPayFlag As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''BtnList 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它之前，請將欄位的宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents BtnList As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''GridView1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它之前，請將欄位的宣告從 Designer 檔案移到程式碼後置檔案。
    '''</remarks>
    Protected WithEvents GridView1 As Global.System.Web.UI.WebControls.GridView
End Class
