<%@ Page Language="C#" AutoEventWireup="false" Inherits="Reports_ProductNotActive" %>
<!DOCTYPE html>
<html>
<head runat="server">
  <title>Product Not Active</title>
</head>
<body>
  <form id="form1" runat="server">
    <h2><asp:Label ID="lblnewsManager" runat="server" Text="Product Not Active" /></h2>
    <div id="Text_SectionParam" runat="server">
      <asp:ScriptManager ID="ScriptManager1" runat="server" />
      Product Level <asp:DropDownList ID="ddlProductLevel" runat="server" />
      Product Group <asp:DropDownList ID="ddlProductGroupID" runat="server" />
      <asp:UpdatePanel ID="UpdatePanel1" runat="server">
        <ContentTemplate>
          <p>
            <asp:RadioButton ID="RdBtnMonth" runat="server" GroupName="Period" Text="Month" Checked="true" />
            <asp:DropDownList ID="ddlMonth" runat="server" />
            <asp:DropDownList ID="ddlYearByMonth" runat="server" />
          </p>
          <p>
            <asp:RadioButton ID="RdBtnBetween" runat="server" GroupName="Period" Text="Between" />
            <asp:DropDownList ID="ddlStartMonthByBetween" runat="server" />
            <asp:DropDownList ID="ddlStartYearByBetween" runat="server" />
            <asp:Label ID="Label1" runat="server" Text="and" />
            <asp:DropDownList ID="ddlEndMonthByBetween" runat="server" />
            <asp:DropDownList ID="ddlEndYearByBetween" runat="server" />
          </p>
          <p>
            <asp:RadioButton ID="RdBtnYear" runat="server" GroupName="Period" Text="Year" />
            <asp:DropDownList ID="DDlYear" runat="server" />
          </p>
          <asp:Button ID="BtnShowData" runat="server" Text="Show" />
        </ContentTemplate>
      </asp:UpdatePanel>
    </div>
    <asp:UpdateProgress ID="UpdateProgress1" runat="server">
      <ProgressTemplate>Loading...</ProgressTemplate>
    </asp:UpdateProgress>
    <asp:UpdatePanel ID="UpdatePanel2" runat="server">
      <ContentTemplate>
        <asp:GridView ID="gvProductNotActive" runat="server" />
      </ContentTemplate>
    </asp:UpdatePanel>
    <asp:UpdatePanel ID="UpdatePanel3" runat="server">
      <ContentTemplate>
        <asp:Label ID="LblError" runat="server" />
      </ContentTemplate>
    </asp:UpdatePanel>
  </form>
</body>
</html>
