''' <summary>
''' Main window for choosing which components get firewall exceptions, and for running that work in
''' two background stages. On load it pre-ticks boxes from listening ports and install checks. Apply
''' resets shared state, copies the ticks into module-level flags and starts a prep worker that
''' gathers registry paths, file paths, ports and existing rules. Its completion handler may show a
''' license port dialog and then start a second worker that replaces the rules and restarts
''' services. Controls stay disabled from Apply until a completion handler or the no-components
''' branch turns them back on.
''' </summary>
Public Class frmBase

    ''' <summary>
    ''' One ClassFunc instance is shared by every handler and both workers, so whatever it holds
    ''' carries over from one Apply click to the next.
    ''' </summary>
    Dim clsFunc As New ClassFunc

    Private Sub AboutToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        boxAbout.ShowDialog()
    End Sub

    ''' <summary>
    ''' Redraws the gradient background only when the client size has changed; a matching image
    ''' returns early. The old bitmap is disposed before it is replaced so its GDI resources are
    ''' freed.
    ''' </summary>
    Protected Overrides Sub OnLayout(e As LayoutEventArgs)
        MyBase.OnLayout(e)

        If Me.BackgroundImage IsNot Nothing Then

            If Me.BackgroundImage.Size <> ClientSize Then

                Me.BackgroundImage.Dispose()
                Me.BackgroundImage = Nothing

            Else

                Return

            End If

        End If

        Dim rc As New Rectangle(New Point(0, 0), ClientSize)
        Dim bm As New Bitmap(ClientSize.Width, ClientSize.Height)

        Dim g = Graphics.FromImage(bm)
        Dim lgr As New Drawing2D.LinearGradientBrush(rc, ControlPaint.LightLight(Me.BackColor), Me.BackColor, Drawing2D.LinearGradientMode.Horizontal)

        ' With focus 0 the blend peaks at the left edge, so the left starts at BackColor and fades
        ' to the lighter tint on the right.
        lgr.SetBlendTriangularShape(0.0F)
        g.FillRectangle(lgr, rc)

        g.Dispose()
        lgr.Dispose()

        Me.BackgroundImage = bm

    End Sub

    Private Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click

        lblStatus.Text = "Working"
        EnblDsablGUI(False)
        ' Forces a repaint so "Working" and the disabled controls show before the worker starts.
        Me.Refresh()

        ' The lines below only ever set flags to True, so this reset keeps ticks from an earlier
        ' run from leaking into this one.
        clsFunc.ClearVars()

        If chkSsh.Checked = True Then m_bolSsh = True
        If chkBacNet.Checked = True Then m_bolBacNet = True
        If chkModbus.Checked = True Then m_bolModbus = True
        If chkInet.Checked = True Then m_bolInet = True
        If chkSigma.Checked = True Then m_bolSigma = True
        If chkContinuum.Checked = True Then m_bolContinuum = True
        If chkNtp.Checked = True Then m_bolNtp = True
        If chkMqtt.Checked = True Then m_bolMqtt = True
        If chkPostgreSql.Checked = True Then m_bolPostgreSql = True
        If chkPct.Checked = True Then m_bolPct = True
        If chkGraphDb.Checked = True Then m_bolGraphDb = True
        If chkSnmp.Checked = True Then m_bolSnmp = True
        If chkSysManX.Checked = True Then m_bolSysManX = True

        If frmDebug.Visible = True Then frmDebug.txtResult.Text = ""

        bgWorkPrep.RunWorkerAsync()

    End Sub

    Private Sub bgWorkPrep_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkPrep.DoWork

        ' Runs off the UI thread and fills ClassFunc state for the completion handler and the
        ' second worker; any exception here arrives as e.Error.
        clsFunc.getRegPaths()
        clsFunc.getFilePaths()
        clsFunc.getPorts()
        clsFunc.getOldRules()

    End Sub

    Private Sub bgWorkPrep_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkPrep.ProgressChanged
    End Sub

    Private Sub bgWorkPrep_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkPrep.RunWorkerCompleted

        If e.Error IsNot Nothing Then

            ' What was found is incomplete, so no rule is deleted or created.
            MessageBox.Show(e.Error.Message & m_nl & m_nl & "No exceptions added to the firewall", "SBO Firewall Config - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            EnblDsablGUI(True)
            lblStatus.Text = "Failed"

        ElseIf m_bolAnyPrgInstalled = True Then

            ' ShowDialog blocks until the dialog closes, so bgWork starts only after the user has
            ' dealt with the license ports.
            If m_bolLicServInstalled = True Then
                frmLicServPrt.ShowDialog()
            ElseIf m_bolAnyLicPrgInstalled = True Then
                frmLicCliPrt.ShowDialog()
            End If

            bgWork.RunWorkerAsync()

        ElseIf m_bolPostgreSql = True Then

            ' PostgreSQL alone still goes ahead with rule changes when no other program was
            ' detected.
            bgWork.RunWorkerAsync()

        Else

            MessageBox.Show("No SmartStruxure software components detected" & m_nl & m_nl & "No exceptions added to the firewall", "SBO Firewall Config - No rules added", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' No worker follows this branch, so the controls must be re-enabled here.
            EnblDsablGUI(True)
            lblStatus.Text = "Done"

        End If

        ' Runs on every outcome, failure included, so the debug view always shows what prep
        ' gathered.
        If frmDebug.Visible = True Then clsFunc.printArrays(frmDebug.txtResult)

    End Sub

    Private Sub bgWork_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWork.DoWork

        ' Old rules are removed before new ones are created, and services restart only after both
        ' steps succeed.
        clsFunc.deleteOldRules()
        clsFunc.createNewRules()
        clsFunc.RestartServices()

    End Sub

    Private Sub bgWork_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWork.ProgressChanged
    End Sub

    Private Sub bgWork_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWork.RunWorkerCompleted

        ' An error takes precedence, so the daemon restart notice is shown only after a clean run.
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message & m_nl & m_nl & "The firewall may be only partly configured", "SBO Firewall Config - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf m_bolDaemonNotStatic = True Then
            MessageBox.Show("taclic daemon port has been configured" & m_nl & m_nl & "Please restart the license server", "Restart the license server", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        EnblDsablGUI(True)
        lblStatus.Text = If(e.Error Is Nothing, "Done", "Failed")

    End Sub

    Private Sub frmBase_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' These checks only tick boxes and never untick them; either of the two ports on the
        ' SysManX line is enough to tick it.
        If clsFunc.PortInUse(47808) Then chkBacNet.Checked = True
        If clsFunc.PortInUse(502) Then chkModbus.Checked = True

        If clsFunc.getInetInstalled() Then chkInet.Checked = True

        If clsFunc.getContinuumInstalled() Then chkContinuum.Checked = True

        If clsFunc.PortInUse(5432) Then chkPostgreSql.Checked = True

        If clsFunc.PortInUse(5000) Or clsFunc.PortInUse(10001) Then chkSysManX.Checked = True

    End Sub

    ''' <summary>
    ''' Toggles Apply and every component checkbox together; the menus stay usable throughout.
    ''' </summary>
    Private Sub EnblDsablGUI(state As Boolean)

        btnApply.Enabled = state
        chkSsh.Enabled = state
        chkBacNet.Enabled = state
        chkModbus.Enabled = state
        chkInet.Enabled = state
        chkSigma.Enabled = state
        chkContinuum.Enabled = state
        chkNtp.Enabled = state
        chkMqtt.Enabled = state
        chkPostgreSql.Enabled = state
        chkPct.Enabled = state
        chkGraphDb.Enabled = state
        chkSnmp.Enabled = state
        chkSysManX.Enabled = state

    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HelpToolStripMenuItem.Click

        frmHelp.Show()

    End Sub

    Private Sub frmBase_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' F7 toggles the debug window, and F1 opens help just as the Help menu does.
        If e.KeyCode = Keys.F7 Then
            If frmDebug.Visible = True Then
                frmDebug.Hide()
            Else
                frmDebug.Show()
            End If
        End If

        If e.KeyCode = Keys.F1 Then
            frmHelp.Visible = True
        End If
    End Sub

End Class
