<%@ Page Language="C#" AutoEventWireup="false" Inherits="MAXsubmittal.BoosterHost" %>
<%@ Register TagPrefix="uc" TagName="Page1" Src="Page1.ascx" %>
<html>
<head><title>Pressure booster package</title><link rel="stylesheet" href="site.css" /><script src="site.js"></script></head>
<body>
<form id="form1" runat="server"><uc:Page1 ID="ctlPage1" runat="server" /></form>
<a href="Default.aspx">Package without pricing</a>
</body>
</html>
