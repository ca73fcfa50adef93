Option Strict On
Option Explicit On

Partial Public Class ControllerStandardOptions

    '''<summary>
    '''lblStandardOptions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblStandardOptions As Global.System.Web.UI.WebControls.Label
End Class
