Imports System.Text.RegularExpressions

''' <summary>
''' Finds the installed components, their programs and ports and the firewall rules made before,
''' then replaces those rules. Everything it finds goes into the globals of modVars.
''' </summary>
Public Class ClassFunc

    ''' <summary>
    ''' Both the native and the Wow6432Node uninstall branches of HKLM are searched, so a component
    ''' is found in either one. A branch that does not open is skipped below.
    ''' </summary>
    Private m_arrUninstallKeys() As String = {"SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall", "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall"}
    ' The taclic line of a license file, and the static port setting on it.
    Private m_rgxTaclic As New Regex("^\s*(VENDOR|DAEMON)\s+taclic(\s|$)", RegexOptions.IgnoreCase)
    ''' <summary>
    ''' Group 1 takes only the digits, so "Vendor TACLIC /opt/taclic Port=27010" gives "27010". The
    ''' \b keeps a word that merely ends in PORT, such as XPORT=, from matching.
    ''' </summary>
    Private m_rgxPort As New Regex("\bPORT=(\d+)", RegexOptions.IgnoreCase)

    ''' <summary>
    ''' The option flags are reset as well, so callers tick options after this call, as the
    ''' preparation test does. The steps below only ever add to the lists, so without this a second
    ''' run would carry the first run's folders, programs, ports and rules.
    ''' </summary>
    Public Sub ClearVars()

        m_strResult = ""
        m_strDaemonPort = ""
        m_bolAnyPrgInstalled = False
        m_bolAnyLicPrgInstalled = False
        m_bolDaemonNotStatic = False
        m_bolLicServInstalled = False
        m_bolDaemonPortChanged = False
        m_bolSsh = False
        m_bolBacNet = False
        m_bolModbus = False
        m_bolInet = False
        m_bolSigma = False
        m_bolContinuum = False
        m_bolNtp = False
        m_bolMqtt = False
        m_bolPostgreSql = False
        m_bolPct = False
        m_bolSnmp = False
        m_bolGraphDb = False
        m_bolSysManX = False

        For Each arr As ArrayList In {m_arrWS, m_arrEC, m_arrES, m_arrPCS, m_arrLS, m_arrPG, m_arrFiles, m_arrPortsTCP, m_arrPortsUDP, m_arrOldRules}
            arr.Clear()
        Next
        m_lstPrograms.Clear()

    End Sub

    Public Function PortInUse(port As Integer) As Boolean

        Dim ipProps As Net.NetworkInformation.IPGlobalProperties = Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties()

        For Each ep As Net.IPEndPoint In ipProps.GetActiveTcpListeners()
            If ep.Port = port Then Return True
        Next
        For Each ep As Net.IPEndPoint In ipProps.GetActiveUdpListeners()
            If ep.Port = port Then Return True
        Next

        Return False

    End Function

    ''' <summary>
    ''' The InstallLocation of every uninstall entry whose DisplayName contains strName, ignoring
    ''' case; an entry without one gives "".
    ''' </summary>
    Private Function getInstallLocations(strName As String) As ArrayList

        ' One entry is added per matching uninstall key, so two matching products give two
        ' folders. A match without InstallLocation adds "", which still counts in the Count checks
        ' of the callers.
        Dim arrResult As New ArrayList

        For Each strKey As String In m_arrUninstallKeys
            Using regUninstall As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strKey)
                If regUninstall Is Nothing Then Continue For
                For Each strEntry As String In regUninstall.GetSubKeyNames()
                    Using regEntry As Microsoft.Win32.RegistryKey = regUninstall.OpenSubKey(strEntry)
                        If regEntry Is Nothing Then Continue For
                        ' This is a substring test that ignores case, so "building operation
                        ' LICENSE SERVER" matches the license server search and "Continuum
                        ' CyberStation" matches "Continuum".
                        If CStr(regEntry.GetValue("DisplayName", "")).IndexOf(strName, StringComparison.OrdinalIgnoreCase) >= 0 Then
                            arrResult.Add(CStr(regEntry.GetValue("InstallLocation", "")))
                        End If
                    End Using
                Next
            End Using
        Next

        Return arrResult

    End Function

    Public Function getInetInstalled() As Boolean
        ' Only presence matters here; the folders found are thrown away.
        Return getInstallLocations("I/NET").Count > 0
    End Function

    Public Function getContinuumInstalled() As Boolean
        Return getInstallLocations("Continuum").Count > 0
    End Function

    Public Sub getRegPaths()

        ' Each search appends to its list, so ClearVars must run first. The substring test lets
        ' "Building Operation License Server 3.2" count as the license server.
        m_arrWS.AddRange(getInstallLocations("Building Operation WorkStation"))
        m_arrEC.AddRange(getInstallLocations("Building Operation Enterprise Central"))
        m_arrES.AddRange(getInstallLocations("Building Operation Enterprise Server"))
        m_arrPCS.AddRange(getInstallLocations("Building Operation Project Configuration Server"))
        m_arrLS.AddRange(getInstallLocations("Building Operation License Server"))
        ' m_bolPostgreSql must already be set. Otherwise m_arrPG stays empty and getFilePaths adds
        ' no PostgreSQL programs.
        If m_bolPostgreSql = True Then m_arrPG.AddRange(getInstallLocations("PostgreSQL"))

        ' Every component but the license server itself needs a license.
        m_bolAnyLicPrgInstalled = m_arrWS.Count > 0 Or m_arrEC.Count > 0 Or m_arrES.Count > 0 Or m_arrPCS.Count > 0
        m_bolLicServInstalled = m_arrLS.Count > 0
        ' A machine with only a license server gives AnyPrg True and AnyLicPrg False.
        m_bolAnyPrgInstalled = m_bolAnyLicPrgInstalled Or m_bolLicServInstalled

    End Sub

    ''' <summary>
    ''' Must follow getRegPaths, which fills the folder lists walked here.
    ''' </summary>
    Public Sub getFilePaths()

        addPrograms(m_arrWS, "WorkStation")
        addPrograms(m_arrEC, "Enterprise Central")
        addPrograms(m_arrES, "Enterprise Server")
        addPrograms(m_arrPCS, "Project Configuration Server")
        addPrograms(m_arrLS, "License Server")
        addPrograms(m_arrPG, "PostgreSQL")

        ' License files are taken only from License Server folders, subfolders included, so both
        ' a.lic and sub/b.lic are found. getPorts and createNewRules read these files, and
        ' createNewRules rewrites them.
        For Each strFolder As String In m_arrLS
            If IO.Directory.Exists(strFolder) Then m_arrFiles.AddRange(IO.Directory.GetFiles(strFolder, "*.lic", IO.SearchOption.AllDirectories))
        Next

    End Sub

    Private Sub addPrograms(arrFolders As ArrayList, strComponent As String)

        For Each strFolder As String In arrFolders
            ' An empty or vanished InstallLocation fails Exists and adds nothing. Each .exe in any
            ' subfolder becomes a rule named by component and file name, such as "License Server
            ' lmgrd.exe", with its full path.
            If IO.Directory.Exists(strFolder) Then
                For Each strFile As String In IO.Directory.GetFiles(strFolder, "*.exe", IO.SearchOption.AllDirectories)
                    m_lstPrograms.Add(New ClassFile(strComponent & " " & IO.Path.GetFileName(strFile), strFile))
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reads the option flags set by the caller and m_arrFiles from getFilePaths. Ports are kept as
    ''' text, in the order first added.
    ''' </summary>
    Public Sub getPorts()

        If m_bolSsh = True Then addPorts(m_arrPortsTCP, "22")
        If m_bolBacNet = True Then addPorts(m_arrPortsUDP, "47808")
        If m_bolModbus = True Then addPorts(m_arrPortsTCP, "502")
        If m_bolInet = True Then addPorts(m_arrPortsUDP, "50069")
        If m_bolSigma = True Then addPorts(m_arrPortsUDP, "49152")
        If m_bolContinuum = True Then
            ' Message queuing on TCP; message queuing, controller alarms and events and peer traffic on UDP.
            addPorts(m_arrPortsTCP, "1801")
            ' BACnet also adds UDP 47808. With both options ticked, addPorts keeps it once, at the
            ' place BACnet put it.
            addPorts(m_arrPortsUDP, "1801", "3527", "33487", "47808")
        End If
        If m_bolNtp = True Then addPorts(m_arrPortsUDP, "123")
        If m_bolMqtt = True Then addPorts(m_arrPortsTCP, "1883", "8883")
        If m_bolPostgreSql = True Then addPorts(m_arrPortsTCP, "5432")
        If m_bolPct = True Then addPorts(m_arrPortsTCP, "9091")
        If m_bolGraphDb = True Then addPorts(m_arrPortsTCP, "7200")
        If m_bolSnmp = True Then
            addPorts(m_arrPortsTCP, "161", "162")
            addPorts(m_arrPortsUDP, "161", "162")
        End If
        If m_bolSysManX = True Then addPorts(m_arrPortsTCP, "5000", "10001")

        ' A static PORT= sets m_strDaemonPort, and a taclic line without one sets
        ' m_bolDaemonNotStatic. For example, a.lic with Port=27010 and b.lic with a bare "DAEMON
        ' taclic" give "27010" and True. ReadAllLines throws on an unreadable file, and that
        ' exception leaves this method.
        For Each strFile As String In m_arrFiles
            For Each strLine As String In IO.File.ReadAllLines(strFile)
                If m_rgxTaclic.IsMatch(strLine) Then
                    Dim mtchPort As Match = m_rgxPort.Match(strLine)
                    If mtchPort.Success Then
                        m_strDaemonPort = mtchPort.Groups(1).Value
                    Else
                        m_bolDaemonNotStatic = True
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Ports are compared as text, so each string is kept once and the order of first appearance is
    ''' preserved.
    ''' </summary>
    Private Sub addPorts(arrPorts As ArrayList, ParamArray strPorts() As String)

        For Each strPort As String In strPorts
            If Not arrPorts.Contains(strPort) Then arrPorts.Add(strPort)
        Next

    End Sub

    ''' <summary>
    ''' Programs are listed as "name = path". The daemon port is listed as one entry even when it is
    ''' "".
    ''' </summary>
    Public Sub printArrays(txt As TextBox)

        printArray(txt, "WorkStation folders", m_arrWS)
        printArray(txt, "Enterprise Central folders", m_arrEC)
        printArray(txt, "Enterprise Server folders", m_arrES)
        printArray(txt, "Project Configuration Server folders", m_arrPCS)
        printArray(txt, "License Server folders", m_arrLS)
        printArray(txt, "PostgreSQL folders", m_arrPG)
        printArray(txt, "License files", m_arrFiles)
        printArray(txt, "Programs", New ArrayList(m_lstPrograms.ConvertAll(Function(clsFile) clsFile.strName & " = " & clsFile.strPath)))
        printArray(txt, "TCP ports", m_arrPortsTCP)
        printArray(txt, "UDP ports", m_arrPortsUDP)
        printArray(txt, "Old rules", m_arrOldRules)
        printArray(txt, "taclic daemon port", New ArrayList({m_strDaemonPort}))

    End Sub

    Private Sub printArray(txt As TextBox, strTitle As String, arr As ArrayList)

        ' Each title and item gets its own line and each list ends with an empty line, so a folder
        ' can be found in the listing as its path followed by m_nl.
        txt.AppendText("--- " & strTitle & " ---" & m_nl)
        For Each obj As Object In arr
            txt.AppendText(obj.ToString() & m_nl)
        Next
        txt.AppendText(m_nl)

    End Sub

    ''' <summary>
    ''' Runs a program by its plain name, so that Windows finds its own on the path, and returns
    ''' what it printed; the output is also kept in m_strResult.
    ''' </summary>
    Private Function runCommand(strProgram As String, strArgs As String) As String

        Dim psi As New ProcessStartInfo(strProgram, strArgs)
        ' UseShellExecute must be False for the output to be redirected.
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.CreateNoWindow = True

        Using prc As Process = Process.Start(psi)
            ' All output is read before WaitForExit so that the child never waits on a full pipe.
            ' Each call overwrites m_strResult.
            m_strResult = prc.StandardOutput.ReadToEnd()
            prc.WaitForExit()
        End Using

        Return m_strResult

    End Function

    Public Sub getOldRules()

        ' Splitting on both CR and LF with empty entries dropped handles either line ending. Only
        ' names starting with m_strRulePrefix are kept, each once, so a rule such as "other rule"
        ' is never deleted.
        For Each strLine As String In runCommand("netsh", "advfirewall firewall show rule name=all").Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            If strLine.StartsWith("Rule Name:") Then
                Dim strName As String = strLine.Substring("Rule Name:".Length).Trim()
                If strName.StartsWith(m_strRulePrefix) And Not m_arrOldRules.Contains(strName) Then m_arrOldRules.Add(strName)
            End If
        Next

    End Sub

    Public Sub deleteOldRules()

        For Each strRule As String In m_arrOldRules
            ' The name is quoted so rule names with spaces reach netsh whole.
            runCommand("netsh", "advfirewall firewall delete rule name=""" & strRule & """")
        Next

    End Sub

    Public Sub createNewRules()

        ' Names are the prefix plus the program name, or plus "TCP"/"UDP" and the port, as in
        ' "<prefix> TCP 22". The next run's getOldRules finds them by that prefix, so
        ' deleteOldRules must run before this to avoid doubles.
        Const strAdd As String = "advfirewall firewall add rule name="""

        For Each clsFile As ClassFile In m_lstPrograms
            runCommand("netsh", strAdd & m_strRulePrefix & " " & clsFile.strName & """ dir=in action=allow program=""" & clsFile.strPath & """ enable=yes")
        Next
        For Each strPort As String In m_arrPortsTCP
            ' A port may be a range such as "27000-27009", which localport accepts as written.
            runCommand("netsh", strAdd & m_strRulePrefix & " TCP " & strPort & """ dir=in action=allow protocol=TCP localport=" & strPort)
        Next
        For Each strPort As String In m_arrPortsUDP
            runCommand("netsh", strAdd & m_strRulePrefix & " UDP " & strPort & """ dir=in action=allow protocol=UDP localport=" & strPort)
        Next

        ' License files are rewritten only when a port is known and it was either missing from a
        ' file or changed by the user. An unchanged static port leaves the files alone.
        If (m_bolDaemonNotStatic = True Or m_bolDaemonPortChanged = True) And m_strDaemonPort <> "" Then
            For Each strFile As String In m_arrFiles
                Dim arrLines() As String = IO.File.ReadAllLines(strFile)
                For i As Integer = 0 To arrLines.Length - 1
                    If m_rgxTaclic.IsMatch(arrLines(i)) Then
                        If m_rgxPort.IsMatch(arrLines(i)) Then
                            ' Every PORT= on the line is rewritten in upper case, so "VENDOR
                            ' taclic port=27010" with 27020 becomes "VENDOR taclic PORT=27020".
                            arrLines(i) = m_rgxPort.Replace(arrLines(i), "PORT=" & m_strDaemonPort)
                        Else
                            ' Appends to a line without a port, so "DAEMON taclic /opt/taclic"
                            ' with 27030 becomes "DAEMON taclic /opt/taclic PORT=27030".
                            arrLines(i) = arrLines(i).TrimEnd() & " PORT=" & m_strDaemonPort
                        End If
                    End If
                Next
                ' Every license file is written back, even one with no taclic line. The rules
                ' above were already added when reading or writing here throws.
                IO.File.WriteAllLines(strFile, arrLines)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Restarts every service whose program lies in a License Server folder, so that a changed
    ''' daemon port takes effect. A port that was not static restarts nothing: frmBase then asks
    ''' the user to restart the license server.
    ''' </summary>
    Public Sub RestartServices()

        ' Only a static port that the user changed triggers restarts. A port that was not static
        ' leaves m_bolDaemonPortChanged False.
        If m_bolDaemonPortChanged = False Then Exit Sub

        Using regServices As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services")
            If regServices Is Nothing Then Exit Sub
            For Each strService As String In regServices.GetSubKeyNames()
                Using regService As Microsoft.Win32.RegistryKey = regServices.OpenSubKey(strService)
                    ' ImagePath may be quoted and carry arguments, so the leading quote is trimmed
                    ' and a prefix test is used. "\"<ls>/bin/lmgrd.exe\" -c taclic.lic" then
                    ' starts with the folder <ls>.
                    Dim strImagePath As String = CStr(regService.GetValue("ImagePath", "")).TrimStart(""""c)
                    For Each strFolder As String In m_arrLS
                        ' An empty folder is skipped because every path starts with "". Exit For
                        ' restarts a service once even when several folders match.
                        If strFolder <> "" And strImagePath.StartsWith(strFolder, StringComparison.OrdinalIgnoreCase) Then
                            runCommand("net", "stop """ & strService & """")
                            runCommand("net", "start """ & strService & """")
                            Exit For
                        End If
                    Next
                End Using
            Next
        End Using

    End Sub

End Class
