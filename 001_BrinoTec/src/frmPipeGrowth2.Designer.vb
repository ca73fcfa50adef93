<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPipeGrowth2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPipeGrowth2))
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.grpPipeGrowth = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblAxialExtension = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblAxialCompression = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblGrowthXXX = New System.Windows.Forms.Label()
        Me.lblGrowth100 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPipeRun = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.grpMAX = New System.Windows.Forms.GroupBox()
        Me.cmbSaturatedSteam = New System.Windows.Forms.ComboBox()
        Me.chkSaturatedSteam = New System.Windows.Forms.CheckBox()
        Me.btnMAXUP = New System.Windows.Forms.Button()
        Me.btnMAXDOWN = New System.Windows.Forms.Button()
        Me.grpMIN = New System.Windows.Forms.GroupBox()
        Me.btnMINDOWN = New System.Windows.Forms.Button()
        Me.btnMINUP = New System.Windows.Forms.Button()
        Me.grpPipeMat = New System.Windows.Forms.GroupBox()
        Me.matCP = New System.Windows.Forms.RadioButton()
        Me.matSS = New System.Windows.Forms.RadioButton()
        Me.matCS = New System.Windows.Forms.RadioButton()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.grpPipeGrowth.SuspendLayout()
        Me.grpMAX.SuspendLayout()
        Me.grpMIN.SuspendLayout()
        Me.grpPipeMat.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.Color.Gainsboro
        Me.Label9.Location = New System.Drawing.Point(3, 346)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(584, 2)
        Me.Label9.TabIndex = 121
        '
        'Label12
        '
        Me.Label12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.Color.Gainsboro
        Me.Label12.Location = New System.Drawing.Point(3, 2)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(2, 344)
        Me.Label12.TabIndex = 120
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.Gainsboro
        Me.Label11.Location = New System.Drawing.Point(585, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(2, 344)
        Me.Label11.TabIndex = 119
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.Gainsboro
        Me.Label7.Location = New System.Drawing.Point(3, 2)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(584, 2)
        Me.Label7.TabIndex = 118
        '
        'grpPipeGrowth
        '
        Me.grpPipeGrowth.Controls.Add(Me.Label15)
        Me.grpPipeGrowth.Controls.Add(Me.lblAxialExtension)
        Me.grpPipeGrowth.Controls.Add(Me.Label10)
        Me.grpPipeGrowth.Controls.Add(Me.lblAxialCompression)
        Me.grpPipeGrowth.Controls.Add(Me.Label8)
        Me.grpPipeGrowth.Controls.Add(Me.Label5)
        Me.grpPipeGrowth.Controls.Add(Me.Label6)
        Me.grpPipeGrowth.Controls.Add(Me.lblGrowthXXX)
        Me.grpPipeGrowth.Controls.Add(Me.lblGrowth100)
        Me.grpPipeGrowth.Controls.Add(Me.Label4)
        Me.grpPipeGrowth.Controls.Add(Me.Label3)
        Me.grpPipeGrowth.Controls.Add(Me.Label2)
        Me.grpPipeGrowth.Controls.Add(Me.TextBox1)
        Me.grpPipeGrowth.Controls.Add(Me.Label1)
        Me.grpPipeGrowth.Controls.Add(Me.txtPipeRun)
        Me.grpPipeGrowth.Controls.Add(Me.Label14)
        Me.grpPipeGrowth.ForeColor = System.Drawing.Color.Gainsboro
        Me.grpPipeGrowth.Location = New System.Drawing.Point(16, 188)
        Me.grpPipeGrowth.Name = "grpPipeGrowth"
        Me.grpPipeGrowth.Size = New System.Drawing.Size(560, 96)
        Me.grpPipeGrowth.TabIndex = 117
        Me.grpPipeGrowth.TabStop = False
        Me.grpPipeGrowth.Text = "Thermal Expansion of Metal Pipe"
        '
        'Label15
        '
        Me.Label15.ForeColor = System.Drawing.Color.LightGray
        Me.Label15.Location = New System.Drawing.Point(512, 56)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(32, 24)
        Me.Label15.TabIndex = 107
        Me.Label15.Text = "80%"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAxialExtension
        '
        Me.lblAxialExtension.BackColor = System.Drawing.Color.White
        Me.lblAxialExtension.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAxialExtension.ForeColor = System.Drawing.Color.Black
        Me.lblAxialExtension.Location = New System.Drawing.Point(456, 24)
        Me.lblAxialExtension.Name = "lblAxialExtension"
        Me.lblAxialExtension.Size = New System.Drawing.Size(48, 24)
        Me.lblAxialExtension.TabIndex = 14
        Me.lblAxialExtension.Text = "0"
        Me.lblAxialExtension.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(336, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 23)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Axial Extension:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAxialCompression
        '
        Me.lblAxialCompression.BackColor = System.Drawing.Color.White
        Me.lblAxialCompression.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAxialCompression.ForeColor = System.Drawing.Color.Black
        Me.lblAxialCompression.Location = New System.Drawing.Point(456, 56)
        Me.lblAxialCompression.Name = "lblAxialCompression"
        Me.lblAxialCompression.Size = New System.Drawing.Size(48, 24)
        Me.lblAxialCompression.TabIndex = 12
        Me.lblAxialCompression.Text = "0"
        Me.lblAxialCompression.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(336, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 23)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Axial Compression:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(280, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 23)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "in"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(280, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 23)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "in"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGrowthXXX
        '
        Me.lblGrowthXXX.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrowthXXX.ForeColor = System.Drawing.Color.Red
        Me.lblGrowthXXX.Location = New System.Drawing.Point(200, 56)
        Me.lblGrowthXXX.Name = "lblGrowthXXX"
        Me.lblGrowthXXX.Size = New System.Drawing.Size(72, 23)
        Me.lblGrowthXXX.TabIndex = 7
        Me.lblGrowthXXX.Text = "0"
        Me.lblGrowthXXX.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGrowth100
        '
        Me.lblGrowth100.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrowth100.ForeColor = System.Drawing.Color.White
        Me.lblGrowth100.Location = New System.Drawing.Point(200, 32)
        Me.lblGrowth100.Name = "lblGrowth100"
        Me.lblGrowth100.Size = New System.Drawing.Size(72, 23)
        Me.lblGrowth100.TabIndex = 6
        Me.lblGrowth100.Text = "0"
        Me.lblGrowth100.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(120, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 23)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "ft    ---------->"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(120, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 23)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "ft    ---------->"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 23)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Per"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Gainsboro
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(64, 32)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(48, 20)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = "100"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(16, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Per"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPipeRun
        '
        Me.txtPipeRun.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPipeRun.Location = New System.Drawing.Point(64, 56)
        Me.txtPipeRun.Name = "txtPipeRun"
        Me.txtPipeRun.Size = New System.Drawing.Size(48, 20)
        Me.txtPipeRun.TabIndex = 0
        Me.txtPipeRun.Text = "0"
        Me.txtPipeRun.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.Color.LightGray
        Me.Label14.Location = New System.Drawing.Point(512, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 24)
        Me.Label14.TabIndex = 106
        Me.Label14.Text = "20%"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpMAX
        '
        Me.grpMAX.Controls.Add(Me.cmbSaturatedSteam)
        Me.grpMAX.Controls.Add(Me.chkSaturatedSteam)
        Me.grpMAX.Controls.Add(Me.btnMAXUP)
        Me.grpMAX.Controls.Add(Me.btnMAXDOWN)
        Me.grpMAX.ForeColor = System.Drawing.Color.Gainsboro
        Me.grpMAX.Location = New System.Drawing.Point(392, 20)
        Me.grpMAX.Name = "grpMAX"
        Me.grpMAX.Size = New System.Drawing.Size(184, 160)
        Me.grpMAX.TabIndex = 116
        Me.grpMAX.TabStop = False
        Me.grpMAX.Text = "MAX Temperature"
        '
        'cmbSaturatedSteam
        '
        Me.cmbSaturatedSteam.FormattingEnabled = True
        Me.cmbSaturatedSteam.Location = New System.Drawing.Point(8, 133)
        Me.cmbSaturatedSteam.Name = "cmbSaturatedSteam"
        Me.cmbSaturatedSteam.Size = New System.Drawing.Size(168, 21)
        Me.cmbSaturatedSteam.TabIndex = 101
        Me.cmbSaturatedSteam.Visible = False
        '
        'chkSaturatedSteam
        '
        Me.chkSaturatedSteam.Location = New System.Drawing.Point(8, 116)
        Me.chkSaturatedSteam.Name = "chkSaturatedSteam"
        Me.chkSaturatedSteam.Size = New System.Drawing.Size(120, 16)
        Me.chkSaturatedSteam.TabIndex = 100
        Me.chkSaturatedSteam.Text = "Saturated Steam :"
        '
        'btnMAXUP
        '
        Me.btnMAXUP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMAXUP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMAXUP.ForeColor = System.Drawing.Color.Gainsboro
        Me.btnMAXUP.Image = CType(resources.GetObject("btnMAXUP.Image"), System.Drawing.Image)
        Me.btnMAXUP.Location = New System.Drawing.Point(136, 16)
        Me.btnMAXUP.Name = "btnMAXUP"
        Me.btnMAXUP.Size = New System.Drawing.Size(40, 32)
        Me.btnMAXUP.TabIndex = 95
        '
        'btnMAXDOWN
        '
        Me.btnMAXDOWN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMAXDOWN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMAXDOWN.ForeColor = System.Drawing.Color.Gainsboro
        Me.btnMAXDOWN.Image = CType(resources.GetObject("btnMAXDOWN.Image"), System.Drawing.Image)
        Me.btnMAXDOWN.Location = New System.Drawing.Point(136, 48)
        Me.btnMAXDOWN.Name = "btnMAXDOWN"
        Me.btnMAXDOWN.Size = New System.Drawing.Size(40, 32)
        Me.btnMAXDOWN.TabIndex = 96
        '
        'grpMIN
        '
        Me.grpMIN.Controls.Add(Me.btnMINDOWN)
        Me.grpMIN.Controls.Add(Me.btnMINUP)
        Me.grpMIN.ForeColor = System.Drawing.Color.Gainsboro
        Me.grpMIN.Location = New System.Drawing.Point(200, 20)
        Me.grpMIN.Name = "grpMIN"
        Me.grpMIN.Size = New System.Drawing.Size(184, 160)
        Me.grpMIN.TabIndex = 115
        Me.grpMIN.TabStop = False
        Me.grpMIN.Text = "MIN temperature"
        '
        'btnMINDOWN
        '
        Me.btnMINDOWN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMINDOWN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMINDOWN.ForeColor = System.Drawing.Color.Gainsboro
        Me.btnMINDOWN.Image = CType(resources.GetObject("btnMINDOWN.Image"), System.Drawing.Image)
        Me.btnMINDOWN.Location = New System.Drawing.Point(136, 48)
        Me.btnMINDOWN.Name = "btnMINDOWN"
        Me.btnMINDOWN.Size = New System.Drawing.Size(40, 32)
        Me.btnMINDOWN.TabIndex = 98
        '
        'btnMINUP
        '
        Me.btnMINUP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMINUP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMINUP.ForeColor = System.Drawing.Color.Gainsboro
        Me.btnMINUP.Image = CType(resources.GetObject("btnMINUP.Image"), System.Drawing.Image)
        Me.btnMINUP.Location = New System.Drawing.Point(136, 16)
        Me.btnMINUP.Name = "btnMINUP"
        Me.btnMINUP.Size = New System.Drawing.Size(40, 32)
        Me.btnMINUP.TabIndex = 97
        '
        'grpPipeMat
        '
        Me.grpPipeMat.Controls.Add(Me.matCP)
        Me.grpPipeMat.Controls.Add(Me.matSS)
        Me.grpPipeMat.Controls.Add(Me.matCS)
        Me.grpPipeMat.ForeColor = System.Drawing.Color.Gainsboro
        Me.grpPipeMat.Location = New System.Drawing.Point(16, 20)
        Me.grpPipeMat.Name = "grpPipeMat"
        Me.grpPipeMat.Size = New System.Drawing.Size(176, 160)
        Me.grpPipeMat.TabIndex = 114
        Me.grpPipeMat.TabStop = False
        Me.grpPipeMat.Text = "Mating Pipe Material"
        '
        'matCP
        '
        Me.matCP.Location = New System.Drawing.Point(16, 96)
        Me.matCP.Name = "matCP"
        Me.matCP.Size = New System.Drawing.Size(155, 25)
        Me.matCP.TabIndex = 2
        Me.matCP.Text = "Copper"
        '
        'matSS
        '
        Me.matSS.Location = New System.Drawing.Point(16, 64)
        Me.matSS.Name = "matSS"
        Me.matSS.Size = New System.Drawing.Size(152, 25)
        Me.matSS.TabIndex = 1
        Me.matSS.Text = "Type 304 Stainless Steel"
        '
        'matCS
        '
        Me.matCS.Checked = True
        Me.matCS.Location = New System.Drawing.Point(16, 30)
        Me.matCS.Name = "matCS"
        Me.matCS.Size = New System.Drawing.Size(155, 25)
        Me.matCS.TabIndex = 0
        Me.matCS.TabStop = True
        Me.matCS.Text = "Carbon Steel"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.Black
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnCancel.Location = New System.Drawing.Point(296, 304)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 25)
        Me.btnCancel.TabIndex = 113
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.Black
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnOK.Location = New System.Drawing.Point(176, 304)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(112, 25)
        Me.btnOK.TabIndex = 112
        Me.btnOK.Text = "Apply and Close"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'frmPipeGrowth2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(590, 349)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.grpPipeGrowth)
        Me.Controls.Add(Me.grpMAX)
        Me.Controls.Add(Me.grpMIN)
        Me.Controls.Add(Me.grpPipeMat)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmPipeGrowth2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pipe Growth"
        Me.grpPipeGrowth.ResumeLayout(False)
        Me.grpPipeGrowth.PerformLayout()
        Me.grpMAX.ResumeLayout(False)
        Me.grpMIN.ResumeLayout(False)
        Me.grpPipeMat.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents grpPipeGrowth As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblAxialExtension As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblAxialCompression As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblGrowthXXX As System.Windows.Forms.Label
    Friend WithEvents lblGrowth100 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPipeRun As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents grpMAX As System.Windows.Forms.GroupBox
    Friend WithEvents chkSaturatedSteam As System.Windows.Forms.CheckBox
    Friend WithEvents btnMAXUP As System.Windows.Forms.Button
    Friend WithEvents btnMAXDOWN As System.Windows.Forms.Button
    Friend WithEvents grpMIN As System.Windows.Forms.GroupBox
    Friend WithEvents btnMINDOWN As System.Windows.Forms.Button
    Friend WithEvents btnMINUP As System.Windows.Forms.Button
    Friend WithEvents grpPipeMat As System.Windows.Forms.GroupBox
    Friend WithEvents matCP As System.Windows.Forms.RadioButton
    Friend WithEvents matSS As System.Windows.Forms.RadioButton
    Friend WithEvents matCS As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents cmbSaturatedSteam As System.Windows.Forms.ComboBox
End Class
