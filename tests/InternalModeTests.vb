' BrinoTec's Internal mode: Data\FLEXmaster.mdb and Data\FLEXParts.mdb beside the exe (SQLite files made from the schema
' scripts that ship in Data\), read and written through the Access stand-in (stubs/OleDb) in Local mode.
Public Class InternalModeTests
    Implements IDisposable

    Private ReadOnly Da As New DataAccessLayer.SQLDataAccessLayer(DataAccessLayer.SQLDataAccessLayer.ConnectionMode.Local)
    Private ReadOnly RunMode As BrinoTec.Globals.ApplicationMode = modMain.RunMode

    Public Sub New()
        For Each name As String In {"FLEXmaster", "FLEXParts"}
            File.Delete(BinDir & "Data/" & name & ".mdb")
            Using connection As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & BinDir & "Data/" & name & ".mdb"), command As Mono.Data.Sqlite.SqliteCommand = connection.CreateCommand()
                connection.Open()
                command.CommandText = File.ReadAllText(BinDir & "Data/" & name & ".sql") & If(name = "FLEXmaster", "INSERT INTO sqlite_sequence VALUES ('tblFLEXmaster_QuotationItems', 40000);", "")
                command.ExecuteNonQuery()
            End Using
        Next
        modMain.RunMode = BrinoTec.Globals.ApplicationMode.Internal
        modMain.DBConnectionMode = DataAccessLayer.SQLDataAccessLayer.ConnectionMode.Local
        ' what Main sets before the splash
        modMain.ResolutionSF = 1
        modMain.DocumentImageSize = New Size(816, 1056)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(BinDir & "Data/FLEXmaster.mdb")
        File.Delete(BinDir & "Data/FLEXParts.mdb")
        modMain.RunMode = RunMode
        modMain.CurrentQuote = Nothing
        modMain.CurrentQuoteItem = Nothing
    End Sub

    ' Runs work on MainForm opened as the splash's Projects link opens it, then closes it.
    Private Shared Sub InMainForm(work As Action(Of MainForm))
        OnForm(Of MainForm)(Sub(m)
                                work(m)
                                m.Close()
                            End Sub)
        Handle(New FlexSizer, "lnkProjects_LinkClicked", Nothing)
    End Sub

    ' A left mouse press on a row's first visible cell, as a user picks a row of a JRGrid.
    Private Shared Sub PickRow(grid As JRGrid, row As Integer)
        Dim cell As Control = grid.Panel1.Controls.Cast(Of Control)().First(Function(c) c.Name.StartsWith("Cell_" & row & "-"))
        grid.GetType().GetMethod("CustomButton_MouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {cell, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub

    Private Function NewCustomer(name As String) As Integer
        Return Da.CreateNewCustomer(New Customer(0, name, "", "US", "1 Main St", "Springfield", "IL", "62701", "555-0100", ""))
    End Function

    ' The rules the jobs rest on: text values go in as parameters, @@IDENTITY gives each insert's AutoNumber, an empty
    ' result is an empty list, and a date written into the SQL as text comes back as that date.
    <Fact>
    Public Sub AccessStatementsRunOnSqlite()
        Assert.Equal(0, Da.GetQuotes("").Count)
        Assert.Equal(1, NewCustomer("Zed's Pipe & Co."))
        Assert.Equal(2, NewCustomer("Acme"))
        Assert.Equal({"Acme", "Zed's Pipe & Co."}, Da.GetCustomers("").Cast(Of Customer)().Select(Function(c) c.CustName).ToArray())
        Assert.Equal(0, Da.GetShipTo(" WHERE (CustomerID=2)").Count)
        Dim shipped As New Date(2027, 3, 4)
        Assert.Equal(1, Da.CreateNewQuote(New Quote(0, 2, 0, Date.Now, shipped, 5, "Truck", 0, "Tag", 1)))
        Dim quote As Quote = Da.GetQuotes("")(0)
        Assert.Equal({"QFLH000001", "Acme", "Truck"}, {quote.QuoteNumber, quote.CustomerName, quote.ShipVIA})
        Assert.Equal(shipped, quote.DateShipped)
        Assert.Equal(Date.Today, quote.DateEntered.Date)
    End Sub

    ' Quotes > Customers... adds a customer, then edits it.
    <Fact>
    Public Sub CustomersAreAddedAndEdited()
        Dim listed As String() = Nothing
        OnForm(Of frmCustomers)(Sub(f)
                                    f.btnNew.PerformClick()
                                    f.txtName.Text = "Acme"
                                    f.txtCity.Text = "Springfield"
                                    f.btnSave.PerformClick()
                                    f.txtCity.Text = "Shelbyville"
                                    f.btnSave.PerformClick()
                                    listed = f.lstCustomers.Items.Cast(Of String)().ToArray()
                                    f.btnClose.PerformClick()
                                End Sub)
        InMainForm(Sub(m) m.mnuQuotes_Customers.PerformClick())
        Assert.Equal({"Acme"}, listed)
        Dim customer As Customer = Da.GetCustomers("")(0)
        Assert.Equal({"Acme", "Shelbyville"}, {customer.CustName, customer.CustCity})
    End Sub

    ' Projects lists the quotes (newest first) and, for the quote picked, its items.
    <Fact>
    Public Sub ProjectsListsTheQuotesAndThePickedQuotesItems()
        NewCustomer("Acme")
        For Each tag As String In {"First", "Second"}
            Dim quoteID As Integer = Da.CreateNewQuote(New Quote(0, 1, 0, Date.Now, Date.Now, 3, "", 0, tag, 0))
            Da.CreateNewQuoteItem(New QuoteItem(0, quoteID, 0, tag & " bellows", "Product=Bellow", 2, 100, 5))
        Next
        Dim quotes As String() = Nothing, items As String() = Nothing, headings As Integer
        InMainForm(Sub(m)
                       quotes = m.JrGrid1.Panel1.Controls.Cast(Of Control)().Select(Function(c) c.Text).ToArray()
                       PickRow(m.JrGrid1, 1)
                       PickRow(m.JrGrid1, 1)
                       items = m.JrGrid2.Panel1.Controls.Cast(Of Control)().Select(Function(c) c.Text).ToArray()
                       headings = m.JrGrid2.Panel2.Controls.Count
                   End Sub)
        Assert.Equal({"QFLH000002", "Acme", "Second"}, quotes.Take(3).ToArray())
        Assert.Equal({"QFLH000001", "Acme", "First"}, quotes.Skip(5).Take(3).ToArray())
        Assert.Equal({"1", "First bellows", "2", "100", "5"}, items)
        Assert.Equal(5, headings)
    End Sub

    ' Quotes > New saves a quotation (customer, ship date picked in the calendar, lead time, ship via, tag; Save saves
    ' it at once with no ship-to picked); Open Quote shows it again and saves the edits (a ship-to, the tag), with the items'
    ' extended price as its total.
    <Fact>
    Public Sub QuotationsAreMadeAndEdited()
        NewCustomer("Acme")
        For Each name As String In {"Plant 1", "Plant 2"}
            Da.CreateNewShipTo(New ShipTo(0, 1, name, "", "US", "", "", "", "", "", ""))
        Next
        Dim shipDate As New Date(2027, 5, 6)
        OnForm(Of frmQuote)(Sub(f)
                                f.cmbCustomerName.SelectedIndex = 0
                                OnForm(Of frmCalendar)(Sub(c)
                                                           c.MonthCalendar1.SetDate(shipDate)
                                                           c.btnOK.PerformClick()
                                                       End Sub)
                                f.Button1.PerformClick()
                                f.numWeeks.Value = 6
                                f.txtShipVia.Text = "Truck"
                                f.txtProjectTag.Text = "Tower A"
                                f.btnOK.PerformClick()
                                If f.Visible Then f.Close()
                            End Sub)
        Dim shown As String() = Nothing
        InMainForm(Sub(m)
                       m.mnuQuotes_New.PerformClick()
                       Da.CreateNewQuoteItem(New QuoteItem(0, 1, 0, "Bellows", "Product=Bellow", 2, 150, 5))
                       PickRow(m.JrGrid1, 0)
                       OnForm(Of frmQuote)(Sub(f)
                                               shown = {f.lblQuoteNumber.Text, f.cmbCustomerName.Text, f.cmbShipToName.Text, f.txtShipDate.Text, CStr(f.numWeeks.Value), f.txtShipVia.Text, f.txtProjectTag.Text}
                                               f.cmbShipToName.SelectedIndex = 1
                                               f.txtProjectTag.Text = "Tower B"
                                               f.btnOK.PerformClick()
                                           End Sub)
                       m.btnOpenQuote.PerformClick()
                   End Sub)
        ' Mono's finalizer lays out a quotation form left undisposed again, after its fonts are freed, and ends the program.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Assert.Equal({"QFLH000001", "Acme", "", shipDate.ToShortDateString(), "6", "Truck", "Tower A"}, shown)
        Dim quote As Quote = Da.GetQuotes("")(0)
        Assert.Equal({"2", "Tower B", CStr(shipDate), "6", "300"}, {CStr(quote.ShipToID), quote.ProjectTag, CStr(quote.DateShipped), CStr(quote.LeadTime), CStr(quote.TotalPrice)})
    End Sub

    ' In a new quotation, New Ship To adds an address for the customer chosen and edits it; the quotation then picks it.
    ' Another customer picked after it drops it: the quotation is saved with no ship-to.
    <Fact>
    Public Sub ShipToAddressesAreAddedEditedAndPickedInAQuotation()
        NewCustomer("Acme")
        NewCustomer("Beta")
        Dim shipTos As String() = Nothing, customer As String = Nothing, address As String = Nothing
        OnForm(Of frmQuote)(Sub(q)
                                q.cmbCustomerName.SelectedIndex = 1
                                OnForm(Of frmShipTos)(Sub(f)
                                                          customer = f.cmbCustomer.Text
                                                          f.txtName.Text = "Dock 4"
                                                          f.txtAddress.Text = "4 Pier Rd"
                                                          f.btnSave.PerformClick()
                                                          f.txtAddress.Text = "5 Pier Rd"
                                                          f.btnSave.PerformClick()
                                                          f.btnClose.PerformClick()
                                                      End Sub)
                                q.btnNewShipTo.PerformClick()
                                shipTos = q.cmbShipToName.Items.Cast(Of String)().ToArray()
                                q.cmbShipToName.SelectedIndex = 0
                                address = q.lblShipAddress.Text
                                q.cmbCustomerName.SelectedIndex = 0
                                q.btnOK.PerformClick()
                            End Sub)
        InMainForm(Sub(m) m.btnNewQuotation.PerformClick())
        Assert.Equal("Beta", customer)
        Assert.Equal({"Dock 4"}, shipTos)
        Assert.Equal("5 Pier Rd", address)
        Assert.Equal(2, Da.GetShipTo("")(0).CustomerID)
        Assert.Equal({"Acme", "0"}, {Da.GetQuotes("")(0).CustomerName, CStr(Da.GetQuotes("")(0).ShipToID)})
    End Sub

    ' The grids' Delete: an item of the quote picked, then the other quote with its item; the database loses just those.
    <Fact>
    Public Sub GridDeleteRemovesTheQuoteItemOrTheQuote()
        NewCustomer("Acme")
        For Each tag As String In {"First", "Second"}
            Dim quoteID As Integer = Da.CreateNewQuote(New Quote(0, 1, 0, Date.Now, Date.Now, 3, "", 0, tag, 0))
            Da.CreateNewQuoteItem(New QuoteItem(0, quoteID, 0, tag & " bellows", "Product=Bellow", 2, 100, 5))
            Da.CreateNewQuoteItem(New QuoteItem(0, quoteID, 0, tag & " guide", "Product=Bellow", 1, 10, 1))
        Next
        Dim items As String() = Nothing, quotes As String() = Nothing
        InMainForm(Sub(m)
                       PickRow(m.JrGrid1, 0)
                       PickRow(m.JrGrid2, 0)
                       m.JrGrid2.mnuDelete.PerformClick()
                       items = m.JrGrid2.Panel1.Controls.Cast(Of Control)().Select(Function(c) c.Text).ToArray()
                       PickRow(m.JrGrid1, 1)
                       m.JrGrid1.mnuDelete.PerformClick()
                       quotes = m.JrGrid1.Panel1.Controls.Cast(Of Control)().Select(Function(c) c.Text).ToArray()
                   End Sub)
        Assert.Equal({"2", "Second guide"}, items.Take(2).ToArray())
        Assert.Equal({"QFLH000002", "Acme", "Second"}, quotes.Take(3).ToArray())
        Assert.Equal({"Second guide"}, Da.GetQuoteItems("").Cast(Of QuoteItem)().Select(Function(i) i.ProductData).ToArray())
        Assert.Equal(1, Da.GetQuotes("").Count)
    End Sub

    ' A quotation's document link writes Preview\<QuoteNumber>.pdf, a page (its picture) for every four items, and
    ' opens it in the PDF viewer that App Paths\AcroRd32.exe names (stubs/AcroRd32, set by start-desktop).
    <Fact>
    Public Sub QuoteDocumentIsWrittenAsPdfAndOpened()
        NewCustomer("Acme")
        Da.CreateNewQuote(New Quote(0, 1, 0, Date.Now, Date.Now, 3, "", 0, "Tower A", 0))
        For item As Integer = 1 To 5
            Da.CreateNewQuoteItem(New QuoteItem(0, 1, 0, "Bellows " & item, "Product=Bellow", 1, 100, 5))
        Next
        Dim pdf As String = BinDir & "Preview/QFLH000001.pdf"
        File.Delete(pdf)
        InMainForm(Sub(m)
                       PickRow(m.JrGrid1, 0)
                       OnForm(Of frmQuote)(Sub(f)
                                               Handle(f, "LinkLabel1_LinkClicked")
                                               f.Close()
                                           End Sub)
                       m.btnOpenQuote.PerformClick()
                   End Sub)
        Dim viewer As String = WaitForWindow("QFLH000001.pdf.*")
        Xdotool("windowkill " & viewer)
        Assert.NotEqual("", viewer)
        Assert.Equal({"1", "2"}, PdfImagePages(pdf))
        Assert.Empty(Directory.GetFiles(BinDir & "Preview", "*.emf"))
    End Sub

    ' The design whose parts Data\FLEXParts.sql holds: 6", 150 psi, 300 F, 1" compression, 304 bellows, 150# RF ends.
    Private Shared Sub Design(f As frmBellow)
        f.cmbPipeSize.SelectedItem = "6"
        f.txtWorkingPressure.Text = "150"
        f.txtTemperature.Text = "300"
        f.txtCompression.Text = "1"
        f.cmbBellowMaterial.SelectedIndex = 1
        Application.DoEvents()
    End Sub

    ' In Internal mode frmBellow lists the design's bill of materials from FLEXParts and its total cost.
    <Fact>
    Public Sub BellowDesignShowsItsBillOfMaterialsAndCost()
        Dim bom As String() = Nothing, cost As String = Nothing
        OnForm(Of frmBellow)(Sub(f)
                                 Design(f)
                                 bom = f.grdBOM.Panel1.Controls.Cast(Of Control)().Select(Function(c) c.Text).ToArray()
                                 cost = f.lblTotalCost.Text
                                 f.btnCancel.PerformClick()
                             End Sub)
        Handle(New FlexSizer, "lnkBellowDesign_LinkClicked", Nothing)
        Assert.Equal({"1", "FLG-SO-6-150RF-CS", "6"" 150# RF slip-on flange, carbon steel", "48.5", "2",
                      "2", "SHT-304", "304 stainless sheet, ply 1", "31.25", "1",
                      "3", "SHT-304", "304 stainless sheet, ply 2", "31.25", "1"}, bom)
        Assert.Equal("$159.5", cost)
    End Sub

    ' New Quotation Item designs a bellows in frmBellow and saves it as an item of the quote picked; the item grid's
    ' Edit opens it again in frmBellow, whose Save updates it. (Item IDs start past 32767, the largest Short.) An
    ' empty quantity is named and stores nothing.
    <Fact>
    Public Sub QuotationItemsAreMadeInFrmBellowAndEdited()
        NewCustomer("Acme")
        Da.CreateNewQuote(New Quote(0, 1, 0, Date.Now, Date.Now, 3, "", 0, "Tower A", 0))
        Dim added As String() = Nothing, edited As String() = Nothing, shown As String() = Nothing, noQuantity As String = Nothing
        InMainForm(Sub(m)
                       PickRow(m.JrGrid1, 0)
                       OnForm(Of frmBellow)(Sub(f)
                                                Design(f)
                                                f.txtQuantity.Text = ""
                                                f.btnOK.PerformClick()
                                                noQuantity = f.lblValidation.Text
                                                f.txtQuantity.Text = "2"
                                                f.txtPrice.Text = "1500"
                                                f.btnOK.PerformClick()
                                            End Sub)
                       m.btnNewQuotationItem.PerformClick()
                       added = m.JrGrid2.Panel1.Controls.Cast(Of Control)().Select(Function(c) c.Text).ToArray()
                       PickRow(m.JrGrid2, 0)
                       OnForm(Of frmBellow)(Sub(f)
                                                shown = {f.cmbPipeSize.Text, f.txtWorkingPressure.Text, f.cmbBellowMaterial.Text, f.txtQuantity.Text, f.txtPrice.Text}
                                                f.txtPrice.Text = "1750"
                                                f.btnOK.PerformClick()
                                            End Sub)
                       m.JrGrid2.mnuEdit.PerformClick()
                       edited = m.JrGrid2.Panel1.Controls.Cast(Of Control)().Select(Function(c) c.Text).ToArray()
                   End Sub)
        Assert.Contains("* Invalid Quantity, Price or Weight Value.", noQuantity)
        Assert.Equal({"1", "XJSPECIAL 6"" x 8.27"" SS XJ", "2", "1500"}, {added(0), added(1).Split(vbLf(0))(0), added(2), added(3)})
        Assert.Equal({"6", "150", "Stainless Steel 304", "2", "1500"}, shown)
        Assert.Equal("1750", edited(3))
        Assert.Equal(40001, Da.GetQuoteItems("")(0).QItemID)
    End Sub
End Class
