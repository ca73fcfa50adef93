' The host page of the booster-package user controls (site/Default.aspx places Page0, site/Booster.aspx Page1): the
' request's properties, PROJECT_ID among them, come from the UserPropertyCollection cookie the controls saved.
Public Class BoosterHost
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        Dim properties As New ApplicationProperties(Context)
        properties.ReadPropertyCollectionCookie(Context)
    End Sub

End Class
