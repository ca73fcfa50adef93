' The booster-package site on this machine's web host (start-services: bin/www/wwwroot/MAXsubmittal on
' 127.0.0.1:8080, REPsubmittal on the SQL Server stand-in), driven as a browser drives it.
Public Class SiteTests
    ' Package type, pump model, flow, pressure, suction pressure, voltage and panel side size the pumps (Page1
    ' takes the pump model list's codes).
    <Fact>
    Public Sub PickingThePackageShowsItsPumps()
        Dim site As New SiteBrowser("Booster.aspx", "ctlPage1")
        site.Post("lspPumpModel", "lspPumpModel", "1531 - End Suction Close Coupled")
        site.Post("lstSystemFlow", "lstSystemFlow", "150 gpm")
        site.Post("lstSystemPressure", "lstSystemPressure", "50 psig", "txtSuctionPressure", "20")
        site.Post("lstVoltage", "lstVoltage", "480/3/60")
        site.Post("lstPanelMount", "lstPanelMount", "Right")

        Assert.Equal("CI1531-1G, 50 GPM, 3 HP, 3500 RPM", site.Text("lblP1Series"))
        Assert.Equal("CI1531-2G, 100 GPM, 5 HP, 3500 RPM", site.Text("lblP2Series"))
        Assert.Null(site.Text("lblP3Series"))
        Assert.DoesNotContain("disabled", site.Tag("CreateSubmittal"))
    End Sub

    ' On Page0: the submittal drawing of a new project is a GIF under imgpreview/, linked through the image viewer
    ' of this site. A suction pressure that is not a number is 0 psig.
    <Fact>
    Public Sub Page0SubmittalIsAPreviewImageOfItsOwnProject()
        Dim site As SiteBrowser = SiteBrowser.Sized("Default.aspx", "ctlPage0")
        site.Post(Nothing, "CreateSubmittal", "x")

        Dim link As Match = Regex.Match(site.Page, "openWindow\(&#39;" & SiteBrowser.Address & "Pages/ImageViewerSM\.aspx\?ImageName=SubmittalPreview_([1-9]\d*)_\.gif&#39;")
        Assert.True(link.Success)
        Assert.Equal("image/gif", SiteBrowser.Fetch("imgpreview/SubmittalPreview_" & link.Groups(1).Value & "_.gif"))
        site.Post(Nothing, "CreateSubmittal", "x", "txtSuctionPressure", "none")
        Assert.Contains(link.Value, site.Page)
    End Sub

    ' On Page1: the submittal prices the package (a checked controller option too) and lists its parts; the host
    ' page hands the project back to the next visit through the cookie. An empty suction pressure is 0 psig, and a
    ' changed voltage drops the submittal made before it, with its price.
    <Fact>
    Public Sub Page1SubmittalIsPricedWithItsBillOfMaterials()
        Dim site As SiteBrowser = SiteBrowser.Sized("Booster.aspx", "ctlPage1")
        site.Post(Nothing, "CreateSubmittal", "x", "PNL_TOR_OPT_DB302", "on")

        Assert.Equal({"PUMP_CI1531-1G_3_3500_ODP", "SUC_PIPE_15", "DIS_PIPE_15", "PRV_15", "PUMP_CI1531-2G_5_3500_ODP",
                      "SUC_PIPE_20", "DIS_PIPE_20", "PRV_20", "HEADER_DUP_30", "BASE_MISC", "PNL_TOR_DB3_480V_3PH_60HZ_3-5HP",
                      "PNL_TOR_OPT_DB302"}, site.Column("grdPricing", 0))
        Assert.Equal("220.00", site.Column("grdPricing", 3).Last())
        Assert.Contains("$9550</font>", site.Page)
        Assert.Equal({"CI1531-1G-3ODP", "BV-15", "CV-15", "CI1531-2G-5ODP", "BV-20", "CV-20", "CI-HEADER-DUP-S-3-1.5-2",
                      "CI-HEADER-DUP-D-3-1.5-2", "RV-KIT-S", "GAUGE-KIT"}, site.Column("grdBOM", 1))
        Dim pdf As String = Regex.Match(site.Page, "imgpreview/SubmittalPreview_[1-9]\d*_\.pdf").Value
        Assert.Equal("application/pdf", SiteBrowser.Fetch(pdf))
        Assert.Equal({"1"}, PdfImagePages(Path.Combine(SiteDomain.Folder, pdf)))

        site.Open("Booster.aspx")
        site.Post("lstSystemFlow", "lstSystemFlow", "150 gpm")
        site.Post("lstSystemPressure", "lstSystemPressure", "50 psig")
        site.Post(Nothing, "CreateSubmittal", "x", "txtSuctionPressure", "")
        Assert.Contains(pdf, site.Page)
        site.Post("lstVoltage", "lstVoltage", "208/3/60")
        site.Post(Nothing, "CreateShopDrawings", "x")
        Assert.Contains("SubmittalBaseAssembly_", site.Page)
        Assert.DoesNotContain(pdf, site.Page)
        Assert.DoesNotContain("Total Package List Price", site.Page)
    End Sub

    ' The shop drawings of the project: suction header, discharge header and base assembly, each linked, with
    ' thumbnails of the drawings' proportions.
    <Fact>
    Public Sub ShopDrawingsAreLinkedImages()
        Dim site As SiteBrowser = SiteBrowser.Sized("Default.aspx", "ctlPage0")
        site.Post(Nothing, "CreateSubmittal", "x")
        site.Post(Nothing, "CreateShopDrawings", "x")

        For Each sheet In {"SubmittalSuctionHeader", "SubmittalDischargeHeader", "SubmittalBaseAssembly"}
            Dim link As Match = Regex.Match(site.Page, "ImageViewerSM\.aspx\?ImageName=(" & sheet & "_[1-9]\d*_\.gif)")
            Assert.True(link.Success, sheet)
            Assert.Equal("image/gif", SiteBrowser.Fetch("imgpreview/" & link.Groups(1).Value))
            Using thumbnail As Image = Image.FromFile(Path.Combine(SiteDomain.Folder, "imgpreview", "Thumb" & link.Groups(1).Value))
                Assert.Equal(New Size(720, 490), thumbnail.Size)
            End Using
        Next
    End Sub

    ' The duplex controller's options are check boxes beside its standard features, and a checked one is drawn
    ' on the submittal.
    <Fact>
    Public Sub CheckedControllerOptionIsDrawn()
        Dim site As SiteBrowser = SiteBrowser.Sized("Default.aspx", "ctlPage0")
        Assert.Contains("2:&nbsp;&nbsp;Lead/lag alternation<br>", site.Page)
        Assert.Contains("Alarm horn and silence switch", site.Tag("PNL_TOR_OPT_DB301", "label"))

        site.Post(Nothing, "CreateSubmittal", "x")
        Dim image As String = Regex.Match(site.Page, "SubmittalPreview_\d+_\.gif").Value
        Dim without As Byte() = File.ReadAllBytes(Path.Combine(SiteDomain.Folder, "imgpreview", image))
        site.Post(Nothing, "CreateSubmittal", "x", "PNL_TOR_OPT_DB301", "on")
        Assert.NotEqual(without, File.ReadAllBytes(Path.Combine(SiteDomain.Folder, "imgpreview", image)))
    End Sub

    ' The small viewer shows the thumbnail and links to the large one, which shows the image.
    <Fact>
    Public Sub ImageViewersShowThumbnailAndImage()
        Dim thumbnail As String = Path.Combine(SiteDomain.Folder, "imgpreview", "ThumbViewerTest.png")
        Call New Bitmap(4, 3).Save(thumbnail)
        File.Copy(thumbnail, Path.Combine(SiteDomain.Folder, "imgpreview", "ViewerTest.png"), True)

        Dim small As New SiteBrowser("Pages/ImageViewerSM.aspx?ImageName=ViewerTest.png", "")
        Assert.Contains("src=""../imgpreview/ThumbViewerTest.png""", small.Tag("imgPreviewImage"))
        Assert.Contains("href=""ImageViewerLG.aspx?ImageName=ViewerTest.png""", small.Tag("hypPreviewImageLarge"))
        Dim large As New SiteBrowser("Pages/ImageViewerLG.aspx?ImageName=ViewerTest.png", "")
        Assert.Contains("src=""../imgpreview/ViewerTest.png""", large.Tag("imgPreviewImage"))
        Assert.Equal("image/png", SiteBrowser.Fetch("imgpreview/ThumbViewerTest.png"))
    End Sub

    ' The BG (1531) package, which no page drives: sizing, the four drawings of its side-by-side layout and the
    ' price, on the site's data.
    <Fact>
    Public Sub BgPackageIsDrawnAndPriced()
        Dim domain As SiteDomain = SiteDomain.Create()
        Dim result As String() = domain.BgPackage(2, 150, 1)
        Assert.Equal({"1531-1G", "1531-2G", "9260"}, result.Take(3).ToArray())
        For Each sheet In {"SubmittalPreview", "SubmittalSuctionHeader", "SubmittalDischargeHeader", "SubmittalBaseAssembly"}
            Assert.Contains(sheet & "_BG" & result(3) & "_.gif", result)
        Next
    End Sub

    ' A BG pump that the data sheet does not cover is Consult Factory, not an error.
    <Fact>
    Public Sub UnsizedBgPackageIsConsultFactory()
        Assert.Equal({"1531-2G", "CF"}, SiteDomain.Create().BgPackage(2, 300, -1))
    End Sub

    ' Part rules: a GPM range holds (GPM is the first key of the configuration) and so do the terms after an
    ' alternative that matched.
    <Fact>
    Public Sub ReliefValveKitFollowsTheSystemFlow()
        Dim domain As SiteDomain = SiteDomain.Create()
        Assert.Equal({"RV-KIT-S"}, domain.BomParts(52, "GPM/150&PKGTYPE/2&SWP/125"))
        Assert.Equal({"RV-KIT-L"}, domain.BomParts(52, "GPM/500&PKGTYPE/3&SWP/125"))
        Assert.Empty(domain.BomParts(52, "GPM/150&PKGTYPE/1&SWP/125"))
    End Sub
