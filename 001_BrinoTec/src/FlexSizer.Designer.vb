<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FlexSizer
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
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Timer1 As Timer
    Friend WithEvents lnkBellowDesign As LinkLabel
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents lnkProjects As LinkLabel
    Friend WithEvents lnkUserInfo As LinkLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FlexSizer))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lnkBellowDesign = New System.Windows.Forms.LinkLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lnkProjects = New System.Windows.Forms.LinkLabel()
        Me.lnkUserInfo = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Black
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button1.Location = New System.Drawing.Point(275, 25)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(64, 20)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "EXIT"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'lnkBellowDesign
        '
        Me.lnkBellowDesign.BackColor = System.Drawing.Color.Black
        Me.lnkBellowDesign.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkBellowDesign.ForeColor = System.Drawing.Color.White
        Me.lnkBellowDesign.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkBellowDesign.LinkColor = System.Drawing.Color.White
        Me.lnkBellowDesign.Location = New System.Drawing.Point(410, 420)
        Me.lnkBellowDesign.Name = "lnkBellowDesign"
        Me.lnkBellowDesign.Size = New System.Drawing.Size(135, 32)
        Me.lnkBellowDesign.TabIndex = 2
        Me.lnkBellowDesign.TabStop = True
        Me.lnkBellowDesign.Text = "Bellow Design"
        Me.lnkBellowDesign.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lnkProjects
        '
        Me.lnkProjects.BackColor = System.Drawing.Color.Black
        Me.lnkProjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkProjects.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lnkProjects.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkProjects.LinkColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lnkProjects.Location = New System.Drawing.Point(415, 450)
        Me.lnkProjects.Name = "lnkProjects"
        Me.lnkProjects.Size = New System.Drawing.Size(80, 32)
        Me.lnkProjects.TabIndex = 3
        Me.lnkProjects.TabStop = True
        Me.lnkProjects.Text = "Projects"
        Me.lnkProjects.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lnkUserInfo
        '
        Me.lnkUserInfo.BackColor = System.Drawing.Color.Black
        Me.lnkUserInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkUserInfo.ForeColor = System.Drawing.Color.White
        Me.lnkUserInfo.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkUserInfo.LinkColor = System.Drawing.Color.White
        Me.lnkUserInfo.Location = New System.Drawing.Point(420, 480)
        Me.lnkUserInfo.Name = "lnkUserInfo"
        Me.lnkUserInfo.Size = New System.Drawing.Size(90, 20)
        Me.lnkUserInfo.TabIndex = 4
        Me.lnkUserInfo.TabStop = True
        Me.lnkUserInfo.Text = "User Information"
        Me.lnkUserInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(595, 595)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'FlexSizer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(615, 615)
        Me.Controls.Add(Me.lnkUserInfo)
        Me.Controls.Add(Me.lnkProjects)
        Me.Controls.Add(Me.lnkBellowDesign)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FlexSizer"
        Me.Opacity = 0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FlexSizer"
        Me.TransparencyKey = System.Drawing.Color.Lavender
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
