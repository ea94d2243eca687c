Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A made install for one test: uninstall entries and services in the registry, their folders,
''' and the files of the netsh and net stand-ins. Dispose removes them all.
''' </summary>
Public Class TestMachine
    Implements IDisposable

    Public Const UNINSTALL As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"
    Public Const WOW_UNINSTALL As String = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall\"
    Public Const SERVICES As String = "SYSTEM\CurrentControlSet\Services\"

    Public strRoot As String = IO.Path.Combine(IO.Path.GetTempPath(), "sbofw_" & Guid.NewGuid().ToString("N"))
    Public strRules As String = IO.Path.Combine(strRoot, "rules.txt")
    Public strNetLog As String = IO.Path.Combine(strRoot, "net.log")
    Private m_lstKeys As New List(Of String)

    Public Sub New()
        IO.Directory.CreateDirectory(strRoot)
        IO.File.WriteAllText(strRules, "other rule" & vbTab & "dir=in" & vbLf & m_strRulePrefix & " old" & vbTab & "dir=in" & vbLf)
        IO.File.WriteAllText(strNetLog, "")
        Environment.SetEnvironmentVariable("NETSH_RULES", strRules)
        Environment.SetEnvironmentVariable("NET_LOG", strNetLog)
    End Sub

    ''' <summary>Makes an uninstall entry under strKey whose folder holds strFiles (name, content); returns the folder.</summary>
    Public Function Install(strKey As String, strDisplayName As String, ParamArray strFiles() As String) As String
        Dim strFolder As String = IO.Path.Combine(strRoot, "app" & m_lstKeys.Count)
        IO.Directory.CreateDirectory(strFolder)
        For i As Integer = 0 To strFiles.Length - 1 Step 2
            Dim strPath As String = IO.Path.Combine(strFolder, strFiles(i))
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strPath))
            IO.File.WriteAllText(strPath, strFiles(i + 1))
        Next
        AddKey(strKey, "DisplayName", strDisplayName, "InstallLocation", strFolder)
        Return strFolder
    End Function

    ''' <summary>Makes a key of a new name under strKey with the values (name, value); returns its name.</summary>
    Public Function AddKey(strKey As String, ParamArray strValues() As String) As String
        Dim strName As String = "SBOFWTest" & Guid.NewGuid().ToString("N")
        m_lstKeys.Add(strKey & strName)
        Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(strKey & strName)
            For i As Integer = 0 To strValues.Length - 1 Step 2
                regKey.SetValue(strValues(i), strValues(i + 1))
            Next
        End Using
        Return strName
    End Function

    ''' <summary>The names of the rules in the netsh stand-in's file.</summary>
    Public Function RuleNames() As List(Of String)
        Return IO.File.ReadAllLines(strRules).Select(Function(strLine) strLine.Split(CChar(vbTab))(0)).ToList()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each strKey As String In m_lstKeys
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(strKey, False)
        Next
        IO.Directory.Delete(strRoot, True)
    End Sub

    ' Mono's WindowsFormsSynchronizationContext posts to the thread that first used it, so every
    ' test's windows live on one UI thread for the whole run.
    Private Shared s_queUi As New Concurrent.BlockingCollection(Of Action)
    Private Shared s_lstTimers As New List(Of Windows.Forms.Timer)

    Shared Sub New()
        Dim thr As New Thread(
            Sub()
                SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                For Each act As Action In s_queUi.GetConsumingEnumerable()
                    act()
                Next
            End Sub)
        thr.IsBackground = True
        thr.Start()
    End Sub

    ''' <summary>
    ''' Runs act on the UI thread, closes the windows and timers it left, so that each test starts with
    ''' new default forms, and rethrows what it threw.
    ''' </summary>
    Public Shared Sub RunOnUi(act As Action)
        Dim excUi As Exception = Nothing
        Using evtDone As New ManualResetEvent(False)
            s_queUi.Add(
                Sub()
                    Try
                        act()
                    Catch ex As Exception
                        excUi = ex
                    End Try
                    For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                        frm.Close()
                    Next
                    s_lstTimers.ForEach(Sub(tmr) tmr.Dispose())
                    s_lstTimers.Clear()
                    evtDone.Set()
                End Sub)
            evtDone.WaitOne()
        End Using
        If excUi IsNot Nothing Then Throw New Exception("On the UI thread: " & excUi.Message, excUi)
    End Sub

    ''' <summary>Whenever a form captioned strText is shown, even modally, act is called with it.</summary>
    Public Shared Sub WhenShown(strText As String, act As Action(Of Form))
        Dim tmr As New Windows.Forms.Timer With {.Interval = 50}
        s_lstTimers.Add(tmr)
        AddHandler tmr.Tick,
            Sub()
                For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                    If frm.Visible And frm.Text = strText Then act(frm)
                Next
            End Sub
        tmr.Start()
    End Sub

    ''' <summary>Raises a key event on ctl as a key press does; returns the event's Handled.</summary>
    Public Shared Function Press(ctl As Control, strMethod As String, evt As Object) As Boolean
        GetType(Control).GetMethod(strMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {evt})
        Return evt.Handled
    End Function

    ''' <summary>
    ''' On the UI thread: a new main window with every option unticked, whatever its load found here,
    ''' is set up by setup; then "Configure Firewall Exceptions" is clicked and the end of its work awaited intRuns
    ''' times, and the window handed to after.
    ''' </summary>
    Public Shared Sub Configure(setup As Action(Of frmBase), Optional intRuns As Integer = 1, Optional after As Action(Of frmBase) = Nothing)
        RunOnUi(
            Sub()
                Using frm As New frmBase
                    frm.Show()
                    For Each chk As CheckBox In frm.GroupBox1.Controls.OfType(Of CheckBox)()
                        chk.Checked = False
                    Next
                    setup(frm)
                    For i As Integer = 1 To intRuns
                        frm.btnApply.PerformClick()
                        Dim swWait As Stopwatch = Stopwatch.StartNew()
                        While frm.lblStatus.Text = "Working"
                            If swWait.Elapsed.TotalSeconds > 60 Then Throw New TimeoutException()
                            Application.DoEvents()
                            Thread.Sleep(10)
                        End While
                    Next
                    Assert.True(frm.btnApply.Enabled)
                    If after IsNot Nothing Then after(frm)
                End Using
            End Sub)
    End Sub

End Class
