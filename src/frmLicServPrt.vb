''' <summary>
''' The counterpart of frmLicCliPrt on the machine that hosts the license server: confirms the
''' taclic daemon port read from its license file, or takes a new one.
''' </summary>
Public Class frmLicServPrt

    Private Sub frmLicServPrt_VisibleChanged(sender As Object, e As System.EventArgs) Handles MyBase.VisibleChanged
        ' The default instance is shown again on every run, so the port is read each time it shows.
        If Me.Visible = True Then txtPort.Text = m_strDaemonPort
    End Sub

    Private Sub txtPort_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPort.KeyPress
        ' Backspace is let through so the user can still delete.
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or e.KeyChar = ControlChars.Back)
    End Sub

    Private Sub txtPort_TextChanged(sender As Object, e As System.EventArgs) Handles txtPort.TextChanged
        btnOK.Enabled = txtPort.Text.Length > 0
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        ' Only a port that was static in the license file can change; one that was not is written
        ' into the file and the user restarts the license server.
        If m_strDaemonPort <> "" And txtPort.Text <> m_strDaemonPort Then m_bolDaemonPortChanged = True
        m_strDaemonPort = txtPort.Text
        If Not m_arrPortsTCP.Contains(txtPort.Text) Then m_arrPortsTCP.Add(txtPort.Text)
        m_arrPortsTCP.Add("27000-27009")
        Me.Close()
    End Sub
End Class
