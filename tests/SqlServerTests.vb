Imports System.Data.SqlClient

' The SQL Server stand-in (stubs/SqlServer), started for each test on a free loopback port over a temporary folder.
Public Class SqlServerTests
    Implements IDisposable
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Server As Process
    Private ReadOnly Port As String

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SqlServer.exe") & """ 0 """ & Folder & """")
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        Server = Process.Start(start)
        Port = Server.StandardOutput.ReadLine()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
        Server.WaitForExit()
        Directory.Delete(Folder, True)
    End Sub

    Private Function Connect(ByVal catalog As String) As String
        Return "Data Source=127.0.0.1," & Port & ";User Id=test;Password=test;Initial Catalog=" & catalog
    End Function

    Private Sub Execute(ByVal catalog As String, ByVal sql As String)
        Using connection As New SqlConnection(Connect(catalog))
            connection.Open()
            Dim command As New SqlCommand(sql, connection)
            command.ExecuteNonQuery()
        End Using
    End Sub

    ' The site's new project number (MAXutilities.RequestProjectID): a parameterised INSERT with GETDATE(), then
    ' SELECT @@IDENTITY on the same connection.
    <Fact>
    Public Sub SelectIdentityAfterAParameterisedInsertReturnsTheNewId()
        Execute("REPsubmittal", "CREATE TABLE tblProjectID (ID INTEGER PRIMARY KEY AUTOINCREMENT, ProjectRequestIP TEXT, TimeStamp DATETIME); INSERT INTO tblProjectID (ProjectRequestIP) VALUES ('first')")
        Using connection As New SqlConnection(Connect("REPsubmittal"))
            Dim insert As New SqlCommand("INSERT INTO tblProjectID (ProjectRequestIP, TimeStamp) VALUES (@UserIP, GETDATE())", connection)
            insert.Parameters.AddWithValue("@UserIP", "10.0.0.2")
            connection.Open()
            Assert.Equal(1, insert.ExecuteNonQuery())
            Assert.Equal(2, CInt(New SqlCommand("SELECT @@IDENTITY", connection).ExecuteScalar()))
        End Using
    End Sub

    ' Column types as MAXutilities.Validate and BrinoTec's readers take them from a filled DataSet: int, real, text, NULL.
    <Fact>
    Public Sub ColumnsReachTheDataSetAsInt32SingleStringAndDBNull()
        Execute("REPsubmittal", "CREATE TABLE tblPricing (IDNumber TEXT, PartID INT, Cost REAL, Description TEXT); INSERT INTO tblPricing VALUES ('BASE_MISC', 7, 12.5, NULL)")
        Dim found As New DataSet
        Using connection As New SqlConnection(Connect("REPsubmittal"))
            Call New SqlDataAdapter("SELECT * FROM [dbo].[tblPricing] WHERE IDNumber='BASE_MISC'", connection).Fill(found)
        End Using

        Assert.Equal(New Object() {"BASE_MISC", 7, 12.5F, DBNull.Value}, found.Tables(0).Rows(0).ItemArray)
    End Sub

    <Fact>
    Public Sub AnSqlErrorReachesTheCallerAsSqlException()
        Dim failure As SqlException = Assert.Throws(Of SqlException)(Sub() Execute("REPsubmittal", "SELECT * FROM tblMissing"))
        Assert.Contains("tblMissing", failure.Message)
    End Sub
End Class
