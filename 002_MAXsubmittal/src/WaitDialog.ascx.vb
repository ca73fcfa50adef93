' The "please wait" box that Page0 and Page1 place as ctlWaitDialog; its markup (WaitDialog.ascx)
' holds the WaitBox / WaitBox2 elements that the pages' ShowObject script shows.
Partial Public Class WaitDialog
    Inherits System.Web.UI.UserControl

End Class
