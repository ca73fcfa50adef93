Partial Class frmQuote
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuote))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblQuoteNumber = New System.Windows.Forms.Label()
        Me.btnNewShipTo = New System.Windows.Forms.Button()
        Me.cmbShipToName = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbCustomerName = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblShipContact = New System.Windows.Forms.Label()
        Me.lblShipPhone = New System.Windows.Forms.Label()
        Me.lblShipAddress2 = New System.Windows.Forms.Label()
        Me.lblShipAddress = New System.Windows.Forms.Label()
        Me.lblShipName = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblCustFax = New System.Windows.Forms.Label()
        Me.lblCustPhone = New System.Windows.Forms.Label()
        Me.lblCustAddress2 = New System.Windows.Forms.Label()
        Me.lblCustAddress = New System.Windows.Forms.Label()
        Me.lblCustName = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtProjectTag = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtShipVia = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRevision = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtShipDate = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.numWeeks = New System.Windows.Forms.NumericUpDown()
        Me.lblWeeks = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.numWeeks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(30, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Quote Number:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblQuoteNumber
        '
        Me.lblQuoteNumber.BackColor = System.Drawing.Color.Gainsboro
        Me.lblQuoteNumber.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuoteNumber.ForeColor = System.Drawing.Color.Maroon
        Me.lblQuoteNumber.Location = New System.Drawing.Point(140, 15)
        Me.lblQuoteNumber.Name = "lblQuoteNumber"
        Me.lblQuoteNumber.Size = New System.Drawing.Size(170, 16)
        Me.lblQuoteNumber.TabIndex = 1
        '
        'btnNewShipTo
        '
        Me.btnNewShipTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnNewShipTo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNewShipTo.Location = New System.Drawing.Point(560, 75)
        Me.btnNewShipTo.Name = "btnNewShipTo"
        Me.btnNewShipTo.Size = New System.Drawing.Size(88, 23)
        Me.btnNewShipTo.TabIndex = 98
        Me.btnNewShipTo.Text = "New Ship To"
        Me.btnNewShipTo.UseVisualStyleBackColor = False
        '
        'cmbShipToName
        '
        Me.cmbShipToName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbShipToName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShipToName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbShipToName.Location = New System.Drawing.Point(135, 75)
        Me.cmbShipToName.Name = "cmbShipToName"
        Me.cmbShipToName.Size = New System.Drawing.Size(420, 23)
        Me.cmbShipToName.TabIndex = 97
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(20, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 18)
        Me.Label11.TabIndex = 96
        Me.Label11.Text = "Customer  Name:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(30, 75)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 18)
        Me.Label10.TabIndex = 95
        Me.Label10.Text = "Ship To  Name:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbCustomerName
        '
        Me.cmbCustomerName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbCustomerName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCustomerName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCustomerName.Location = New System.Drawing.Point(135, 40)
        Me.cmbCustomerName.Name = "cmbCustomerName"
        Me.cmbCustomerName.Size = New System.Drawing.Size(515, 23)
        Me.cmbCustomerName.TabIndex = 94
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.ForeColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(0, 430)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(752, 35)
        Me.Panel1.TabIndex = 99
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Navy
        Me.LinkLabel1.Location = New System.Drawing.Point(104, 8)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(152, 23)
        Me.LinkLabel1.TabIndex = 49
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Customer Work Order"
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.Navy
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.DarkSalmon
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(652, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 23)
        Me.btnCancel.TabIndex = 48
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.YellowGreen
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(5, 5)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 23)
        Me.btnOK.TabIndex = 47
        Me.btnOK.Text = "Save"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 120)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(730, 190)
        Me.GroupBox1.TabIndex = 100
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Quotation Header"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.LightGray
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.lblShipContact)
        Me.Panel3.Controls.Add(Me.lblShipPhone)
        Me.Panel3.Controls.Add(Me.lblShipAddress2)
        Me.Panel3.Controls.Add(Me.lblShipAddress)
        Me.Panel3.Controls.Add(Me.lblShipName)
        Me.Panel3.Location = New System.Drawing.Point(370, 45)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(345, 130)
        Me.Panel3.TabIndex = 5
        '
        'lblShipContact
        '
        Me.lblShipContact.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShipContact.Location = New System.Drawing.Point(15, 95)
        Me.lblShipContact.Name = "lblShipContact"
        Me.lblShipContact.Size = New System.Drawing.Size(315, 20)
        Me.lblShipContact.TabIndex = 7
        Me.lblShipContact.Text = "Contact"
        '
        'lblShipPhone
        '
        Me.lblShipPhone.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShipPhone.Location = New System.Drawing.Point(15, 75)
        Me.lblShipPhone.Name = "lblShipPhone"
        Me.lblShipPhone.Size = New System.Drawing.Size(315, 20)
        Me.lblShipPhone.TabIndex = 6
        Me.lblShipPhone.Text = "Phone"
        '
        'lblShipAddress2
        '
        Me.lblShipAddress2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShipAddress2.Location = New System.Drawing.Point(15, 55)
        Me.lblShipAddress2.Name = "lblShipAddress2"
        Me.lblShipAddress2.Size = New System.Drawing.Size(315, 20)
        Me.lblShipAddress2.TabIndex = 5
        Me.lblShipAddress2.Text = "Address 2"
        '
        'lblShipAddress
        '
        Me.lblShipAddress.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShipAddress.Location = New System.Drawing.Point(15, 35)
        Me.lblShipAddress.Name = "lblShipAddress"
        Me.lblShipAddress.Size = New System.Drawing.Size(315, 20)
        Me.lblShipAddress.TabIndex = 4
        Me.lblShipAddress.Text = "Address"
        '
        'lblShipName
        '
        Me.lblShipName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShipName.Location = New System.Drawing.Point(15, 10)
        Me.lblShipName.Name = "lblShipName"
        Me.lblShipName.Size = New System.Drawing.Size(315, 23)
        Me.lblShipName.TabIndex = 3
        Me.lblShipName.Text = "Company Name"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Navy
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(370, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(345, 20)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Ship To:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightGray
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblCustFax)
        Me.Panel2.Controls.Add(Me.lblCustPhone)
        Me.Panel2.Controls.Add(Me.lblCustAddress2)
        Me.Panel2.Controls.Add(Me.lblCustAddress)
        Me.Panel2.Controls.Add(Me.lblCustName)
        Me.Panel2.Location = New System.Drawing.Point(15, 45)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(345, 130)
        Me.Panel2.TabIndex = 3
        '
        'lblCustFax
        '
        Me.lblCustFax.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustFax.Location = New System.Drawing.Point(15, 95)
        Me.lblCustFax.Name = "lblCustFax"
        Me.lblCustFax.Size = New System.Drawing.Size(315, 20)
        Me.lblCustFax.TabIndex = 7
        Me.lblCustFax.Text = "Fax"
        '
        'lblCustPhone
        '
        Me.lblCustPhone.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustPhone.Location = New System.Drawing.Point(15, 75)
        Me.lblCustPhone.Name = "lblCustPhone"
        Me.lblCustPhone.Size = New System.Drawing.Size(315, 20)
        Me.lblCustPhone.TabIndex = 6
        Me.lblCustPhone.Text = "Phone"
        '
        'lblCustAddress2
        '
        Me.lblCustAddress2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustAddress2.Location = New System.Drawing.Point(15, 55)
        Me.lblCustAddress2.Name = "lblCustAddress2"
        Me.lblCustAddress2.Size = New System.Drawing.Size(315, 20)
        Me.lblCustAddress2.TabIndex = 5
        Me.lblCustAddress2.Text = "Address 2"
        '
        'lblCustAddress
        '
        Me.lblCustAddress.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustAddress.Location = New System.Drawing.Point(15, 35)
        Me.lblCustAddress.Name = "lblCustAddress"
        Me.lblCustAddress.Size = New System.Drawing.Size(315, 20)
        Me.lblCustAddress.TabIndex = 4
        Me.lblCustAddress.Text = "Address"
        '
        'lblCustName
        '
        Me.lblCustName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustName.Location = New System.Drawing.Point(15, 10)
        Me.lblCustName.Name = "lblCustName"
        Me.lblCustName.Size = New System.Drawing.Size(315, 23)
        Me.lblCustName.TabIndex = 3
        Me.lblCustName.Text = "Company Name"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Navy
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(15, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(345, 20)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Bill To:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtProjectTag
        '
        Me.txtProjectTag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProjectTag.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProjectTag.ForeColor = System.Drawing.Color.Maroon
        Me.txtProjectTag.Location = New System.Drawing.Point(135, 320)
        Me.txtProjectTag.Name = "txtProjectTag"
        Me.txtProjectTag.Size = New System.Drawing.Size(515, 21)
        Me.txtProjectTag.TabIndex = 101
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(60, 320)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 18)
        Me.Label5.TabIndex = 102
        Me.Label5.Text = "Project Tag :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtShipVia
        '
        Me.txtShipVia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtShipVia.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShipVia.ForeColor = System.Drawing.Color.Maroon
        Me.txtShipVia.Location = New System.Drawing.Point(135, 370)
        Me.txtShipVia.Name = "txtShipVia"
        Me.txtShipVia.Size = New System.Drawing.Size(240, 21)
        Me.txtShipVia.TabIndex = 103
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(65, 370)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 18)
        Me.Label4.TabIndex = 104
        Me.Label4.Text = "Ship Via :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRevision
        '
        Me.txtRevision.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRevision.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRevision.ForeColor = System.Drawing.Color.Maroon
        Me.txtRevision.Location = New System.Drawing.Point(135, 395)
        Me.txtRevision.Name = "txtRevision"
        Me.txtRevision.Size = New System.Drawing.Size(40, 21)
        Me.txtRevision.TabIndex = 105
        Me.txtRevision.Text = "0"
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(65, 395)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 18)
        Me.Label6.TabIndex = 106
        Me.Label6.Text = "Revision :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(55, 345)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 18)
        Me.Label7.TabIndex = 107
        Me.Label7.Text = "Lead Time  :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtShipDate
        '
        Me.txtShipDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtShipDate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShipDate.ForeColor = System.Drawing.Color.Maroon
        Me.txtShipDate.Location = New System.Drawing.Point(265, 345)
        Me.txtShipDate.Name = "txtShipDate"
        Me.txtShipDate.Size = New System.Drawing.Size(110, 21)
        Me.txtShipDate.TabIndex = 108
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button1.Location = New System.Drawing.Point(380, 345)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(23, 20)
        Me.Button1.TabIndex = 109
        '
        'numWeeks
        '
        Me.numWeeks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numWeeks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numWeeks.Location = New System.Drawing.Point(135, 345)
        Me.numWeeks.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numWeeks.Name = "numWeeks"
        Me.numWeeks.Size = New System.Drawing.Size(40, 21)
        Me.numWeeks.TabIndex = 110
        Me.numWeeks.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numWeeks.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        Me.numWeeks.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'lblWeeks
        '
        Me.lblWeeks.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblWeeks.Location = New System.Drawing.Point(180, 345)
        Me.lblWeeks.Name = "lblWeeks"
        Me.lblWeeks.Size = New System.Drawing.Size(60, 20)
        Me.lblWeeks.TabIndex = 111
        Me.lblWeeks.Text = "Weeks"
        Me.lblWeeks.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmQuote
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(749, 466)
        Me.Controls.Add(Me.lblWeeks)
        Me.Controls.Add(Me.numWeeks)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtShipDate)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtRevision)
        Me.Controls.Add(Me.txtShipVia)
        Me.Controls.Add(Me.txtProjectTag)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnNewShipTo)
        Me.Controls.Add(Me.cmbShipToName)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmbCustomerName)
        Me.Controls.Add(Me.lblQuoteNumber)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmQuote"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Quote"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.numWeeks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblQuoteNumber As System.Windows.Forms.Label

    Friend WithEvents btnNewShipTo As System.Windows.Forms.Button
    Friend WithEvents cmbShipToName As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbCustomerName As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblCustAddress As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblCustName As System.Windows.Forms.Label
    Friend WithEvents lblCustPhone As System.Windows.Forms.Label
    Friend WithEvents lblCustFax As System.Windows.Forms.Label
    Friend WithEvents lblShipContact As System.Windows.Forms.Label
    Friend WithEvents lblShipPhone As System.Windows.Forms.Label
    Friend WithEvents lblShipAddress2 As System.Windows.Forms.Label
    Friend WithEvents lblShipAddress As System.Windows.Forms.Label
    Friend WithEvents lblShipName As System.Windows.Forms.Label
    Friend WithEvents lblCustAddress2 As System.Windows.Forms.Label
    Friend WithEvents txtProjectTag As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtShipVia As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRevision As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtShipDate As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents numWeeks As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblWeeks As System.Windows.Forms.Label
End Class
