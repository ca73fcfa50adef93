<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.Quotes = New System.Windows.Forms.MenuItem()
        Me.mnuQuotes_New = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mnuQuotes_Customers = New System.Windows.Forms.MenuItem()
        Me.mnuQuotes_ShipTo = New System.Windows.Forms.MenuItem()
        Me.Orders = New System.Windows.Forms.MenuItem()
        Me.mnuConnectionMode_Local = New System.Windows.Forms.MenuItem()
        Me.mnuConnectionMode_Network = New System.Windows.Forms.MenuItem()
        Me.btnNewQuotation = New System.Windows.Forms.Button()
        Me.btnNewQuotationItem = New System.Windows.Forms.Button()
        Me.btnOpenQuote = New System.Windows.Forms.Button()
        Me.btnOpenQuotationItem = New System.Windows.Forms.Button()
        Me.SplitPanel = New System.Windows.Forms.Panel()
        Me.JrGrid2 = New BrinoTec.JRGrid()
        Me.JrGrid1 = New BrinoTec.JRGrid()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.Quotes, Me.Orders})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "File"
        '
        'Quotes
        '
        Me.Quotes.Index = 1
        Me.Quotes.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuQuotes_New, Me.MenuItem3, Me.mnuQuotes_Customers, Me.mnuQuotes_ShipTo})
        Me.Quotes.Text = "Quotes"
        '
        'mnuQuotes_New
        '
        Me.mnuQuotes_New.Index = 0
        Me.mnuQuotes_New.Text = "New"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'mnuQuotes_Customers
        '
        Me.mnuQuotes_Customers.Index = 2
        Me.mnuQuotes_Customers.Text = "Customers..."
        '
        'mnuQuotes_ShipTo
        '
        Me.mnuQuotes_ShipTo.Index = 3
        Me.mnuQuotes_ShipTo.Text = "Ship To..."
        '
        'Orders
        '
        Me.Orders.Index = 2
        Me.Orders.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConnectionMode_Local, Me.mnuConnectionMode_Network})
        Me.Orders.Text = "Connection Mode"
        '
        'mnuConnectionMode_Local
        '
        Me.mnuConnectionMode_Local.Checked = True
        Me.mnuConnectionMode_Local.Index = 0
        Me.mnuConnectionMode_Local.Text = "Local"
        '
        'mnuConnectionMode_Network
        '
        Me.mnuConnectionMode_Network.Index = 1
        Me.mnuConnectionMode_Network.Text = "Network"
        '
        'btnNewQuotation
        '
        Me.btnNewQuotation.BackColor = System.Drawing.Color.Maroon
        Me.btnNewQuotation.ForeColor = System.Drawing.Color.White
        Me.btnNewQuotation.Location = New System.Drawing.Point(8, 16)
        Me.btnNewQuotation.Name = "btnNewQuotation"
        Me.btnNewQuotation.Size = New System.Drawing.Size(136, 23)
        Me.btnNewQuotation.TabIndex = 20
        Me.btnNewQuotation.Text = "New Quotation"
        Me.btnNewQuotation.UseVisualStyleBackColor = False
        '
        'btnNewQuotationItem
        '
        Me.btnNewQuotationItem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNewQuotationItem.BackColor = System.Drawing.Color.Maroon
        Me.btnNewQuotationItem.ForeColor = System.Drawing.Color.White
        Me.btnNewQuotationItem.Location = New System.Drawing.Point(8, 58)
        Me.btnNewQuotationItem.Name = "btnNewQuotationItem"
        Me.btnNewQuotationItem.Size = New System.Drawing.Size(136, 23)
        Me.btnNewQuotationItem.TabIndex = 26
        Me.btnNewQuotationItem.Text = "New Quotation Item"
        Me.btnNewQuotationItem.UseVisualStyleBackColor = False
        '
        'btnOpenQuote
        '
        Me.btnOpenQuote.BackColor = System.Drawing.Color.ForestGreen
        Me.btnOpenQuote.Enabled = False
        Me.btnOpenQuote.ForeColor = System.Drawing.Color.White
        Me.btnOpenQuote.Location = New System.Drawing.Point(152, 16)
        Me.btnOpenQuote.Name = "btnOpenQuote"
        Me.btnOpenQuote.Size = New System.Drawing.Size(136, 23)
        Me.btnOpenQuote.TabIndex = 27
        Me.btnOpenQuote.Text = "Open Quotation"
        Me.btnOpenQuote.UseVisualStyleBackColor = False
        '
        'btnOpenQuotationItem
        '
        Me.btnOpenQuotationItem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOpenQuotationItem.BackColor = System.Drawing.Color.ForestGreen
        Me.btnOpenQuotationItem.Enabled = False
        Me.btnOpenQuotationItem.ForeColor = System.Drawing.Color.White
        Me.btnOpenQuotationItem.Location = New System.Drawing.Point(152, 58)
        Me.btnOpenQuotationItem.Name = "btnOpenQuotationItem"
        Me.btnOpenQuotationItem.Size = New System.Drawing.Size(136, 23)
        Me.btnOpenQuotationItem.TabIndex = 28
        Me.btnOpenQuotationItem.Text = "Open Quotation Item"
        Me.btnOpenQuotationItem.UseVisualStyleBackColor = False
        '
        'SplitPanel
        '
        Me.SplitPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitPanel.BackColor = System.Drawing.Color.White
        Me.SplitPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitPanel.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.SplitPanel.Location = New System.Drawing.Point(8, 42)
        Me.SplitPanel.Name = "SplitPanel"
        Me.SplitPanel.Size = New System.Drawing.Size(1008, 8)
        Me.SplitPanel.TabIndex = 29
        '
        'JrGrid2
        '
        Me.JrGrid2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JrGrid2.BackColor = System.Drawing.Color.White
        Me.JrGrid2.jrBackColor = System.Drawing.Color.White
        Me.JrGrid2.jrCurrentSelectedRow = 0
        Me.JrGrid2.jrDataSource = Nothing
        Me.JrGrid2.jrFont = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JrGrid2.jrHighlightColor = System.Drawing.Color.Salmon
        Me.JrGrid2.jrKeyColumnName = "QuoteItemID"
        Me.JrGrid2.jrRowHeight = 120
        Me.JrGrid2.Location = New System.Drawing.Point(8, 82)
        Me.JrGrid2.Name = "JrGrid2"
        Me.JrGrid2.Size = New System.Drawing.Size(1008, 296)
        Me.JrGrid2.TabIndex = 25
        '
        'JrGrid1
        '
        Me.JrGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JrGrid1.BackColor = System.Drawing.Color.White
        Me.JrGrid1.jrBackColor = System.Drawing.Color.White
        Me.JrGrid1.jrCurrentSelectedRow = 0
        Me.JrGrid1.jrDataSource = Nothing
        Me.JrGrid1.jrFont = New System.Drawing.Font("MS Reference Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JrGrid1.jrHighlightColor = System.Drawing.Color.Salmon
        Me.JrGrid1.jrKeyColumnName = "QuoteID"
        Me.JrGrid1.jrRowHeight = 22
        Me.JrGrid1.Location = New System.Drawing.Point(8, 40)
        Me.JrGrid1.Name = "JrGrid1"
        Me.JrGrid1.Size = New System.Drawing.Size(1008, 0)
        Me.JrGrid1.TabIndex = 24
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(1024, 387)
        Me.Controls.Add(Me.SplitPanel)
        Me.Controls.Add(Me.btnOpenQuotationItem)
        Me.Controls.Add(Me.btnOpenQuote)
        Me.Controls.Add(Me.btnNewQuotationItem)
        Me.Controls.Add(Me.JrGrid2)
        Me.Controls.Add(Me.JrGrid1)
        Me.Controls.Add(Me.btnNewQuotation)
        Me.Menu = Me.MainMenu1
        Me.Name = "MainForm"
        Me.ShowInTaskbar = False
        Me.Text = "Selneno Order Main Form"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Quotes As System.Windows.Forms.MenuItem
    Friend WithEvents Orders As System.Windows.Forms.MenuItem

    Friend WithEvents JrGrid1 As BrinoTec.JRGrid
    Friend WithEvents JrGrid2 As BrinoTec.JRGrid
    Friend WithEvents mnuQuotes_New As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuotes_Customers As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuotes_ShipTo As System.Windows.Forms.MenuItem
    Friend WithEvents btnOpenQuote As System.Windows.Forms.Button
    Friend WithEvents btnOpenQuotationItem As System.Windows.Forms.Button
    Friend WithEvents SplitPanel As System.Windows.Forms.Panel
    Friend WithEvents btnNewQuotationItem As System.Windows.Forms.Button
    Friend WithEvents btnNewQuotation As System.Windows.Forms.Button
    Friend WithEvents mnuConnectionMode_Local As System.Windows.Forms.MenuItem
    Friend WithEvents mnuConnectionMode_Network As System.Windows.Forms.MenuItem
End Class
