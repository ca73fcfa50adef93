Option Strict On
Option Explicit On


Partial Public Class ImageViewerLG

    '''<summary>
    '''imgPreviewImage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgPreviewImage As Global.System.Web.UI.WebControls.Image
End Class