End Class

' A browser on one page of the site: keeps the cookies and posts the page's form back as ASP.NET expects it.
Public Class SiteBrowser
    Public Const Address As String = "http://127.0.0.1:8080/MAXsubmittal/"
    Public Page As String
    Private ReadOnly Cookies As New CookieContainer
    Private Url As String
    Private ReadOnly Prefix As String

    Public Sub New(ByVal pagePath As String, ByVal control As String)
        Prefix = If(control = "", "", control & "$")
        Open(pagePath)
    End Sub

    ' The duplex CI package of the data: 150 gpm at 50 psig, 20 psig suction, 480 V.
    Public Shared Function Sized(ByVal pagePath As String, ByVal control As String) As SiteBrowser
        Dim site As New SiteBrowser(pagePath, control)
        site.Post("lstSystemFlow", "lstSystemFlow", "150 gpm")
        site.Post("lstSystemPressure", "lstSystemPressure", "50 psig", "txtSuctionPressure", "20")
        site.Post("lstVoltage", "lstVoltage", "480/3/60")
        Return site
    End Function

    Public Sub Open(ByVal pagePath As String)
        Url = Address & pagePath
        Page = Send(Nothing)
    End Sub

    ' Posts the form with its current fields, the given ones (control IDs and values) and the control that posts back.
    Public Sub Post(ByVal target As String, ByVal ParamArray changes As String())
        Dim fields As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Page, "<input [^>]*>")
            Dim type As String = Attribute(input.Value, "type")
            If type = "submit" OrElse (type = "checkbox" OrElse type = "radio") AndAlso Not input.Value.Contains("checked") Then Continue For
            fields(Attribute(input.Value, "name")) = WebUtility.HtmlDecode(Attribute(input.Value, "value"))
        Next
        For Each list As Match In Regex.Matches(Page, "<select name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            fields(list.Groups(1).Value) = WebUtility.HtmlDecode(Regex.Match(list.Groups(2).Value, "selected=""selected"" value=""([^""]*)""").Groups(1).Value)
        Next
        For i As Integer = 0 To changes.Length - 1 Step 2
            fields(Prefix & changes(i)) = changes(i + 1)
        Next
        fields("__EVENTTARGET") = If(target Is Nothing, "", Prefix & target)
        Page = Send(String.Join("&", fields.Select(Function(f) f.Key & "=" & WebUtility.UrlEncode(f.Value))))
    End Sub

    Private Function Send(ByVal form As String) As String
        Dim request As HttpWebRequest = CType(WebRequest.Create(Url), HttpWebRequest)
        request.CookieContainer = Cookies
        request.Timeout = 300000
        If form IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            Using body As New StreamWriter(request.GetRequestStream())
                body.Write(form)
            End Using
        End If
        Using response As WebResponse = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
            Return reader.ReadToEnd()
        End Using
    End Function

    ' The content type of a file of the site.
    Public Shared Function Fetch(ByVal sitePath As String) As String
        Using response As WebResponse = WebRequest.Create(Address & sitePath).GetResponse()
            Return response.ContentType
        End Using
    End Function

    ' The tag of a control of the page (Nothing when it is not rendered).
    Public Function Tag(ByVal id As String, Optional ByVal element As String = "[a-z]+") As String
        Dim found As Match = Regex.Match(Page, "<" & element & " [^>]*(id|for)=""" & Prefix.Replace("$", "_") & id & """[^>]*>[^<]*")
        Return If(found.Success, found.Value, Nothing)
    End Function

    Public Function Text(ByVal id As String) As String
        Dim found As String = Tag(id)
        Return If(found Is Nothing, Nothing, WebUtility.HtmlDecode(found.Substring(found.IndexOf(">"c) + 1)))
    End Function

    ' The cells of one column of a data grid, without its header.
    Public Function Column(ByVal grid As String, ByVal index As Integer) As String()
        Dim table As String = Regex.Match(Page, "id=""" & Prefix.Replace("$", "_") & grid & """.*?</table>", RegexOptions.Singleline).Value
        Return Regex.Matches(table, "<tr[^>]*>(.*?)</tr>", RegexOptions.Singleline).Cast(Of Match)().Skip(1).
            Select(Function(row) Regex.Replace(Regex.Matches(row.Groups(1).Value, "<td[^>]*>(.*?)</td>", RegexOptions.Singleline)(index).Groups(1).Value, "<[^>]*>", "").Trim()).ToArray()
    End Function

    Private Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        Return Regex.Match(tag, " " & name & "=""([^""]*)""").Groups(1).Value
    End Function
