<%@ Page Language="C#" AutoEventWireup="false" Inherits="MAXsubmittal.ImageViewerLG" %>
<html>
<head><title>Preview</title></head>
<body>
<form id="form1" runat="server">
<asp:Image ID="imgPreviewImage" runat="server" />
</form>
</body>
</html>
