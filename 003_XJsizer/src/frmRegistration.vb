''' <summary>
''' Collects a user's registration details and, once every field is filled in, copies them into
''' LocalUserInfo and closes with an OK result. The exit button closes with an Abort result instead.
''' The submit button btnCancel is shown or hidden as optAccept is checked or cleared. Its click
''' calls CheckFields, which checks the fields in a fixed order and stops at the first empty one.
''' </summary>
Public Class frmRegistration

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' If the form is shown with ShowDialog, setting DialogResult closes it, and Abort lets the
        ' caller tell an exit apart from a completed registration.
        Me.DialogResult = DialogResult.Abort

    End Sub

    Private Sub frmRegistration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The user name field gets focus first because it is also the first field CheckFields
        ' checks.
        txtUserName.Focus()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' A failed check leaves the form open, so the user can fill in the field named in the
        ' message and press the button again.
        If Me.CheckFields = True Then
            Me.DialogResult = DialogResult.OK
            ' The entered values already sit in LocalUserInfo at this point, so they do not depend
            ' on the disposed text boxes.
            Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Only a truly empty string fails a check. A field holding just a space, " ", is not
    ''' String.Empty and passes.
    ''' </summary>
    Private Function CheckFields() As Boolean
        Dim s As String

        If txtUserName.Text = String.Empty Then
            s = "Please complete the <User Name> field."
            MsgBox(s, Microsoft.VisualBasic.MsgBoxStyle.Information)
            Return False
        End If
        If txtJobTitle.Text = String.Empty Then
            s = "Please complete the <Job Title> field."
            MsgBox(s, Microsoft.VisualBasic.MsgBoxStyle.Information)
            Return False
        End If
        If txtUserEmail.Text = String.Empty Then
            s = "Please complete the <User Email> field."
            MsgBox(s, Microsoft.VisualBasic.MsgBoxStyle.Information)
            Return False
        End If
        If txtUserPhone.Text = String.Empty Then
            s = "Please complete the <User Phone> field."
            MsgBox(s, Microsoft.VisualBasic.MsgBoxStyle.Information)
            Return False
        End If
        If txtUserFax.Text = String.Empty Then
            s = "Please complete the <User Fax> field."
            MsgBox(s, Microsoft.VisualBasic.MsgBoxStyle.Information)
            Return False
        End If
        If txtUserCompanyName.Text = String.Empty Then
            s = "Please complete the <Company Name> field."
            MsgBox(s, Microsoft.VisualBasic.MsgBoxStyle.Information)
            Return False
        End If
        If txtTypeBusiness.Text = String.Empty Then
            s = "Please complete the <Type of Business> field."
            MsgBox(s, Microsoft.VisualBasic.MsgBoxStyle.Information)
            Return False
        End If
        If txtCity.Text = String.Empty Then
            s = "Please complete the <City> field."
            MsgBox(s, Microsoft.VisualBasic.MsgBoxStyle.Information)
            Return False
        End If
        If txtState.Text = String.Empty Then
            s = "Please complete the <State/Province> field."
            MsgBox(s, Microsoft.VisualBasic.MsgBoxStyle.Information)
            Return False
        End If
        If txtCountry.Text = String.Empty Then
            s = "Please complete the <Country> field."
            MsgBox(s, Microsoft.VisualBasic.MsgBoxStyle.Information)
            Return False
        End If

        ' This line is reached only after all ten checks pass, so a failed check never leaves
        ' LocalUserInfo partly updated.
        LocalUserInfo.City = txtCity.Text
        LocalUserInfo.Country = txtCountry.Text
        LocalUserInfo.JobTitle = txtJobTitle.Text
        LocalUserInfo.State = txtState.Text
        LocalUserInfo.TypeOfBusiness = txtTypeBusiness.Text
        LocalUserInfo.CompanyName = txtUserCompanyName.Text
        LocalUserInfo.UserEmail = txtUserEmail.Text
        LocalUserInfo.UserName = txtUserName.Text
        LocalUserInfo.Phone = txtUserPhone.Text
        LocalUserInfo.Fax = txtUserFax.Text
        Return True
    End Function

    Private Sub optAccept_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAccept.CheckedChanged
        ' Clearing optAccept hides the submit button again, so registration can only be submitted
        ' while acceptance is checked.
        If optAccept.Checked = True Then
            btnCancel.Visible = True
        Else
            btnCancel.Visible = False
        End If
    End Sub

End Class