End Class

' Calls into the site's MAXsubmittal.dll as the site makes them: in an application domain based in the deployed site
' folder, whose path holds "wwwroot", so that MAXutilities.ConnectionStringSQL takes the site's web.config setting.
Public Class SiteDomain
    Inherits MarshalByRefObject
    Public Shared ReadOnly Folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www", "wwwroot", "MAXsubmittal")

    Public Shared Function Create() As SiteDomain
        Dim setup As New AppDomainSetup With {.ApplicationBase = Folder & "/", .PrivateBinPath = "bin", .ConfigurationFile = Path.Combine(Folder, "web.config")}
        Dim domain As AppDomain = AppDomain.CreateDomain("site", Nothing, setup)
        Return CType(domain.CreateInstanceFromAndUnwrap(GetType(SiteDomain).Assembly.Location, GetType(SiteDomain).FullName), SiteDomain)
    End Function

    ' A BG duplex of 1531 pumps at 50 psig: lead and lag series, total list price, project, then the drawings written
    ' (when configuration is 0 or 1).
    Public Function BgPackage(ByVal packageType As Integer, ByVal flow As Integer, ByVal configuration As Short) As String()
        Dim package As New MAXsubmittal.BGPB, pad As New MAXsubmittal.MAXPAD10
        package.ProjectID = "BG" & Now.Ticks
        package.pbInfo.PackageType = packageType
        package.pbInfo.SystemRatedFlow = flow
        package.pbInfo.SystemRatedPresure = 50
        package.pbInfo.SystemSuctionPresure = 20
        package.pbInfo.PumpSplit = "20-40-40"
        package.pbInfo.PumpLead.PumpType = "1531"
        package.pbInfo.PumpLag.PumpType = "1531"
        package.pbInfo.PumpLead.PumpMotorEnclosure = "ODP"
        package.pbInfo.PumpLag.PumpMotorEnclosure = "ODP"
        package.pbInfo.PanelLocation = "Left"
        package.pbInfo.SystemVoltage = "480"
        package.pbInfo.PumpConfiguration = configuration
        package.InitializeBoosterSystem()
        Dim result As New List(Of String) From {package.pbInfo.PumpLead.PumpSeries, package.pbInfo.PumpLag.PumpSeries}
        If configuration < 0 Then Return result.ToArray()
        package.GeneratePressureBoosterSubmittal(pad, MAXsubmittal.Globals.GraphicsOutputType.ImageGIF, True)
        package.GenerateSuctionHeaderDrawing(pad, MAXsubmittal.Globals.GraphicsOutputType.ImageGIF, True)
        package.GenerateDischargeHeaderDrawing(pad, MAXsubmittal.Globals.GraphicsOutputType.ImageGIF, True)
        package.GenerateBaseAssemblyDrawing(pad, MAXsubmittal.Globals.GraphicsOutputType.ImageGIF, True)
        package.PricePackage()
        result.Add(package.pbInfo.TotalPackagePrice.ToString())
        result.Add(package.ProjectID.Substring(2))
        result.AddRange(Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "imgpreview"), "*" & package.ProjectID & "_.gif").Select(AddressOf Path.GetFileName))
        Return result.ToArray()
    End Function

    ' The parts of a BOM set that a configuration string takes.
    Public Function BomParts(ByVal subassembly As Integer, ByVal configuration As String) As String()
        Dim parts As New MAXsubmittal.AssemblyPartCollection
        parts.ReadBOMParts(subassembly, configuration)
        Return parts.Cast(Of MAXsubmittal.AssemblyPart)().Select(Function(part) part.PartNumber).ToArray()
    End Function
End Class
