' XJsizer's jobs against the update-service stand-in that tests/run starts (start-services) on 127.0.0.1:8080.
' The program's folder is bin/ (beside BrinoTec.exe); the registry lives under the HOME that tests/run sets. The tests
' stand in XJsizer's namespace, so that its names come before BrinoTec's.
Namespace Global.XJsizer
Public Class XJsizerTests
    Private Shared ReadOnly Bin As String = BinDir
    Private Shared ReadOnly Service As String = Path.Combine(Bin, "www", "XJsizerWebService")
    Private Shared ReadOnly Users As String = Path.Combine(Service, "App_Data", "users.txt")

    Public Sub New()
        BRIVEMEXWebService.Url = "http://127.0.0.1:8080/XJsizerWebService/XJsizerService.asmx" ' as XJsizer.exe.config says
        SoftwareVersion = "3.5.1.7"
    End Sub

    ' Without BrinoTec.exe beside it XJsizer only says "Application missing." (its message box, traced by mono).
    <Fact>
    Public Sub WithoutBrinoTecTheApplicationIsMissing()
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        File.Copy(Bin & "XJsizer.exe", Path.Combine(dir, "XJsizer.exe"))
        Dim psi As New ProcessStartInfo("mono", "--trace=M:System.Windows.Forms.MessageBox:Show XJsizer.exe") With
            {.WorkingDirectory = dir, .UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(psi)
            Dim shown = Task.Run(Function()
                                     Dim line As String
                                     Do : line = p.StandardOutput.ReadLine() : Loop Until line Is Nothing OrElse line.Contains("ENTER")
                                     Return line
                                 End Function)
            shown.Wait(60000)
            p.Kill()
            Assert.Contains(":Application missing.], [STRING:", shown.Result)
            Directory.Delete(dir, True)
        End Using
    End Sub

    ' frmRegistration shows Submit only after "I Accept", refuses an empty field and Exit aborts; the details
    ' it takes are registered on the service and written to the registry.
    <Fact>
    Public Sub FirstRunRegistersTheUser()
        Using form As New frmRegistration
            form.Show()
            Assert.False(form.btnCancel.Visible)
            form.optAccept.Checked = True
            Assert.True(form.btnCancel.Visible)
            Assert.Equal({"Please complete the <User Name> field."}, Answered(AddressOf form.btnCancel.PerformClick))
            Assert.Equal(DialogResult.None, form.DialogResult)
            form.btnExit.PerformClick()
            Assert.Equal(DialogResult.Abort, form.DialogResult)
        End Using
        Using form As New frmRegistration
            form.Show()
            For Each box In {form.txtUserName, form.txtJobTitle, form.txtUserEmail, form.txtUserPhone, form.txtUserFax, form.txtUserCompanyName, form.txtTypeBusiness, form.txtCity, form.txtState, form.txtCountry}
                box.Text = box.Name.Substring(3)
            Next
            form.optAccept.Checked = True
            form.btnCancel.PerformClick()
            Assert.Equal(DialogResult.OK, form.DialogResult)
        End Using
        RegistryCode = GenerateRegistryCode()
        Assert.True(RegisterUser(LocalUserInfo, RegistryCode, SoftwareVersion))
        Assert.Contains(RegistryCode & vbTab & "1" & vbTab & "3.5.1.7" & vbTab & "UserName|JobTitle|UserEmail|UserPhone|UserFax|UserCompanyName|TypeBusiness|City|State|Country", File.ReadAllLines(Users))
        Using key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\XJsizer")
            Assert.Equal({RegistryCode, "UserName", "Country"}, {"AppRegCode", "UserName", "Country"}.Select(Function(v) CStr(key.GetValue(v))).ToArray())
        End Using
    End Sub

    ' The registered user is verified; a blocked code and a code the service does not know are refused.
    <Fact>
    Public Sub NextRunVerifiesTheUser()
        Register()
        Assert.Equal(-1S, VerifyUser())
        File.WriteAllLines(Users, File.ReadAllLines(Users).Select(Function(l) If(l.StartsWith(RegistryCode & vbTab), l.Replace(vbTab & "1" & vbTab, vbTab & "2" & vbTab), l)))
        Assert.Equal({"Can not run the XJsizer. Please contact SelneNo (Toll Free: 1.800.555.0199)."}, Answered(Sub() Assert.Equal(0S, VerifyUser())))
        RegistryCode = GenerateRegistryCode()
        Assert.Equal({"Could not verify the user. Please try again."}, Answered(Sub() Assert.Equal(0S, VerifyUser())))
    End Sub

    ' An update on the service is offered; Skip and Exit leave it alone, Install downloads it (70 000 bytes
    ' in three chunks), replaces the file (the old one backed up) and moves the header to History. An update whose
    ' first file is missing reports it although its next file comes.
    <Fact>
    Public Sub InstallsAnUpdate()
        Register()
        Dim payload(69999) As Byte
        Call New Random(4).NextBytes(payload)
        Offer("xjtest.xml", Nothing)
        File.WriteAllText(Bin & "xjtest.txt", "old")
        Offer("xjtest.xml", payload)
        Try
            Assert.Equal(DialogResult.Cancel, ShowAndClick("btnCancel"))
            Assert.Equal(DialogResult.Abort, ShowAndClick("btnExit"))
            Assert.Equal("old", File.ReadAllText(Bin & "xjtest.txt"))
            Assert.Equal(DialogResult.OK, ShowAndClick("cmdDownload"))
            Assert.Equal(payload, File.ReadAllBytes(Bin & "xjtest.txt"))
            Assert.Equal("old", File.ReadAllText(Bin & "Updates/Backup/xjtest.txt"))
            Assert.True(File.Exists(Bin & "Updates/History/xjtest.xml"))
            Assert.False(File.Exists(Bin & "Updates/Headers/xjtest.xml"))
            Dim twoFiles As New UpdateProperty With {.Actions = {New UpdateAction With {.Action = "1", .FromFileName = "gone.bin"},
                                                                 New UpdateAction With {.Action = "1", .FromFileName = "xjtest.xml.bin"}}}
            Assert.Equal("File does not exists.", New ServiceLogicLayer.ServerUtilities().DownloadUpdateFilesFromServer(twoFiles))
        Finally
            Offer("xjtest.xml", Nothing)
        End Try
    End Sub

    ' Main starts BrinoTec.exe 777 from beside XJsizer (its splash shows) when XJsizer closes with OK (nothing to
    ' update) or Skip.
    <Fact>
    Public Sub OkAndSkipStartBrinoTec()
        Assert.True(File.Exists(Bin & "BrinoTec.exe")) ' without it Main would end the test run
        SoftwareVersion = FileVersionInfo.GetVersionInfo(Bin & "BrinoTec.exe").FileVersion
        Register()
        For Each skip In {False, True}
            If skip Then Offer("xjtest5.xml", {1})
            Dim skipped As Boolean
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick, Sub() If frmMain.Visible AndAlso frmMain.cmdDownload.Visible Then t.Stop() : skipped = True : frmMain.btnCancel.PerformClick()
                t.Start()
                modMain.Main()
            End Using
            Offer("xjtest5.xml", Nothing)
            Assert.Equal(skip, skipped)
            Dim brinoTec As Integer = BrinoTecProcess()
            Assert.NotEqual(0, brinoTec)
            Assert.NotEqual("", WaitForWindow("FlexSizer"))
            Process.GetProcessById(brinoTec).Kill()
        Next
    End Sub

    ' Registers a new user through modMain, as frmXJsizer does after frmRegistration, and keeps the code.
    Private Shared Sub Register()
        LocalUserInfo = New UserInformation With {.UserName = "Ann Smith", .JobTitle = "Engineer", .UserEmail = "ann@example.com",
            .Phone = "555-0100", .Fax = "555-0101", .CompanyName = "Acme Piping", .TypeOfBusiness = "Contractor", .City = "Springfield", .State = "NY", .Country = "USA"}
        RegistryCode = GenerateRegistryCode()
        Assert.True(RegisterUser(LocalUserInfo, RegistryCode, SoftwareVersion))
    End Sub

    ' Puts an update (header + file copied over xjtest.txt) on the service, or takes it away (and the local copies).
    Private Shared Sub Offer(header As String, payload As Byte())
        Dim folder As String = Path.Combine(Service, "Updates", "XJsizer")
        If payload Is Nothing Then
            File.Delete(Path.Combine(folder, "Headers", header))
            File.Delete(Path.Combine(folder, "Files", header & ".bin"))
            File.Delete(Bin & "xjtest.txt")
            If Directory.Exists(Bin & "Updates") Then Directory.Delete(Bin & "Updates", True)
            Return
        End If
        File.WriteAllBytes(Path.Combine(folder, "Files", header & ".bin"), payload)
        File.WriteAllText(Path.Combine(folder, "Headers", header), "<XJsizerUpdate><Header><HeaderText>Test</HeaderText><Version>" & String.Join(".", SoftwareVersion.Split("."c).Take(2)) & "</Version></Header>" &
            "<UpdateAction><Type>101</Type><Action>1</Action><FromFileName>" & header & ".bin</FromFileName><FromTableName>-</FromTableName>" &
            "<ToFileName>xjtest.txt</ToFileName><ToTableName>-</ToTableName></UpdateAction></XJsizerUpdate>")
    End Sub

    ' Shows a new frmXJsizer (its Activated does the work) and clicks the button once updates are offered.
    Private Shared Function ShowAndClick(button As String) As DialogResult
        frmMain = New frmXJsizer
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub() If frmMain.cmdDownload.Visible Then t.Stop() : CType(frmMain.Controls.Find(button, True)(0), Button).PerformClick()
            t.Start()
            Return frmMain.ShowDialog()
        End Using
    End Function

    ' The id of a running "BrinoTec.exe 777" of bin/ (0 if none shows within 10 s).
    Private Shared Function BrinoTecProcess() As Integer
        For i = 1 To 100
            For Each pid In Directory.GetDirectories("/proc").Select(AddressOf Path.GetFileName).Where(Function(n) n.All(AddressOf Char.IsDigit))
                Try
                    Dim args As String() = File.ReadAllText("/proc/" & pid & "/cmdline").Split(ChrW(0))
                    If args.Contains(Bin & "BrinoTec.exe") AndAlso args.Contains("777") Then Return CInt(pid)
                Catch ex As IOException
                End Try
            Next
            Threading.Thread.Sleep(100)
        Next
    End Function
End Class
End Namespace
