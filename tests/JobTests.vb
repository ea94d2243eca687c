''' <summary>
''' Each job of the program, run through its main window as a user runs it, on a made install
''' with the netsh and net stand-ins.
''' </summary>
Public Class JobTests
    Implements IDisposable

    Private m As New TestMachine
    ''' <summary>
    ''' Every rule the program makes begins with the prefix and a space, so the expected names below
    ''' are built from this.
    ''' </summary>
    Private m_strPrefix As String = m_strRulePrefix & " "

    Public Sub Dispose() Implements IDisposable.Dispose
        m.Dispose()
    End Sub

    <Fact>
    Public Sub Start_TicksTheOptionsInUseOrInstalledHere()
        ' A DisplayName containing "Continuum" should tick Continuum on load. With no I/NET entry,
        ' I/NET stays unticked.
        m.AddKey(TestMachine.UNINSTALL, "DisplayName", "Continuum CyberStation")
        ' Port 0 lets the system pick a free port. The listener is stopped at once, so PortInUse
        ' at the end must report that port as free.
        Dim tcpFree As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        tcpFree.Start()
        Dim intFree As Integer = CType(tcpFree.LocalEndpoint, Net.IPEndPoint).Port
        tcpFree.Stop()
        ' Holding TCP 502 and UDP 47808 while the window loads should tick Modbus and BACnet.
        Dim tcpModbus As New Net.Sockets.TcpListener(Net.IPAddress.Any, 502)
        tcpModbus.Start()
        Try
            Using udpBacNet As New Net.Sockets.UdpClient(47808)
                TestMachine.RunOnUi(
                    Sub()
                        Dim frm As New frmBase
                        frm.Show()
                        Assert.True(frm.chkModbus.Checked And frm.chkBacNet.Checked And frm.chkContinuum.Checked)
                        Assert.False(frm.chkInet.Checked)
                    End Sub)
            End Using
        Finally
            ' Releases 502 even when an assertion fails, so later tests can bind it.
            tcpModbus.Stop()
        End Try
        Assert.False(New ClassFunc().PortInUse(intFree))
    End Sub

    <Fact>
    Public Sub Configure_ReplacesTheOldRulesAndRestartsTheLicenseServerOnAChangedPort()
        ' The static port 27010 sits on a lower-case "port=" line after a SERVER line that must
        ' come through unchanged.
        Dim strLS As String = m.Install(TestMachine.UNINSTALL, "Building Operation License Server 3.2", "bin/lmgrd.exe", "", "taclic.lic", "SERVER here ANY 27000" & vbLf & "VENDOR taclic port=27010" & vbLf)
        ' Registered under Wow6432Node, so the rules check that both uninstall branches are
        ' searched.
        Dim strWS As String = m.Install(TestMachine.WOW_UNINSTALL, "Building Operation WorkStation", "ws.exe", "")
        ' A quoted ImagePath with arguments under the License Server folder is restarted. The
        ' second service's program lies outside every License Server folder, so it is not.
        Dim strService As String = m.AddKey(TestMachine.SERVICES, "ImagePath", """" & strLS & "/bin/lmgrd.exe"" -c taclic.lic")
        m.AddKey(TestMachine.SERVICES, "ImagePath", strWS & "2/other.exe")
        Dim lstShown As New List(Of String)
        Dim strListing As String = ""
        Dim bolDebugHidden As Boolean

        ' The second run finds the port written by the first and keeps it: nothing doubles or restarts.
        TestMachine.Configure(
            Sub(frm)
                frm.chkSsh.Checked = True
                TestMachine.WhenShown("Confirm taclic daemon port",
                    Sub(dlg)
                        Dim frmLic As frmLicServPrt = dlg
                        lstShown.Add(frmLic.txtPort.Text)
                        ' The first run changes 27010 to 27020 and restarts the service. The
                        ' second run reads PORT=27020 from the file and keeps it, so nothing
                        ' changes.
                        frmLic.txtPort.Text = "27020"
                        frmLic.btnOK.PerformClick()
                    End Sub)
                TestMachine.Press(frm, "OnKeyDown", New KeyEventArgs(Keys.F7))
            End Sub, 2,
            Sub(frm)
                strListing = SBO_Firewall_Config.My.Forms.frmDebug.txtResult.Text
                TestMachine.Press(frm, "OnKeyDown", New KeyEventArgs(Keys.F7))
                bolDebugHidden = Not SBO_Firewall_Config.My.Forms.frmDebug.Visible
            End Sub)

        ' The first run shows the file's port; the second shows the port the first run wrote.
        Assert.Equal({"27010", "27020"}, lstShown)
        ' The old prefixed rule is gone and each new rule appears once after two runs, while the
        ' unprefixed "other rule" survives. Program rules come first in component order, then TCP
        ' ports in the order added.
        Assert.Equal({"other rule", m_strPrefix & "WorkStation ws.exe", m_strPrefix & "License Server lmgrd.exe", m_strPrefix & "TCP 22", m_strPrefix & "TCP 27020", m_strPrefix & "TCP 27000-27009"}, m.RuleNames())
        Assert.Contains(strLS & "/bin/lmgrd.exe", IO.File.ReadAllText(m.strRules))
        ' The port is written with PORT in upper case.
        Assert.Equal({"SERVER here ANY 27000", "VENDOR taclic PORT=27020"}, IO.File.ReadAllLines(IO.Path.Combine(strLS, "taclic.lic")))
        ' Exactly one stop and one start, from the first run only.
        Assert.Equal({"stop " & strService, "start " & strService}, IO.File.ReadAllLines(m.strNetLog), StringComparer.OrdinalIgnoreCase)
        ' F7 showed the debug window, which lists what the last run found, and F7 hid it again.
        Assert.Contains(strWS & m_nl, strListing)
        Assert.Contains(m_strPrefix & "WorkStation ws.exe", strListing)
        Assert.Contains(IO.Path.Combine(strLS, "taclic.lic"), strListing)
        Assert.True(bolDebugHidden)
    End Sub

    <Fact>
    Public Sub Configure_WithNothingInstalled_SaysSoAndTouchesNoRule()
        ' A snapshot of the rule file to compare against afterwards.
        Dim strRules As String = IO.File.ReadAllText(m.strRules)
        Dim bolTold As Boolean = False
        TestMachine.Configure(
            Sub(frm)
                ' SSH is ticked, yet with no component installed not even its port rule may be
                ' added.
                frm.chkSsh.Checked = True
                TestMachine.WhenShown("SBO Firewall Config - No rules added",
                    Sub(box)
                        bolTold = True
                        box.Close()
                    End Sub)
            End Sub)
        Assert.True(bolTold)
        Assert.Equal(strRules, IO.File.ReadAllText(m.strRules))
    End Sub

    <Fact>
    Public Sub Configure_WhenItFails_SaysSoAndNotDone()
        Dim strLS As String = m.Install(TestMachine.UNINSTALL, "Building Operation License Server", "lmgrd.exe", "", "a.lic", "VENDOR taclic PORT=27010" & vbLf)
        Dim strRules As String = IO.File.ReadAllText(m.strRules)
        Dim lstSeen As New List(Of String)
        Dim setup As Action(Of frmBase) =
            Sub(frm)
                ' Each failing run should show the error box and end with the status "Failed".
                TestMachine.WhenShown("SBO Firewall Config - Error",
                    Sub(box)
                        lstSeen.Add("error")
                        box.Close()
                    End Sub)
                ' The license file goes while the port is asked for, so writing the new port fails.
                TestMachine.WhenShown("Confirm taclic daemon port",
                    Sub(dlg)
                        IO.File.Delete(IO.Path.Combine(strLS, "a.lic"))
                        CType(dlg, frmLicServPrt).txtPort.Text = "27020"
                        CType(dlg, frmLicServPrt).btnOK.PerformClick()
                    End Sub)
            End Sub
        Dim after As Action(Of frmBase) = Sub(frm) lstSeen.Add(frm.lblStatus.Text)

        ' A license file that can't be read stops the preparation, and no rule is touched.
        Process.Start("ln", "-s missing.lic " & IO.Path.Combine(strLS, "b.lic")).WaitForExit()
        ' b.lic is a link to a missing file, so reading it in getPorts throws before any rule is
        ' deleted.
        TestMachine.Configure(setup, 1, after)
        Assert.Equal(strRules, IO.File.ReadAllText(m.strRules))
        IO.File.Delete(IO.Path.Combine(strLS, "b.lic"))
        ' With the link gone the dialog is reached. a.lic is deleted there, and the changed port
        ' 27010 to 27020 makes createNewRules read it back, which fails.
        TestMachine.Configure(setup, 1, after)
        Assert.Equal({"error", "Failed", "error", "Failed"}, lstSeen)
    End Sub

    <Fact>
    Public Sub Configure_PostgreSqlAlone_MakesItsRules()
        m.Install(TestMachine.UNINSTALL, "PostgreSQL 15", "bin/postgres.exe", "")
        ' PostgreSQL needs no license, so there is no daemon port and no 27000-27009 rule.
        TestMachine.Configure(Sub(frm) frm.chkPostgreSql.Checked = True)
        Assert.Equal({"other rule", m_strPrefix & "PostgreSQL postgres.exe", m_strPrefix & "TCP 5432"}, m.RuleNames())
    End Sub

    <Fact>
    Public Sub LicenseClientDialog_TakesDigitsAndAddsThePort()
        m.Install(TestMachine.UNINSTALL, "Building Operation Enterprise Server", "es.exe", "")
        Dim lstHandled As New List(Of Boolean)
        Dim lstOkEnabled As New List(Of Boolean)
        TestMachine.Configure(
            Sub(frm)
                TestMachine.WhenShown("Define taclic daemon port",
                    Sub(dlg)
                        Dim frmLic As frmLicCliPrt = dlg
                        ' '2' and backspace (ChrW(8)) pass, while '.' and 'a' are rejected.
                        ' Raising OnKeyPress inserts no text, so OK stays disabled until the text
                        ' is set.
                        For Each ch As Char In {"2"c, "."c, "a"c, ChrW(8)}
                            lstHandled.Add(TestMachine.Press(frmLic.txtPort, "OnKeyPress", New KeyPressEventArgs(ch)))
                        Next
                        lstOkEnabled.Add(frmLic.btnOK.Enabled)
                        frmLic.txtPort.Text = "27050"
                        lstOkEnabled.Add(frmLic.btnOK.Enabled)
                        frmLic.btnOK.PerformClick()
                    End Sub)
            End Sub)
        Assert.Equal({False, True, True, False}, lstHandled)
        Assert.Equal({False, True}, lstOkEnabled)
        ' Enterprise Server needs a license, so the client dialog's 27050 and the fixed range
        ' 27000-27009 become TCP rules.
        Assert.Equal({"other rule", m_strPrefix & "Enterprise Server es.exe", m_strPrefix & "TCP 27050", m_strPrefix & "TCP 27000-27009"}, m.RuleNames())
    End Sub

    <Fact>
    Public Sub LicenseServerDialog_WritesAPortThatWasNotStaticAndAsksForARestart()
        ' The DAEMON line has no PORT, so the port is not static and the dialog starts empty.
        Dim strLS As String = m.Install(TestMachine.UNINSTALL, "Building Operation License Server", "lmgrd.exe", "", "a.lic", "DAEMON taclic /opt/taclic" & vbLf & "FEATURE f taclic 1.0" & vbLf)
        m.AddKey(TestMachine.SERVICES, "ImagePath", strLS & "/lmgrd.exe")
        Dim strShown As String = Nothing
        Dim bolAsked As Boolean = False
        TestMachine.Configure(
            Sub(frm)
                TestMachine.WhenShown("Confirm taclic daemon port",
                    Sub(dlg)
                        Dim frmLic As frmLicServPrt = dlg
                        strShown = frmLic.txtPort.Text
                        frmLic.txtPort.Text = "27030"
                        frmLic.btnOK.PerformClick()
                    End Sub)
                TestMachine.WhenShown("Restart the license server",
                    Sub(box)
                        bolAsked = True
                        box.Close()
                    End Sub)
            End Sub)
        Assert.Equal("", strShown)
        ' PORT is appended to the taclic line, and the FEATURE line stays as it was.
        Assert.Equal({"DAEMON taclic /opt/taclic PORT=27030", "FEATURE f taclic 1.0"}, IO.File.ReadAllLines(IO.Path.Combine(strLS, "a.lic")))
        Assert.True(bolAsked)
        ' No net command runs: the port was "", so m_bolDaemonPortChanged stays False.
        Assert.Equal("", IO.File.ReadAllText(m.strNetLog))
    End Sub

    <Fact>
    Public Sub Help_OpensFromTheMenuAndF1()
        TestMachine.RunOnUi(
            Sub()
                Dim frm As New frmBase
                frm.Show()
                frm.HelpToolStripMenuItem.PerformClick()
                Assert.True(SBO_Firewall_Config.My.Forms.frmHelp.Visible)
                Assert.Contains("F7", SBO_Firewall_Config.My.Forms.frmHelp.lblHelp.Text)
                SBO_Firewall_Config.My.Forms.frmHelp.Hide()
                ' F1 must open help again after it was hidden.
                TestMachine.Press(frm, "OnKeyDown", New KeyEventArgs(Keys.F1))
                Assert.True(SBO_Firewall_Config.My.Forms.frmHelp.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub About_ShowsTitleAndVersion()
        Dim strShown As String = Nothing
        TestMachine.RunOnUi(
            Sub()
                Dim frm As New frmBase
                frm.Show()
                TestMachine.WhenShown("About",
                    Sub(box)
                        Dim frmAbout As boxAbout = box
                        strShown = frmAbout.lblTitle.Text & " " & frmAbout.lblVersion.Text
                        frmAbout.btnOK.PerformClick()
                    End Sub)
                frm.AboutToolStripMenuItem.PerformClick()
            End Sub)
        ' The version shown is the assembly version, with all four parts.
        Assert.Equal("SBO Firewall Config Version 1.0.0.0", strShown)
    End Sub

End Class
