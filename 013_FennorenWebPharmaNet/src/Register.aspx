<%@ Page Language="VB" AutoEventWireup="false" Inherits="Fennoren.Web.PharmaNet.Register" %>
<!DOCTYPE html>
<html>
<head runat="server">
<title>Register</title>
<link id="style" runat="server" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<asp:TextBox ID="txtSubName" runat="server" />
<asp:TextBox ID="txtChiefName" runat="server" />
<asp:TextBox ID="txtMobNo" runat="server" />
<asp:TextBox ID="txtAdd1" runat="server" />
<asp:TextBox ID="txtAdd2" runat="server" />
<asp:TextBox ID="txtAdd3" runat="server" />
<asp:TextBox ID="txtPincode" runat="server" />
<asp:DropDownList ID="ddlDist" runat="server"></asp:DropDownList>
<asp:TextBox ID="txtSTD" runat="server" />
<asp:TextBox ID="txtPhoneNo" runat="server" />
<asp:TextBox ID="txtEmail" runat="server" />
<asp:TextBox ID="txtWeb" runat="server" />
<asp:DropDownList ID="ddlSoftware" runat="server"><asp:ListItem Value="1" Text="Own software" /><asp:ListItem Value="2" Text="Other software" /></asp:DropDownList>
<asp:TextBox ID="txtLicenseNo" runat="server" />
<asp:DropDownList ID="ddlCusType" runat="server"><asp:ListItem Value="1" Text="Retail" /><asp:ListItem Value="2" Text="Wholesale" /><asp:ListItem Value="3" Text="Other" /></asp:DropDownList>
<asp:TextBox ID="txtITIncharge" runat="server" />
<asp:TextBox ID="txtITMobNo" runat="server" />
<asp:TextBox ID="txtPlanPeriod" runat="server" />
<asp:DropDownList ID="ddlPlanType" runat="server"><asp:ListItem Value="1" Text="Basic" /><asp:ListItem Value="2" Text="Silver" /><asp:ListItem Value="3" Text="Gold" /></asp:DropDownList>
<asp:TextBox ID="txtPlanSDate" runat="server" />
<asp:TextBox ID="txtUCusCode" runat="server" />
<asp:TextBox ID="txtNoOfSystems" runat="server" />
<asp:TextBox ID="txtRemarks" runat="server" />
<asp:TextBox ID="txtAntivirusOther" runat="server" />
<asp:DropDownList ID="ddlSoftVer" runat="server"><asp:ListItem Value="1" Text="1.0" /><asp:ListItem Value="2" Text="2.0" /></asp:DropDownList>
<asp:DropDownList ID="ddlPackage" runat="server"><asp:ListItem Value="1" Text="Standard" /><asp:ListItem Value="2" Text="Full" /></asp:DropDownList>
<asp:DropDownList ID="ddlInternetConxn" runat="server"><asp:ListItem Value="1" Text="Yes" /><asp:ListItem Value="2" Text="No" /></asp:DropDownList>
<asp:DropDownList ID="ddlOS" runat="server"><asp:ListItem Value="1" Text="Windows" /><asp:ListItem Value="2" Text="DOS" /></asp:DropDownList>
<asp:DropDownList ID="ddlAntivirus" runat="server"><asp:ListItem Value="1" Text="Installed" /><asp:ListItem Value="2" Text="Other" /><asp:ListItem Value="3" Text="None" /></asp:DropDownList>
<asp:TextBox ID="txtCusOther" runat="server" />
<asp:Button ID="btnSubmit" runat="server" Text="Submit" />
<input type="text" id="txtAppDate" runat="server" />
<img id="imgPDate" runat="server" alt="" />
<img id="imgToday" runat="server" alt="" />
<asp:Label ID="lblAvail" runat="server" />
<asp:Label ID="lblResult" runat="server" />
<asp:Label ID="lblStarAddr" runat="server" />
<asp:Label ID="Label6" runat="server" />
<asp:Label ID="Label2" runat="server" />
<asp:Button ID="btnAvail" runat="server" Text="Avail" />
<asp:TextBox ID="txtPassword" runat="server" TextMode="Password" />
<asp:TextBox ID="txtUserName" runat="server" />
<asp:Label ID="Label3" runat="server" />
<asp:Label ID="Label4" runat="server" />
<asp:Label ID="Label5" runat="server" />
<asp:Label ID="Label7" runat="server" />
<asp:Label ID="lblStar" runat="server" />
<asp:Label ID="Label10" runat="server" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtSubName" ErrorMessage="Sub Name is required" Display="Dynamic" Text="*" />
<asp:ValidationSummary ID="ValidationSummary1" runat="server" />
<asp:RequiredFieldValidator ID="valPass" runat="server" ControlToValidate="txtPassword" ErrorMessage="Password is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator3" runat="server" ControlToValidate="txtChiefName" ErrorMessage="Chief Name is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator4" runat="server" ControlToValidate="txtAdd1" ErrorMessage="Add1 is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator6" runat="server" ControlToValidate="txtPhoneNo" ErrorMessage="Phone No is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator7" runat="server" ControlToValidate="txtEmail" ErrorMessage="Email is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator5" runat="server" ControlToValidate="txtPincode" ErrorMessage="Pincode is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator9" runat="server" ControlToValidate="txtMobNo" ErrorMessage="Mob No is required" Display="Dynamic" Text="*" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator10" runat="server" ControlToValidate="txtSTD" ErrorMessage="STD is required" Display="Dynamic" Text="*" />
<asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtEmail" ErrorMessage="Email is not valid" Display="Dynamic" Text="*" ValidationExpression="\S+@\S+\.\S+" />
<asp:RegularExpressionValidator ID="RegularExpressionValidator3" runat="server" ControlToValidate="txtMobNo" ErrorMessage="Mob No is not valid" Display="Dynamic" Text="*" ValidationExpression="\d+" />
<asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtUserName" ErrorMessage="User Name is required" Display="Dynamic" Text="*" />
<asp:DropDownList ID="ddlArea" runat="server"></asp:DropDownList>
<asp:DropDownList ID="ddlCity" runat="server"></asp:DropDownList>
<asp:DropDownList ID="ddlState" runat="server"></asp:DropDownList>
</form>
</body>
</html>
