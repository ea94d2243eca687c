''' <summary>
''' The preparation's rules: which uninstall entries count, which files and ports it takes, and how
''' it reads the taclic daemon port.
''' </summary>
Public Class ClassFuncTests
    Implements IDisposable

    Private m As New TestMachine

    Public Sub Dispose() Implements IDisposable.Dispose
        m.Dispose()
    End Sub

    <Fact>
    Public Sub Preparation_FindsFoldersProgramsPortsAndTheDaemonPort()
        Dim strLS As String = m.Install(TestMachine.UNINSTALL, "building operation LICENSE SERVER", "sub/lmgrd.exe", "", "readme.txt", "", "a.lic", "VENDOR other PORT=1" & vbLf & "Vendor TACLIC /opt/taclic Port=27010", "sub/b.lic", "DAEMON taclic")
        m.Install(TestMachine.UNINSTALL, "PostgreSQL 15", "postgres.exe", "")
        Dim clsFunc As New ClassFunc
        clsFunc.ClearVars()
        m_bolBacNet = True
        m_bolContinuum = True
        m_bolMqtt = True
        m_bolSnmp = True

        clsFunc.getRegPaths()
        clsFunc.getFilePaths()
        clsFunc.getPorts()

        Assert.Equal({strLS}, m_arrLS.ToArray())
        Assert.Empty(m_arrWS)
        ' PostgreSQL's folder counts only while its option is ticked.
        Assert.Empty(m_arrPG)
        Assert.True(m_bolAnyPrgInstalled And m_bolLicServInstalled)
        Assert.False(m_bolAnyLicPrgInstalled)
        Assert.Equal({"License Server lmgrd.exe " & IO.Path.Combine(strLS, "sub/lmgrd.exe")}, m_lstPrograms.Select(Function(clsFile) clsFile.strName & " " & clsFile.strPath))
        Assert.Equal({IO.Path.Combine(strLS, "a.lic"), IO.Path.Combine(strLS, "sub/b.lic")}, m_arrFiles.Cast(Of String)().OrderBy(Function(strFile) strFile))
        ' Ports are kept as text, each once: BACnet and Continuum share UDP 47808.
        Assert.Equal({"1801", "1883", "8883", "161", "162"}, m_arrPortsTCP.ToArray())
        Assert.Equal({"47808", "1801", "3527", "33487", "161", "162"}, m_arrPortsUDP.ToArray())
        Assert.Equal("27010", m_strDaemonPort)
        Assert.True(m_bolDaemonNotStatic)
    End Sub

End Class
