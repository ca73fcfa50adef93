<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistration
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpUserInfo As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents txtUserPhone As System.Windows.Forms.TextBox
    Friend WithEvents txtUserEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtUserCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents txtCountry As System.Windows.Forms.TextBox
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtJobTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTypeBusiness As System.Windows.Forms.TextBox
    Friend WithEvents lblLine1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtUserFax As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents optAccept As System.Windows.Forms.RadioButton
    Friend WithEvents optReject As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpUserInfo = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtUserFax = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblLine1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTypeBusiness = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtJobTitle = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCountry = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtState = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtUserPhone = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtUserEmail = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtUserCompanyName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lblError = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optReject = New System.Windows.Forms.RadioButton()
        Me.optAccept = New System.Windows.Forms.RadioButton()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.grpUserInfo.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpUserInfo
        '
        Me.grpUserInfo.BackColor = System.Drawing.Color.Black
        Me.grpUserInfo.Controls.Add(Me.Label12)
        Me.grpUserInfo.Controls.Add(Me.txtUserFax)
        Me.grpUserInfo.Controls.Add(Me.Label11)
        Me.grpUserInfo.Controls.Add(Me.Label8)
        Me.grpUserInfo.Controls.Add(Me.Label7)
        Me.grpUserInfo.Controls.Add(Me.lblLine1)
        Me.grpUserInfo.Controls.Add(Me.Label6)
        Me.grpUserInfo.Controls.Add(Me.txtTypeBusiness)
        Me.grpUserInfo.Controls.Add(Me.Label5)
        Me.grpUserInfo.Controls.Add(Me.txtJobTitle)
        Me.grpUserInfo.Controls.Add(Me.Label4)
        Me.grpUserInfo.Controls.Add(Me.txtCountry)
        Me.grpUserInfo.Controls.Add(Me.Label2)
        Me.grpUserInfo.Controls.Add(Me.txtState)
        Me.grpUserInfo.Controls.Add(Me.Label1)
        Me.grpUserInfo.Controls.Add(Me.txtCity)
        Me.grpUserInfo.Controls.Add(Me.Label26)
        Me.grpUserInfo.Controls.Add(Me.txtUserPhone)
        Me.grpUserInfo.Controls.Add(Me.Label10)
        Me.grpUserInfo.Controls.Add(Me.txtUserEmail)
        Me.grpUserInfo.Controls.Add(Me.Label9)
        Me.grpUserInfo.Controls.Add(Me.txtUserCompanyName)
        Me.grpUserInfo.Controls.Add(Me.Label3)
        Me.grpUserInfo.Controls.Add(Me.txtUserName)
        Me.grpUserInfo.ForeColor = System.Drawing.Color.Silver
        Me.grpUserInfo.Location = New System.Drawing.Point(10, 35)
        Me.grpUserInfo.Name = "grpUserInfo"
        Me.grpUserInfo.Size = New System.Drawing.Size(450, 355)
        Me.grpUserInfo.TabIndex = 101
        Me.grpUserInfo.TabStop = False
        Me.grpUserInfo.Text = "User Information"
        '
        'Label12
        '
        Me.Label12.ForeColor = System.Drawing.Color.Silver
        Me.Label12.Location = New System.Drawing.Point(15, 160)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(104, 20)
        Me.Label12.TabIndex = 113
        Me.Label12.Text = "Fax Number:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUserFax
        '
        Me.txtUserFax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserFax.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserFax.ForeColor = System.Drawing.Color.Maroon
        Me.txtUserFax.Location = New System.Drawing.Point(130, 160)
        Me.txtUserFax.Name = "txtUserFax"
        Me.txtUserFax.Size = New System.Drawing.Size(168, 20)
        Me.txtUserFax.TabIndex = 5
        Me.txtUserFax.Text = ""
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(315, 195)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(130, 20)
        Me.Label11.TabIndex = 111
        Me.Label11.Text = "Company Information"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(345, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 20)
        Me.Label8.TabIndex = 110
        Me.Label8.Text = "User Information"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(8, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(435, 2)
        Me.Label7.TabIndex = 109
        '
        'lblLine1
        '
        Me.lblLine1.BackColor = System.Drawing.Color.Blue
        Me.lblLine1.Location = New System.Drawing.Point(10, 215)
        Me.lblLine1.Name = "lblLine1"
        Me.lblLine1.Size = New System.Drawing.Size(435, 2)
        Me.lblLine1.TabIndex = 108
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.Silver
        Me.Label6.Location = New System.Drawing.Point(20, 250)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 20)
        Me.Label6.TabIndex = 107
        Me.Label6.Text = "Type of Business :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTypeBusiness
        '
        Me.txtTypeBusiness.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTypeBusiness.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTypeBusiness.ForeColor = System.Drawing.Color.Maroon
        Me.txtTypeBusiness.Location = New System.Drawing.Point(130, 250)
        Me.txtTypeBusiness.Name = "txtTypeBusiness"
        Me.txtTypeBusiness.Size = New System.Drawing.Size(255, 20)
        Me.txtTypeBusiness.TabIndex = 7
        Me.txtTypeBusiness.Text = ""
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Silver
        Me.Label5.Location = New System.Drawing.Point(20, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 20)
        Me.Label5.TabIndex = 105
        Me.Label5.Text = "Job Title :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtJobTitle
        '
        Me.txtJobTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtJobTitle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtJobTitle.ForeColor = System.Drawing.Color.Maroon
        Me.txtJobTitle.Location = New System.Drawing.Point(130, 80)
        Me.txtJobTitle.Name = "txtJobTitle"
        Me.txtJobTitle.Size = New System.Drawing.Size(255, 20)
        Me.txtJobTitle.TabIndex = 2
        Me.txtJobTitle.Text = ""
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Silver
        Me.Label4.Location = New System.Drawing.Point(15, 325)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 20)
        Me.Label4.TabIndex = 103
        Me.Label4.Text = "Country :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCountry
        '
        Me.txtCountry.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCountry.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCountry.ForeColor = System.Drawing.Color.Maroon
        Me.txtCountry.Location = New System.Drawing.Point(130, 325)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(140, 20)
        Me.txtCountry.TabIndex = 10
        Me.txtCountry.Text = ""
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Silver
        Me.Label2.Location = New System.Drawing.Point(20, 300)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.TabIndex = 101
        Me.Label2.Text = "State/Province :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtState
        '
        Me.txtState.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtState.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtState.ForeColor = System.Drawing.Color.Maroon
        Me.txtState.Location = New System.Drawing.Point(130, 300)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(140, 20)
        Me.txtState.TabIndex = 9
        Me.txtState.Text = ""
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Silver
        Me.Label1.Location = New System.Drawing.Point(70, 275)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 20)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "City :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCity
        '
        Me.txtCity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCity.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.ForeColor = System.Drawing.Color.Maroon
        Me.txtCity.Location = New System.Drawing.Point(130, 275)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(140, 20)
        Me.txtCity.TabIndex = 8
        Me.txtCity.Text = ""
        '
        'Label26
        '
        Me.Label26.ForeColor = System.Drawing.Color.Silver
        Me.Label26.Location = New System.Drawing.Point(15, 135)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(104, 20)
        Me.Label26.TabIndex = 97
        Me.Label26.Text = "Phone Number:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUserPhone
        '
        Me.txtUserPhone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserPhone.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserPhone.ForeColor = System.Drawing.Color.Maroon
        Me.txtUserPhone.Location = New System.Drawing.Point(130, 135)
        Me.txtUserPhone.Name = "txtUserPhone"
        Me.txtUserPhone.Size = New System.Drawing.Size(168, 20)
        Me.txtUserPhone.TabIndex = 4
        Me.txtUserPhone.Text = ""
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.Silver
        Me.Label10.Location = New System.Drawing.Point(15, 110)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 20)
        Me.Label10.TabIndex = 91
        Me.Label10.Text = "E-mail  Address:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUserEmail
        '
        Me.txtUserEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserEmail.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserEmail.ForeColor = System.Drawing.Color.Maroon
        Me.txtUserEmail.Location = New System.Drawing.Point(130, 110)
        Me.txtUserEmail.Name = "txtUserEmail"
        Me.txtUserEmail.Size = New System.Drawing.Size(168, 20)
        Me.txtUserEmail.TabIndex = 3
        Me.txtUserEmail.Text = ""
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.Silver
        Me.Label9.Location = New System.Drawing.Point(20, 225)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(104, 20)
        Me.Label9.TabIndex = 89
        Me.Label9.Text = "Company Name :"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUserCompanyName
        '
        Me.txtUserCompanyName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserCompanyName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserCompanyName.ForeColor = System.Drawing.Color.Maroon
        Me.txtUserCompanyName.Location = New System.Drawing.Point(130, 225)
        Me.txtUserCompanyName.Name = "txtUserCompanyName"
        Me.txtUserCompanyName.Size = New System.Drawing.Size(255, 20)
        Me.txtUserCompanyName.TabIndex = 6
        Me.txtUserCompanyName.Text = ""
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Silver
        Me.Label3.Location = New System.Drawing.Point(20, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 20)
        Me.Label3.TabIndex = 87
        Me.Label3.Text = "First && Last Name :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUserName
        '
        Me.txtUserName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserName.ForeColor = System.Drawing.Color.Maroon
        Me.txtUserName.Location = New System.Drawing.Point(130, 55)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(255, 20)
        Me.txtUserName.TabIndex = 0
        Me.txtUserName.Text = ""
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.DimGray
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(180, 580)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 20)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Submit"
        Me.btnCancel.Visible = False
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.DimGray
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.White
        Me.btnExit.Location = New System.Drawing.Point(10, 580)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(40, 20)
        Me.btnExit.TabIndex = 11
        Me.btnExit.Text = "Exit"
        '
        'lblError
        '
        Me.lblError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(10, 5)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(450, 23)
        Me.lblError.TabIndex = 104
        Me.lblError.Text = "Please take a few minutes and register SelneNo XJsizer software."
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optReject)
        Me.GroupBox1.Controls.Add(Me.optAccept)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Silver
        Me.GroupBox1.Location = New System.Drawing.Point(10, 395)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(450, 175)
        Me.GroupBox1.TabIndex = 105
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "License Agreement"
        '
        'optReject
        '
        Me.optReject.Checked = True
        Me.optReject.Location = New System.Drawing.Point(135, 145)
        Me.optReject.Name = "optReject"
        Me.optReject.Size = New System.Drawing.Size(85, 24)
        Me.optReject.TabIndex = 2
        Me.optReject.TabStop = True
        Me.optReject.Text = "I Reject"
        '
        'optAccept
        '
        Me.optAccept.Location = New System.Drawing.Point(240, 145)
        Me.optAccept.Name = "optAccept"
        Me.optAccept.Size = New System.Drawing.Size(85, 24)
        Me.optAccept.TabIndex = 1
        Me.optAccept.Text = "I Accept"
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox1.Location = New System.Drawing.Point(10, 20)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(430, 120)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = vbTab & vbTab & vbTab & "SELNENO CO., INC." & vbCrLf & _
            vbTab & "ELECTRONIC LICENSE AGREEMENT" & vbCrLf & _
            vbCrLf & _
            "NOTICE TO USER:" & vbCrLf & _
            vbCrLf & _
            "THIS IS A CONTRACT BY INSTALLING THIS SOFTWARE YOU ACCEPT" & vbCrLf & _
            "ALL THE TERMS AND CONDITIONS OF THIS AGREEMENT." & vbCrLf & _
            vbCrLf & _
            "SELNENO CO., INC. grants to you a nonexclusive limited" & vbCrLf & _
            "license to use and copy the Software, provided that you agree" & vbCrLf & _
            "to the following:" & vbCrLf & _
            vbCrLf & _
            "1. Use of the Software." & vbCrLf & _
            "You may install the Software in a single location on a single" & vbCrLf & _
            "hard disk. SelneNo Company reserves the right to restrict the use" & vbCrLf & _
            "of the software to any individual without cause." & vbCrLf & _
            vbCrLf & _
            "2. Copyright." & vbCrLf & _
            "The Software is owned by SELNENO CO., INC., and is also protected" & vbCrLf & _
            "by copyright law and international treaty provisions. You agree not" & vbCrLf & _
            "to modify, adapt, translate, reverse engineer, decompile, disassemble" & vbCrLf & _
            "or otherwise attempt to discover the source code of the Software." & vbCrLf & _
            "You may use trademarks only to identify printed output produced by" & vbCrLf & _
            "the Software, in accordance with accepted trademark practice, including" & vbCrLf & _
            "identification of trademark owner's name. Such use of any trademark" & vbCrLf & _
            "does not give you any rights of ownership in that trademark. Except" & vbCrLf & _
            "as stated above, this Agreement does not grant you any intellectual" & vbCrLf & _
            "property rights in the Software." & vbCrLf & _
            vbCrLf & _
            "3. No Warranty." & vbCrLf & _
            "The Software is provided to you ""AS IS,"" and you acknowledge that" & vbCrLf & _
            "it may contain errors. SELNENO CO., INC. disclaims any warranty or" & vbCrLf & _
            "liability obligations to you of any kind." & vbCrLf & _
            vbCrLf & _
            "SELNENO CO., INC. DO NOT AND CANNOT" & vbCrLf & _
            "WARRANT THE PERFORMANCE OR RESULTS YOU MAY OBTAIN BY USING THE" & vbCrLf & _
            "SOFTWARE OR DOCUMENTATION. SELNENO CO., INC. MAKES NO WARRANTIES," & vbCrLf & _
            "EXPRESS OR IMPLIED, AS TO NONINFRINGEMENT OF THIRD PARTY RIGHTS," & vbCrLf & _
            "MERCHANTABILITY, OR FITNESS FOR ANY PARTICULAR PURPOSE. IN NO EVENT" & vbCrLf & _
            "WILL SELNENO CO., INC. BE LIABLE TO YOU FOR ANY CONSEQUENTIAL," & vbCrLf & _
            "INCIDENTAL OR SPECIAL DAMAGES, INCLUDING ANY LOST PROFITS OR LOST" & vbCrLf & _
            "SAVINGS, EVEN IF A SELNENO CO., INC REPRESENTATIVE HAS BEEN ADVISED" & vbCrLf & _
            "OF THE POSSIBILITY OF SUCH DAMAGES, OR FOR ANY CLAIM BY ANY THIRD PARTY." & vbCrLf & _
            vbCrLf & _
            "Some provinces/states or jurisdictions do not allow the exclusion" & vbCrLf & _
            "or limitation of incidental, consequential or special damages, or the" & vbCrLf & _
            "exclusion of implied warranties or limitations on how long an implied" & vbCrLf & _
            "warranty may last, so the above limitations may not apply to you." & vbCrLf & _
            vbCrLf & _
            "By clicking on ""I Accept"", you are consenting to be bound by the" & vbCrLf & _
            "terms of the license agreement. If you do not agree to all the terms" & vbCrLf & _
            "of this agreement, click ""I Reject"" which will cancel the installation" & vbCrLf & _
            "process."
        '
        'frmRegistration
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(470, 610)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpUserInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmRegistration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmRegistration"
        Me.grpUserInfo.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
