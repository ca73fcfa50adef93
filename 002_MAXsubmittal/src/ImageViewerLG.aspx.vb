Public Class ImageViewerLG
    Inherits System.Web.UI.Page

#Region "Web Form Designer Generated Code"

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region
    ''' <summary>
    ''' Kept in ViewState so the name survives postbacks. Unset reads as "NotAvailable", so a
    ''' request without ImageName still sets an image URL.
    ''' </summary>
    Public Property ImageName() As String
        Get
            If Me.ViewState("ImageName") Is Nothing Then
                Return "NotAvailable"
            Else
                Return CType(Me.ViewState("ImageName"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Me.ViewState("ImageName") = Value
        End Set
    End Property

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The query string is read only on first load; later postbacks reuse the stored name.
        If Not Me.Page.IsPostBack Then
            If Not Request.QueryString("ImageName") Is Nothing Then
                Try
                    Me.ImageName = Request.QueryString("ImageName")
                Catch
                    Me.ImageName = "NotAvailable"
                End Try
            End If
        End If

        ' Only an explicit empty value, as in ?ImageName=, skips setting the image.
        If Me.ImageName <> "" Then
            Me.imgPreviewImage.ImageUrl = "~/imgpreview/" & Me.ImageName
        End If

    End Sub

End Class
