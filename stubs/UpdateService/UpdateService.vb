' Stand-in for the SelneNo update / registration web service that XJsizer calls (WS_SELNENO.UpdateService).
' Users are kept in App_Data/users.txt, one per line: code, status (1 active, 2 blocked), version, REPinfo, tab-separated.
' Files are served from the app's folder: Updates/<application>/Headers and Updates/<application>/Files.

<WebService(Namespace:="http://tempuri.org/XJsizerWebService/Service1")>
Public Class UpdateService
    Inherits WebService

    Private Const Key As Short = 777
    Private Shared ReadOnly Lock As New Object
    Private Shared ReadOnly Root As String = System.Web.HttpRuntime.AppDomainAppPath
    Private Shared ReadOnly Users As String = Path.Combine(Root, "App_Data", "users.txt")

    <WebMethod()> Public Function CheckConnectionToServer(ServerKey As Short) As Short
        Return If(ServerKey = Key, 1, 0)
    End Function

    ' "1" registered; "0" wrong key or a code that is already registered.
    <WebMethod()> Public Function RegisterUser(REPinfo As String, RegistryCode As String, SoftwareVersion As String, ServerKey As Short) As String
        SyncLock Lock
            If ServerKey <> Key OrElse String.IsNullOrEmpty(RegistryCode) OrElse UserStatus(RegistryCode) <> "0" Then Return "0"
            Directory.CreateDirectory(Path.GetDirectoryName(Users))
            File.AppendAllText(Users, String.Join(vbTab, RegistryCode, "1", SoftwareVersion, REPinfo) & vbLf)
            Return "1"
        End SyncLock
    End Function

    ' The stored status of the code: "1" active, "2" blocked; "0" for a code that never registered.
    <WebMethod()> Public Function VerifyUser(REPinfo As String, RegistryCode As String, SoftwareVersion As String, ServerKey As Short) As String
        SyncLock Lock
            Return If(ServerKey = Key, UserStatus(RegistryCode), "0")
        End SyncLock
    End Function

    <WebMethod()> Public Function CheckForNewUpdates(ServerKey As Short, ApplicationName As String) As Object
        Return If(GetNamesXMLUpdateHeaders(ServerKey, ApplicationName) <> "", 1, 0)
    End Function

    ' The names of the application's update headers, joined by "|".
    <WebMethod()> Public Function GetNamesXMLUpdateHeaders(ServerKey As Short, ApplicationName As String) As String
        Dim folder As String = MapFile("Updates\" & ApplicationName & "\Headers")
        If ServerKey <> Key OrElse Not Directory.Exists(folder) Then Return ""
        Dim names = Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n, StringComparer.Ordinal)
        Return String.Join("|", names)
    End Function

    <WebMethod()> Public Function GetFileBytes(FileName As String, ServerKey As Short) As Object
        Return New FileInfo(MapFile(FileName, ServerKey)).Length
    End Function

    <WebMethod()> Public Function GetRootFolder(ServerKey As Short) As String
        Return If(ServerKey = Key, Root, "")
    End Function

    <WebMethod()> Public Function DownloadFile(filename As String, ServerKey As Short, ApplicationName As String) As Object
        Dim file As String = MapFile(filename, ServerKey)
        Return If(IO.File.Exists(file), IO.File.ReadAllBytes(file), Nothing)
    End Function

    <WebMethod()> Public Function CheckIfFileExists(filename As String, ServerKey As Short) As Object
        Return IO.File.Exists(MapFile(filename, ServerKey))
    End Function

    ' BytesCnt bytes from Offset, fewer at the end of the file.
    <WebMethod()> Public Function DownloadBytes(FileName As String, Offset As String, BytesCnt As String, ServerKey As Short) As Object
        Using fs As New FileStream(MapFile(FileName, ServerKey), FileMode.Open, FileAccess.Read)
            fs.Position = CLng(Offset)
            Dim buffer(CInt(Math.Max(0, Math.Min(CLng(BytesCnt), fs.Length - fs.Position))) - 1) As Byte
            Dim read As Integer
            While read < buffer.Length
                read += fs.Read(buffer, read, buffer.Length - read)
            End While
            Return buffer
        End Using
    End Function

    Private Shared Function UserStatus(code As String) As String
        If Not File.Exists(Users) Then Return "0"
        Dim user = File.ReadAllLines(Users).Select(Function(l) l.Split(vbTab(0))).FirstOrDefault(Function(f) f(0) = code)
        Return If(user Is Nothing, "0", user(1))
    End Function

    ' A client path (backslashes, relative to the service's folder) as a full path inside that folder.
    Private Shared Function MapFile(name As String, Optional serverKey As Short = Key) As String
        Dim full As String = Path.GetFullPath(Path.Combine(Root, name.Replace("\"c, "/"c)))
        If serverKey <> Key OrElse Not full.StartsWith(Root) Then Throw New UnauthorizedAccessException(name)
        Return full
    End Function
End Class
