<%@ Control Language="C#" AutoEventWireup="false" Inherits="MAXsubmittal.ControllerStandardOptions" %>
<div id="StandardOptionsMenu" class="StandardOptionsMenu">Standard Features:<br /><asp:Label ID="lblStandardOptions" runat="server" CssClass="JRsmN" /></div>
