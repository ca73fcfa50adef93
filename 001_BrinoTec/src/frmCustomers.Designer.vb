Partial Class frmCustomers
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstCustomers As System.Windows.Forms.ListBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblContact As System.Windows.Forms.Label
    Friend WithEvents txtContact As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents lblZipCode As System.Windows.Forms.Label
    Friend WithEvents txtZipCode As System.Windows.Forms.TextBox
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents txtCountry As System.Windows.Forms.TextBox
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblFax As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.lstCustomers = New System.Windows.Forms.ListBox
        Me.lstCustomers.Location = New System.Drawing.Point(12, 12)
        Me.lstCustomers.Size = New System.Drawing.Size(176, 264)
        Me.lstCustomers.TabIndex = 1
        Me.lblName = New System.Windows.Forms.Label
        Me.lblName.Location = New System.Drawing.Point(200, 15)
        Me.lblName.Size = New System.Drawing.Size(80, 16)
        Me.lblName.Text = "Name"
        Me.txtName = New System.Windows.Forms.TextBox
        Me.txtName.Location = New System.Drawing.Point(284, 12)
        Me.txtName.Size = New System.Drawing.Size(220, 20)
        Me.txtName.TabIndex = 2
        Me.lblContact = New System.Windows.Forms.Label
        Me.lblContact.Location = New System.Drawing.Point(200, 41)
        Me.lblContact.Size = New System.Drawing.Size(80, 16)
        Me.lblContact.Text = "Contact"
        Me.txtContact = New System.Windows.Forms.TextBox
        Me.txtContact.Location = New System.Drawing.Point(284, 38)
        Me.txtContact.Size = New System.Drawing.Size(220, 20)
        Me.txtContact.TabIndex = 3
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblAddress.Location = New System.Drawing.Point(200, 67)
        Me.lblAddress.Size = New System.Drawing.Size(80, 16)
        Me.lblAddress.Text = "Address"
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.txtAddress.Location = New System.Drawing.Point(284, 64)
        Me.txtAddress.Size = New System.Drawing.Size(220, 20)
        Me.txtAddress.TabIndex = 4
        Me.lblCity = New System.Windows.Forms.Label
        Me.lblCity.Location = New System.Drawing.Point(200, 93)
        Me.lblCity.Size = New System.Drawing.Size(80, 16)
        Me.lblCity.Text = "City"
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.txtCity.Location = New System.Drawing.Point(284, 90)
        Me.txtCity.Size = New System.Drawing.Size(220, 20)
        Me.txtCity.TabIndex = 5
        Me.lblState = New System.Windows.Forms.Label
        Me.lblState.Location = New System.Drawing.Point(200, 119)
        Me.lblState.Size = New System.Drawing.Size(80, 16)
        Me.lblState.Text = "State"
        Me.txtState = New System.Windows.Forms.TextBox
        Me.txtState.Location = New System.Drawing.Point(284, 116)
        Me.txtState.Size = New System.Drawing.Size(220, 20)
        Me.txtState.TabIndex = 6
        Me.lblZipCode = New System.Windows.Forms.Label
        Me.lblZipCode.Location = New System.Drawing.Point(200, 145)
        Me.lblZipCode.Size = New System.Drawing.Size(80, 16)
        Me.lblZipCode.Text = "Zip Code"
        Me.txtZipCode = New System.Windows.Forms.TextBox
        Me.txtZipCode.Location = New System.Drawing.Point(284, 142)
        Me.txtZipCode.Size = New System.Drawing.Size(220, 20)
        Me.txtZipCode.TabIndex = 7
        Me.lblCountry = New System.Windows.Forms.Label
        Me.lblCountry.Location = New System.Drawing.Point(200, 171)
        Me.lblCountry.Size = New System.Drawing.Size(80, 16)
        Me.lblCountry.Text = "Country"
        Me.txtCountry = New System.Windows.Forms.TextBox
        Me.txtCountry.Location = New System.Drawing.Point(284, 168)
        Me.txtCountry.Size = New System.Drawing.Size(220, 20)
        Me.txtCountry.TabIndex = 8
        Me.lblPhone = New System.Windows.Forms.Label
        Me.lblPhone.Location = New System.Drawing.Point(200, 197)
        Me.lblPhone.Size = New System.Drawing.Size(80, 16)
        Me.lblPhone.Text = "Phone"
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.txtPhone.Location = New System.Drawing.Point(284, 194)
        Me.txtPhone.Size = New System.Drawing.Size(220, 20)
        Me.txtPhone.TabIndex = 9
        Me.lblFax = New System.Windows.Forms.Label
        Me.lblFax.Location = New System.Drawing.Point(200, 223)
        Me.lblFax.Size = New System.Drawing.Size(80, 16)
        Me.lblFax.Text = "Fax"
        Me.txtFax = New System.Windows.Forms.TextBox
        Me.txtFax.Location = New System.Drawing.Point(284, 220)
        Me.txtFax.Size = New System.Drawing.Size(220, 20)
        Me.txtFax.TabIndex = 10
        Me.btnNew = New System.Windows.Forms.Button
        Me.btnNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNew.Location = New System.Drawing.Point(200, 254)
        Me.btnNew.Size = New System.Drawing.Size(88, 23)
        Me.btnNew.Text = "New"
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Location = New System.Drawing.Point(296, 254)
        Me.btnSave.Size = New System.Drawing.Size(88, 23)
        Me.btnSave.Text = "Save"
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Location = New System.Drawing.Point(416, 254)
        Me.btnClose.Size = New System.Drawing.Size(88, 23)
        Me.btnClose.Text = "Close"
        Me.btnSave.BackColor = System.Drawing.Color.YellowGreen
        '
        'frmCustomers
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(520, 290)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstCustomers, Me.lblName, Me.txtName, Me.lblContact, Me.txtContact, Me.lblAddress, Me.txtAddress, Me.lblCity, Me.txtCity, Me.lblState, Me.txtState, Me.lblZipCode, Me.txtZipCode, Me.lblCountry, Me.txtCountry, Me.lblPhone, Me.txtPhone, Me.lblFax, Me.txtFax, Me.btnNew, Me.btnSave, Me.btnClose})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmCustomers"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Customers"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
