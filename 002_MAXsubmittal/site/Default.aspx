<%@ Page Language="C#" AutoEventWireup="false" Inherits="MAXsubmittal.BoosterHost" %>
<%@ Register TagPrefix="uc" TagName="Page0" Src="Page0.ascx" %>
<html>
<head><title>Pressure booster package</title><link rel="stylesheet" href="site.css" /><script src="site.js"></script></head>
<body>
<form id="form1" runat="server"><uc:Page0 ID="ctlPage0" runat="server" /></form>
<a href="Booster.aspx">Package with pricing</a>
</body>
</html>
