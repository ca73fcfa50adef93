Namespace ServiceLogicLayer
Public Class ServerUtilities
    Private mServerURL As String
    ''' <summary>
    ''' Holds the complete service URL that ConnectToServer copies from the web service proxy.
    ''' </summary>
    Private mFullServerURL As String
    Private UpdateDataSetCollection() As DataSet
    ''' <summary>
    ''' Passed as the key argument on every web service call made by this class.
    ''' </summary>
    Private Const ServerKey As Short = 777
    ''' <summary>
    ''' Replaced as a whole by DownloadXMLUpdateHeaders with the headers that match the running
    ''' version; it is Nothing until then, or when no header matched.
    ''' </summary>
    Private CurrentUpdateProperties() As UpdateProperty
    ''' <summary>
    ''' Server-relative folders that are joined in front of file names by plain concatenation, so
    ''' each must keep its trailing backslash.
    ''' </summary>
    Public pathWebFiles As String = "Updates\XJsizer\Files\"
    Public pathWebHeaders As String = "Updates\XJsizer\Headers\"

    ''' <summary>
    ''' Indexes the stored DataSet array directly, with no bounds check, so an index outside the
    ''' array throws.
    ''' </summary>
    Public ReadOnly Property GetUpdateDataSet(ByVal DSindex As Short) As DataSet
        Get
            GetUpdateDataSet = UpdateDataSetCollection(DSindex)
        End Get
    End Property

    ''' <summary>
    ''' Exposes the array filled by DownloadXMLUpdateHeaders as a plain Array, so callers cast its
    ''' elements back to UpdateProperty.
    ''' </summary>
    Public ReadOnly Property GetCurrentUpdateProperties() As Array
        Get
            GetCurrentUpdateProperties = CurrentUpdateProperties
        End Get
    End Property

    Public Property ServerURL() As String
        Get
            ServerURL = mServerURL
        End Get
        Set(ByVal Value As String)
            mServerURL = Value
        End Set
    End Property

    Public Property FullServerURL() As String
        Get
            FullServerURL = mFullServerURL
        End Get
        Set(ByVal Value As String)
            mFullServerURL = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the service's own connection result, or False (0 as a Short) when any step throws,
    ''' including the URL parsing below.
    ''' </summary>
    Public Function ConnectToServer() As Short
        Try
            Call SetServicePoint()
            ConnectToServer = BRIVEMEXWebService.CheckConnectionToServer(ServerKey)
            Dim URLsplit() As String = Split(BRIVEMEXWebService.Url, "/", -1, CompareMethod.Text)
            ServerURL = URLsplit(0) & "//" & URLsplit(2)
            FullServerURL = BRIVEMEXWebService.Url
        Catch e As Exception
            ConnectToServer = False
        End Try
    End Function

    ''' <summary>
    ''' Has no declared return type and assigns no result, so callers always get Nothing back; the
    ''' only work is the header download.
    ''' </summary>
    Public Function DownloadUpdates()
        '<---- Download Updates ---->

        'Download XML files for updates available.
        Call DownloadXMLUpdateHeaders()
    End Function

    ''' <summary>
    ''' Forwards the representative data, registry code and version with the class key; exceptions
    ''' from the service are not caught here and reach the caller.
    ''' </summary>
    Public Function VerifyUser(ByVal mREPinfo As String, ByVal mRegistryCode As String, ByVal SoftwareVersion As String) As String
        Call SetServicePoint()
        VerifyUser = BRIVEMEXWebService.VerifyUser(mREPinfo, mRegistryCode, SoftwareVersion, ServerKey)
    End Function

    ''' <summary>
    ''' Same pass-through as VerifyUser, except that it calls the registration method; exceptions
    ''' also propagate.
    ''' </summary>
    Public Function RegisterUser(ByVal mREPinfo As String, ByVal mRegistryCode As String, ByVal SoftwareVersion As String) As String
        Call SetServicePoint()
        RegisterUser = BRIVEMEXWebService.RegisterUser(mREPinfo, mRegistryCode, SoftwareVersion, ServerKey)
    End Function

    ''' <summary>
    ''' Gets the header names from the server and downloads only those not yet present locally. It
    ''' parses each downloaded header and keeps the ones whose Version equals the running
    ''' major.minor version. The kept list then replaces CurrentUpdateProperties.
    ''' </summary>
    Public Function DownloadXMLUpdateHeaders()
        Dim mServerFileNames() As String
        Dim LocalUtilityObject As LocalUtilities = New LocalUtilities
        Dim i As Short, k As Short
        Dim FileNotFound As String
        Dim UpdateProps() As UpdateProperty
        Dim mAppVersion As String

        'Exit if no update files available.
        mServerFileNames = GetNamesXMLUpdateHeaders()

        ' GetNamesXMLUpdateHeaders turns any service exception into Nothing, so a failed call ends
        ' here with a message instead of throwing.
        If mServerFileNames Is Nothing Then
            MsgBox("Error while downloading updates from server. Nothing to download.", MsgBoxStyle.Information)
            Exit Function
        End If

        'Do I need to download headers?
        'the file exists in server? If yes: Download headers for update files with greater
        'version number than installed versions.
        mAppVersion = SoftwareVersion.Substring(0, SoftwareVersion.IndexOf("."c, SoftwareVersion.IndexOf("."c) + 1))

        ' Headers that already exist locally are skipped entirely, so they are never added to the
        ' list even if their version matches.
        For k = 0 To mServerFileNames.Length - 1
            'Download just the new update Header files that don't exist in client
            If LocalUtilityObject.CheckIfHeaderExists(mServerFileNames(k)) = 0 Then
                'Download update header if there is no Local header.
                FileNotFound = DownloadFileFromServer(mServerFileNames(k), pathWebHeaders, LocalUtilityObject.pathLocalHeaders)
                ' An empty string from DownloadFileFromServer means success; any other text is an
                ' error message, and that header is then silently skipped.
                If FileNotFound = "" Then
                    ' Version "2.5.13" gives first dot at 1 and next dot at 3, so mAppVersion is
                    ' "2.5". SoftwareVersion is expected to contain at least two dots. A header
                    ' matches only on exact string equality.
                    If LocalUtilityObject.GetUpdateProperty(LocalUtilityObject.pathLocalHeaders & mServerFileNames(k)).Version = mAppVersion Then
                        ' i counts accepted headers, so the array grows one slot at a time and
                        ' ends up holding exactly the matches.
                        ReDim Preserve UpdateProps(i)
                        UpdateProps(i) = LocalUtilityObject.GetUpdateProperty(LocalUtilityObject.pathLocalHeaders & mServerFileNames(k))
                        ' The Name read from the header file is overwritten with the server file
                        ' name, which later download steps use to identify it.
                        UpdateProps(i).Name = mServerFileNames(k)
                        i = i + 1
                    End If
                End If
            End If
        Next k
        ' UpdateProps stays Nothing when nothing matched, so the property then returns Nothing
        ' rather than an empty array.
        CurrentUpdateProperties = UpdateProps
    End Function

    Private Function GetNamesXMLUpdateHeaders() As Array
        Dim strReturn As String
        Try
            Call SetServicePoint()
            ' The server answers with one string of file names joined by "|"; the application name
            ' selects which set of headers to list.
            strReturn = BRIVEMEXWebService.GetNamesXMLUpdateHeaders(ServerKey, "XJsizer")
            GetNamesXMLUpdateHeaders = Split(strReturn, "|", -1, CompareMethod.Text)
        Catch e As Exception
            GetNamesXMLUpdateHeaders = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Downloads each distinct file named by an action with Action = 1. It returns "" on success,
    ''' "Download Canceled." right after a cancel, the first per-file error otherwise, or the
    ''' exception message.
    ''' </summary>
    Friend Function DownloadUpdateFilesFromServer(ByVal tmpUpdateProperty As UpdateProperty) As String
        Dim errReturnString As String
        Dim i As Short
        Dim LocalUtilityObject As LocalUtilities = New LocalUtilities
        Dim UpdateActionArray() As UpdateAction
        Dim strFileAlreadyCopied As String = ""

        Try
            UpdateActionArray = tmpUpdateProperty.Actions
            For i = 0 To UpdateActionArray.Length - 1
                If UpdateActionArray(i).Action = 1 Then
                    'Download new files.
                    If InStr(strFileAlreadyCopied, UpdateActionArray(i).FromFileName, CompareMethod.Text) = 0 Then
                        strFileAlreadyCopied &= "|" & UpdateActionArray(i).FromFileName
                        Dim fileError As String = DownloadBytesFromServer(UpdateActionArray(i).FromFileName, pathWebFiles, LocalUtilityObject.pathLocalFiles)
                        ' A cancel stops the loop at once, so files listed after it are not
                        ' attempted.
                        If "Download Canceled." = fileError Then
                            DownloadUpdateFilesFromServer = fileError
                            Exit Function
                        End If
                        ' The first failure is kept, so a later file that comes does not hide it.
                        If errReturnString = "" Then errReturnString = fileError
                    End If
                End If
            Next
            If errReturnString = "" Then
                DownloadUpdateFilesFromServer = ""
            Else
                'Return the error of the first file that failed.
                DownloadUpdateFilesFromServer = errReturnString
            End If
        Catch e As Exception
            DownloadUpdateFilesFromServer = e.Message
        End Try
    End Function

    ''' <summary>
    ''' Downloads the whole file in one asynchronous call and writes it under CopyToFolderName with
    ''' the same relative name. It returns "" on success or an error text.
    ''' </summary>
    Public Function DownloadFileFromServer(ByVal FileName As String, ByVal CopyFromFolderName As String, ByVal CopyToFolderName As String) As String
        Dim tmpFileName() As String
        Dim strNewFileName As String
        Dim tmpFileSize As Long
        Dim mFileBytes() As Byte

        tmpFileName = Split(FileName, "\", -1, CompareMethod.Text)
        If tmpFileName.Length > 1 Then
            strNewFileName = tmpFileName(tmpFileName.Length - 1)
        Else
            strNewFileName = FileName
        End If

        Try
            ' Rejects names such as "..\x.xml" that would resolve outside the destination folder,
            ' before anything is requested or written.
            If Not IsPathInsideFolder(CopyToFolderName, FileName) Then
                DownloadFileFromServer = "Error Downloading File."
                Exit Function
            End If

            '-----------------------------------------------------------------------------------------
            'TEST to start the web service processing on server
            Call SetServicePoint()
            tmpFileSize = BRIVEMEXWebService.GetFileBytes(CopyFromFolderName & FileName, ServerKey)
            '-----------------------------------------------------------------------------------------

            Call SetServicePoint()
            Dim strServerPath As String = BRIVEMEXWebService.GetRootFolder(ServerKey)

            Dim cb As System.AsyncCallback
            Dim ar As System.IAsyncResult
            Call SetServicePoint()
            ' The call is started asynchronously so the wait below can keep pumping window
            ' messages.
            ar = BRIVEMEXWebService.BeginDownloadFile(CopyFromFolderName & FileName, ServerKey, "XJsizer", cb, ar)

            ' Mono completes the call through this form's thread, so it waits pumping messages.
            Do Until ar.AsyncWaitHandle.WaitOne(10, False) : Application.DoEvents() : Loop
            Dim blIsCompleted As Boolean = ar.IsCompleted

            Call SetServicePoint()
            mFileBytes = BRIVEMEXWebService.EndDownloadFile(ar)
            ' A Nothing payload from the server is reported as an error, and no local file is
            ' touched in that case.
            If mFileBytes Is Nothing Then
                DownloadFileFromServer = "Error Downloading File."
                Exit Function
            End If

            'Delete old file if exists. Replace with new File.
            Dim localFullPath As String
            localFullPath = CopyToFolderName & FileName
            ' CreateDirectory does nothing when the folder already exists. Deleting any old copy
            ' first lets FileMode.CreateNew succeed.
            IO.Directory.CreateDirectory(CopyToFolderName)
            If Dir(localFullPath) <> "" Then
                Kill(localFullPath)
            End If
            Dim newFile As IO.FileStream = New IO.FileStream(localFullPath, IO.FileMode.CreateNew)
            ' Finally closes the stream even when Write throws; the exception then reaches the
            ' outer Catch and is returned as text.
            Try
                newFile.Write(mFileBytes, 0, mFileBytes.Length)
            Finally
                newFile.Close()
            End Try
            newFile = Nothing
            DownloadFileFromServer = ""
        Catch e As Exception
            DownloadFileFromServer = e.Message
        End Try

    End Function
    Public Function GetServerAppRoot() As String
        Call SetServicePoint()
        GetServerAppRoot = BRIVEMEXWebService.GetRootFolder(ServerKey)
    End Function

    ''' <summary>
    ''' Both paths are normalised with GetFullPath, and the base gets a trailing separator so
    ''' "Headers2" cannot pass as inside "Headers". For folder "C:\App\Headers\" and name
    ''' "..\x.xml", the target becomes "C:\App\x.xml" and fails the prefix test. The length test
    ''' rejects an empty name, which resolves to the folder itself. An empty folder means the
    ''' current directory.
    ''' </summary>
    Private Function IsPathInsideFolder(ByVal FolderName As String, ByVal FileName As String) As Boolean
        Dim baseFull As String = System.IO.Path.GetFullPath(If(String.IsNullOrEmpty(FolderName), ".", FolderName))
        If Not baseFull.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
            baseFull &= System.IO.Path.DirectorySeparatorChar
        End If
        Dim targetFull As String = System.IO.Path.GetFullPath(FolderName & FileName)
        Return targetFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) AndAlso targetFull.Length > baseFull.Length
    End Function

    ''' <summary>
    ''' Downloads a file in 32768-byte chunks, writing each at its offset and updating the progress
    ''' label after every chunk. It returns "" on success, "Download Canceled." or an error text.
    ''' </summary>
    Public Function DownloadBytesFromServer(ByVal FileName As String, ByVal CopyFromFolderName As String, ByVal CopyToFolderName As String) As String
        Dim mFileBytes() As Byte
        Dim mFileSize As Long
        Dim intDownloadLength As Long = 32768
        Dim lngBytesToCopy As Long
        Dim i As Long
        Dim sngPercentDone As Long
        Dim lngBytesCopied As Long

        ' Drops the last character, so CopyToFolderName must end with a separator for this to name
        ' the folder itself.
        Dim di As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(CopyToFolderName.Substring(0, CopyToFolderName.Length - 1))

        If Not IsPathInsideFolder(CopyToFolderName, FileName) Then
            DownloadBytesFromServer = "Error Downloading File."
            Exit Function
        End If

        'Check if file exists.
        Call SetServicePoint()
        Dim returnBoolean As Object = BRIVEMEXWebService.CheckIfFileExists(CopyFromFolderName & FileName, ServerKey)
        ' The late-bound result is compared with 0, so a False or 0 reply from the service means
        ' the file is missing on the server.
        If returnBoolean = 0 Then
            DownloadBytesFromServer = "File does not exists."
            Exit Function
        End If

        'Create destination folder if does not exists.
        If Not di.Exists Then
            di.Create()
        End If

        'If destination file exists, delete it.
        Dim fi As System.IO.FileInfo = New System.IO.FileInfo(CopyToFolderName & FileName)
        If fi.Exists Then
            fi.Delete()
        End If

        ' CreateNew is safe only because any existing file was just deleted; the stream stays open
        ' across all chunks.
        Dim fs As System.IO.FileStream = New System.IO.FileStream(fi.FullName, System.IO.FileMode.CreateNew)

        'Get server file size
        Call SetServicePoint()
        mFileSize = BRIVEMEXWebService.GetFileBytes(CopyFromFolderName & FileName, ServerKey)
        Try
            ' For 70000 bytes, i takes 0, 32768 and 65536, and the last chunk is 70000 - 65536 =
            ' 4464 bytes. A size of 0 runs no chunk, leaving mFileBytes Nothing, which is reported
            ' as an error below.
            For i = 0 To mFileSize - 1 Step intDownloadLength

                'Calculate Bytes To Copy
                If mFileSize - i < intDownloadLength Then
                    lngBytesToCopy = mFileSize - i
                Else : lngBytesToCopy = intDownloadLength
                End If

                '--------------------------------------------------------------------------------------
                'TEST to start the web service processing on server
                Call SetServicePoint()
                Dim ar As System.IAsyncResult = BRIVEMEXWebService.BeginDownloadBytes(CopyFromFolderName & FileName, i, lngBytesToCopy, ServerKey, Nothing, Nothing)

                ' Polls every 10 ms and calls DoEvents between waits, so the form keeps repainting
                ' while the chunk arrives.
                Do Until ar.AsyncWaitHandle.WaitOne(10, False) : Application.DoEvents() : Loop
                Call SetServicePoint()
                mFileBytes = BRIVEMEXWebService.EndDownloadBytes(ar)
                '------------------------------------------------------------

                fs.Position = i
                ' Writes lngBytesToCopy bytes from the returned buffer, which therefore must hold
                ' at least that many bytes.
                fs.Write(mFileBytes, 0, lngBytesToCopy)

                lngBytesCopied = lngBytesCopied + lngBytesToCopy
                ' After the first 32768 of 70000 bytes, this gives 46.8, which is stored in the
                ' Long as 47.
                sngPercentDone = (lngBytesCopied * 100) / mFileSize
                ShowDownloadStatus(sngPercentDone)
                Application.DoEvents()
                ' The cancel flag is read only after a chunk has been written, so a cancel takes
                ' effect at the next chunk boundary and leaves a partial file on disk.
                If frmMain.DownloadCanceled Then
                    fs.Close()
                    fs = Nothing
                    DownloadBytesFromServer = "Download Canceled."
                    Exit Function
                End If
            Next

            If mFileBytes Is Nothing Then
                DownloadBytesFromServer = "Error Downloading File."
                Exit Function
            End If
            fs.Close()
            fs = Nothing
            DownloadBytesFromServer = ""
        Catch e As Exception
            fs.Close()
            fs = Nothing
            DownloadBytesFromServer = e.Message
        End Try
    End Function

    ''' <summary>
    ''' Returns the service's count or flag, or False (0) when the call throws.
    ''' </summary>
    Public Function CheckNewUpdates() As Short
        Try
            Call SetServicePoint()
            CheckNewUpdates = BRIVEMEXWebService.CheckForNewUpdates(ServerKey, "XJsizer")
        Catch e As Exception
            CheckNewUpdates = False
        End Try
    End Function

    ''' <summary>
    ''' Waits on the handle with no timeout and without pumping messages, so the UI is blocked until
    ''' the reply arrives. On an exception it shows a message and returns Nothing.
    ''' </summary>
    Public Function GetRemoteXMLDataSet(ByVal XMLfile As String) As DataSet
        Dim mUpdateDataSet As New DataSet
        Try
            Dim ar As System.IAsyncResult
            ar = BRIVEMEXWebService.BeginGetXMLDataSet(XMLfile, ServerKey, Nothing, Nothing)
            ar.AsyncWaitHandle.WaitOne()
            mUpdateDataSet = BRIVEMEXWebService.EndGetXMLDataSet(ar)
            GetRemoteXMLDataSet = mUpdateDataSet
        Catch e As Exception
            MsgBox("No connection to server. " & e.Message, MsgBoxStyle.Exclamation)
        End Try

    End Function


    ''' <summary>
    ''' Paints straight onto the main form's progress label. At 100 or more it clears the label to
    ''' WhiteSmoke; otherwise it clears to black and fills a gradient bar whose width is the label
    ''' width times the percent.
    ''' </summary>
    Public Function ShowDownloadStatus(ByVal ShowPercent As Short)
        Dim StatusLabel As New Label
        Dim j As Short
        Dim RectShowPercent As New RectangleF
        StatusLabel = frmMain.lblProgressBar
        Dim RectLabelBoundary As New RectangleF
        Dim graphObj As Graphics = StatusLabel.CreateGraphics()
        Dim Text2show As String
        Dim textFont As New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        If ShowPercent >= 100 Then
            graphObj.Clear(Color.WhiteSmoke)
            Exit Function
        End If

        'Clear entire area before updating progress.
        graphObj.Clear(Color.Black)

        Text2show = CType(ShowPercent, String) & "%"
        ' At 0 percent only the black background is left, because an empty rectangle would give
        ' the gradient brush no width.
        If ShowPercent = 0 Then Exit Function

        ' For a 200-pixel label at 47 percent, the filled width is 200 * 0.47 = 94 pixels.
        RectShowPercent.Width = StatusLabel.Width * (ShowPercent / 100)
        RectShowPercent.Height = StatusLabel.Height
        RectLabelBoundary.Width = StatusLabel.Width
        RectLabelBoundary.Height = StatusLabel.Height
        '///Fill Area requested///
        Dim LnrGrBr As System.Drawing.Drawing2D.LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(RectShowPercent, Color.White, Color.Blue, 0)
        graphObj.FillRectangle(LnrGrBr, RectShowPercent)

        '///Text Draw///
        Dim MeasureString As SizeF = graphObj.MeasureString(Text2show, textFont)
        Dim center As New Point
        center.X = (RectLabelBoundary.Width / 2) - (MeasureString.Width / 2)
        center.Y = (RectLabelBoundary.Height / 2) - (MeasureString.Height / 2)
    End Function

    ''' <summary>
    ''' Sets the process-wide protocol list used by connections opened afterwards; every service
    ''' call in this class except GetRemoteXMLDataSet repeats it first.
    ''' </summary>
    Public Sub SetServicePoint()
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Ssl3 Or System.Net.SecurityProtocolType.Tls Or System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls12
    End Sub

End Class
End Namespace
