''' <summary>
''' Copies the edited fields into the shared ATTR.UserInfo record, saves them with UpdateRegistry
''' and closes. Load sets the fade flag and Activated clears it, so the fade-in runs only on the
''' first activation.
''' </summary>
Public Class frmRegistration

    ''' <summary>
    ''' Set in Load and cleared after the first fade, so later activations skip it.
    ''' </summary>
    Dim mFadeIn As Boolean
    Dim mFadeOut As Boolean

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        'save new user data
        ATTR.UserInfo.City = txtCity.Text
        ATTR.UserInfo.Country = txtCountry.Text
        ATTR.UserInfo.Zip = txtZIP.Text
        ATTR.UserInfo.JobTitle = txtJobTitle.Text
        ATTR.UserInfo.State = txtState.Text
        ATTR.UserInfo.TypeOfBusiness = txtTypeBusiness.Text
        ATTR.UserInfo.CompanyName = txtUserCompanyName.Text
        ATTR.UserInfo.UserEmail = txtUserEmail.Text
        ATTR.UserInfo.UserName = txtUserName.Text
        ATTR.UserInfo.Phone = txtUserPhone.Text
        ATTR.UserInfo.Fax = txtUserFax.Text
        ' Runs after every field is copied, and the form closes only after it returns.
        UpdateRegistry()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without copying the text boxes, so ATTR.UserInfo keeps its earlier values.
    ''' </summary>
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub frmRegistration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mFadeIn = True
    End Sub

    Private Sub frmRegistration_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        If mFadeIn Then
            Dim fade As New Utilities()
            fade.FormFadeIn(Me, 5, 10, 1.0)
            mFadeIn = False
            mFadeOut = True
        End If
    End Sub
End Class
