<%@ Page Language="C#" AutoEventWireup="false" Inherits="MAXsubmittal.ImageViewerSM" %>
<html>
<head><title>Preview</title></head>
<body>
<form id="form1" runat="server">
<asp:Image ID="imgPreviewImage" runat="server" /><br />
Full size: <asp:HyperLink ID="hypPreviewImageLarge" runat="server" />
</form>
</body>
</html>
