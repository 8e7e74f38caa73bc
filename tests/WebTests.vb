Imports System.Net
Imports System.Windows.Forms

''' <summary>
''' Help, What's New, Reports, Purchase, activation, trial and the connection feed, through the
''' ribbon's handlers, with the web addresses sent to the stand-ins (stubs/Web) by the web proxy setting.
''' </summary>
Public Class WebTests

    ''' <summary>Runs the action with the process's web proxy settings set to the web stand-in.</summary>
    Private Shared Sub OnStandIns(action As Action(Of WebStandIn))
        ' The previous proxy is saved before the WebStandIn is created, so the Finally block can
        ' restore it even when an assertion inside the action throws, and later tests use the
        ' process's own proxy again.
        Dim previous As IWebProxy = WebRequest.DefaultWebProxy
        Using web As New WebStandIn
            ' WebRequest's default proxy and the https_proxy environment variable both point at
            ' the same ProxyUri, so requests made either way reach the WebStandIn and appear in
            ' its Requests list.
            WebRequest.DefaultWebProxy = New WebProxy(web.ProxyUri)
            Environment.SetEnvironmentVariable("https_proxy", web.ProxyUri)
            Try
                action(web)
            Finally
                WebRequest.DefaultWebProxy = previous
                ' The variable is cleared, not set back to an earlier value. Finally runs before
                ' Using disposes the WebStandIn.
                Environment.SetEnvironmentVariable("https_proxy", Nothing)
            End Try
        End Using
    End Sub

    ''' <summary>Lets the form's awaited web calls finish, as Excel's message loop would.</summary>
    Private Shared Sub Pump(seconds As Double, Optional until As Func(Of Boolean) = Nothing)
        Dim t As Date = Now.AddSeconds(seconds)
        ' The loop ends at the wall-clock deadline or as soon as until returns True. Without until
        ' it always waits the full time. Each pass sleeps 20 ms, so a 20-second wait makes about
        ' 1000 DoEvents passes.
        While Now < t AndAlso (until Is Nothing OrElse Not until())
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Shared Function OpenLicenseForm() As frmFindLicense
        Globals.Ribbons.Ribbon1.btnActivationCode.PerformClick()
        ' Last takes the newest entry in OpenForms, which is the form the click just opened. If
        ' the click opened none, Last throws and the test fails here.
        Return Application.OpenForms.OfType(Of frmFindLicense).Last
    End Function

    <Fact>
    Public Sub ActivationCodeAnsweredNotFoundLeavesNoLicence()
        Connect()
        ' Both flags are cleared first, so the closing assertions show the not-found answer left
        ' them false.
        TitaniumGP.GoodLicense = False : TitaniumGP.IsRegistered = False
        OnStandIns(Sub(web)
                       Dim f As frmFindLicense = OpenLicenseForm()
                       f.txtActivationCode.Text = "ABC-123"
                       Dim seen = Answering(DialogResult.OK, Sub()
                                                                 f.btnProcessActivationCode.PerformClick()
                                                                 ' The first pump waits up to 20 s for the POST to
                                                                 ' the activation address. The second gives 2 s more
                                                                 ' so the answer is handled and its message shown
                                                                 ' before Answering returns.
                                                                 Pump(20, Function() web.Requests.Any(Function(r) r.StartsWith("POST https://files.vendor.example/activation")))
                                                                 Pump(2)
                                                             End Sub)
                       f.Close()
                       Assert.Contains(seen, Function(s) s.Contains("This activation code was not found"))
                       ' The same click must also have called FindLicense on the registration
                       ' service.
                       Assert.Contains(web.Requests, Function(r) r.Contains("registration.service.example/ELRITROService.asmx") AndAlso r.Contains("FindLicense"))
                   End Sub)
        Assert.False(TitaniumGP.GoodLicense)
        Assert.False(TitaniumGP.IsRegistered)
    End Sub

    <Fact>
    Public Sub TrialIsRefusedAndActivationNeedsALogin()
        Connect()
        TitaniumGP.GoodLicense = False
        OnStandIns(Sub(web)
                       Dim f As frmFindLicense = OpenLicenseForm()
                       Dim seen = Answering(DialogResult.OK, Sub() f.btnGetTrialCode.PerformClick())
                       Assert.Contains(seen, Function(s) s.Contains("Trial License was not generated correctly"))
                       ' Once the trial is refused, the form has disposed itself.
                       Assert.True(f.IsDisposed)
                   End Sub)
        Assert.False(TitaniumGP.GoodLicense)
        ' With sConn closed, the same ribbon button asks for a login instead of opening the form.
        TitaniumGP.sConn.Close()
        Dim login = Answering(DialogResult.OK, Sub() Globals.Ribbons.Ribbon1.btnActivationCode.PerformClick())
        Assert.Contains(login, Function(s) s.Contains("Please login"))
    End Sub

    <Fact>
    Public Sub PurchaseSubscribesACustomerWithoutPaidSubscription()
        Connect()
        TitaniumGP.GoodLicense = False
        ' created is True only when COUNT(*) is 0. The Finally block then drops a table only this
        ' test made, and otherwise deletes just the SubscriptionCustomerID row.
        Dim created As Boolean = CInt(Scalar(TitaniumGP.sConnSysDB, "SELECT COUNT(*) FROM sysobjects WHERE name = 'TGPadvSystemConfig'")) = 0
        If created Then Scalar(TitaniumGP.sConnSysDB, "CREATE TABLE TGPadvSystemConfig (CODE varchar(50) NOT NULL, USERID char(15) NOT NULL, VALUE varchar(255) NOT NULL)")
        Try
            OnStandIns(Sub(web)
                           Globals.Ribbons.Ribbon1.RbBtn_Help_Purchase.PerformClick()
                           Dim pane = Globals.ThisAddIn.CustomTaskPanes.First(Function(p) TypeOf p.Control Is TaskPane_Subscribe)
                           Assert.True(pane.Visible)
                           Dim btn As Button = CType(pane.Control, TaskPane_Subscribe).Btn
                           ' Button.PerformClick does nothing unless the button can be selected,
                           ' and that needs it visible.
                           btn.Visible = True
                           Assert.Empty(Answering(DialogResult.OK, Sub() btn.PerformClick()))
                           ' The first click shows no message and stores a customer ID beginning
                           ' "cus_".
                           Assert.StartsWith("cus_", CStr(Scalar(TitaniumGP.sConnSysDB, "SELECT VALUE FROM TGPadvSystemConfig WHERE CODE = 'SubscriptionCustomerID'")))
                           ' The same customer again: the service answers ERROR and the code shows it.
                           Dim seen = Answering(DialogResult.OK, Sub() btn.PerformClick())
                           Assert.Contains(seen, Function(s) s.Contains("Could not create/update customer:ERROR"))
                       End Sub)
            Assert.False(TitaniumGP.GoodLicense)
        Finally
            Scalar(TitaniumGP.sConnSysDB, If(created, "DROP TABLE TGPadvSystemConfig", "DELETE FROM TGPadvSystemConfig WHERE CODE = 'SubscriptionCustomerID'"))
        End Try
    End Sub

    <Fact>
    Public Sub FeedWritesTheConnectionOncePerChange()
        PointAtStandIn()
        Dim line As String = Nothing
        Using pipe As New MibeLorPipe
            Globals.Ribbons.Ribbon1.SendConnectionInfoTOPipe()
            Assert.True(pipe.Lines.TryTake(line, 10000))
            ' The expected line is the plain "|server,port|company|user|password|DYNAMICS|" text
            ' passed through EncDataELRITROInstruction, so both sides are compared in encoded
            ' form.
            Assert.Equal(TGPFunctions.EncDataELRITROInstruction("|127.0.0.1," & Port & "|TWO|sa|pass|DYNAMICS|"), line)
            ' With nothing changed, no second line may arrive within 2.5 s.
            Assert.False(pipe.Lines.TryTake(line, 2500))
            ' Changing the company from TWO to THREE must produce exactly one new line within 5 s.
            TitaniumGP.TGP_GlobalIntercompanyID = "THREE"
            Assert.True(pipe.Lines.TryTake(line, 5000))
            Assert.Equal(TGPFunctions.EncDataELRITROInstruction("|127.0.0.1," & Port & "|THREE|sa|pass|DYNAMICS|"), line)
        End Using
        ' TWO is restored before PrepareMemoryFile so the shared message carries TWO again.
        TitaniumGP.TGP_GlobalIntercompanyID = "TWO"
        ' The shared memory block holds the same message as the pipe, and stays readable after the call.
        Globals.Ribbons.Ribbon1.PrepareMemoryFile()
        ' The map name is "ELRITRO", the session ID, the host name and "ELRITRO" joined.
        ' OpenExisting throws if no such block exists.
        Using map = IO.MemoryMappedFiles.MemoryMappedFile.OpenExisting("ELRITRO" & Process.GetCurrentProcess.SessionId & Net.Dns.GetHostName & "ELRITRO"), view = map.CreateViewStream()
            ' The view reads past the message into zero bytes, which come back as NUL characters
            ' and are trimmed off before comparing.
            Assert.Equal(TGPFunctions.EncDataELRITROInstruction("|" & TitaniumGP.SQLServerName & "|TWO|sa|pass|DYNAMICS|"), New IO.StreamReader(view).ReadToEnd().TrimEnd(ChrW(0)))
        End Using
        ' serverThread is private, so it is read by reflection. A background thread does not keep
        ' the process alive.
        Dim feed = CType(GetType(RibTitaniumGP).GetField("serverThread", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Globals.Ribbons.Ribbon1), Threading.Thread)
        Assert.True(feed.IsBackground)
    End Sub

    <Fact>
    Public Sub WhatsNewAndReportsOpenTheirPanes()
        AddIn()
        Dim rib = Globals.Ribbons.Ribbon1
        ' The first click is wrapped in Answering in case it shows a dialog. The second click
        ' toggles the pane hidden again.
        Answering(DialogResult.OK, Sub() rib.RbBtn_Help_WhstsNew.PerformClick())
        Assert.True(TitaniumGP.utaskCustomPaneComingSoon.Visible)
        rib.RbBtn_Help_WhstsNew.PerformClick()
        Assert.False(TitaniumGP.utaskCustomPaneComingSoon.Visible)
        rib.btnReportsPane.PerformClick()
        Assert.True(Globals.ThisAddIn.CustomTaskPanes.First(Function(p) p.Control Is TitaniumGP.uTaskPaneReports).Visible)
    End Sub
End Class
