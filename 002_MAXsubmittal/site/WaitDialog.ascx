<%@ Control Language="C#" AutoEventWireup="false" Inherits="MAXsubmittal.WaitDialog" %>
<div id="WaitBox" class="WaitBox">Creating the submittal drawing, please wait...</div>
<div id="WaitBox2" class="WaitBox">Creating the shop drawings, please wait...</div>
