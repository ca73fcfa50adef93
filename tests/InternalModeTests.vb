Imports BrinoTec
Imports BrinoTec.BusinessLogicLayer

' BrinoTec's Internal mode: Data\FLEXmaster.mdb and Data\FLEXParts.mdb beside the exe (SQLite files made from the schema
' scripts that ship in Data\), read and written through the Access stand-in (stubs/OleDb) in Local mode.
Public Class InternalModeTests
    Implements IDisposable

    Private ReadOnly Da As New DataAccessLayer.SQLDataAccessLayer(DataAccessLayer.SQLDataAccessLayer.ConnectionMode.Local)
    Private ReadOnly RunMode As Globals.ApplicationMode = modMain.RunMode

    Public Sub New()
        For Each name As String In {"FLEXmaster", "FLEXParts"}
            File.Delete(BinDir & "Data/" & name & ".mdb")
            Using connection As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & BinDir & "Data/" & name & ".mdb"), command As Mono.Data.Sqlite.SqliteCommand = connection.CreateCommand()
                connection.Open()
                command.CommandText = File.ReadAllText(BinDir & "Data/" & name & ".sql")
                command.ExecuteNonQuery()
            End Using
        Next
        modMain.RunMode = Globals.ApplicationMode.Internal
        modMain.DBConnectionMode = 1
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

    ' B14: Quotes > Customers... adds a customer, then edits it.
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

    ' B11: Projects lists the quotes (newest first) and, for the quote picked, its items.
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
End Class
