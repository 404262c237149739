<%@ Page AutoEventWireup="false" CodeBehind="FrmSearchTrlData.aspx.vb" Inherits="UI.BraveVex.Web.FrmSearchTrlData" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>出差資料查詢</title>
    <script type="text/javascript">
        function fnGetInfo(key) { window.opener.WinReturn(key); }
    </script>
</head>
<body>
    <form id="form1" runat="server">
        起始日期 <asp:TextBox ID="ctl_SDate" runat="server" />
        結束日期 <asp:TextBox ID="ctl_EDate" runat="server" /><br />
        員工代碼 <asp:TextBox ID="ctl_EmpCode" runat="server" />
        員工姓名 <asp:TextBox ID="ctl_EmpName" runat="server" /><br />
        結報 <asp:DropDownList ID="ctl_ActPayFlag" runat="server">
            <asp:ListItem Value="" Text="全部" />
            <asp:ListItem Value="0" Text="未結報" />
            <asp:ListItem Value="1" Text="已結報" />
        </asp:DropDownList>
        <asp:Button ID="BtnList" runat="server" Text="查詢" />
        <asp:GridView ID="GridView1" runat="server">
            <Columns>
                <asp:TemplateField>
                    <ItemTemplate>
                        <asp:LinkButton runat="server" Text="選取" CommandName="Select" CommandArgument='<%# Eval("出差單號") %>' />
                    </ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </form>
</body>
</html>
