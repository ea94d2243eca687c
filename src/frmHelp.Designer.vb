<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHelp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblHelp
        '
        Me.lblHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHelp.Location = New System.Drawing.Point(0, 0)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Padding = New System.Windows.Forms.Padding(6)
        Me.lblHelp.Size = New System.Drawing.Size(424, 301)
        Me.lblHelp.TabIndex = 0
        Me.lblHelp.Text = "SBO Firewall Config adds the Windows Firewall exceptions that the installed building-automation components need." & vbCrLf & vbCrLf & _
            "Configure Firewall Exceptions finds the installed WorkStation, Enterprise Central, Enterprise Server, Project Configuration Server and License Server, " & _
            "removes the rules this program made before (their names start with ###SBO_AutoConfig###) and adds an inbound rule for each of their programs " & _
            "and for each port of the ticked options." & vbCrLf & vbCrLf & _
            "Add extra ports: the options ticked at start are those whose ports are in use or whose software is installed here. " & _
            "PostgreSQL also adds the programs of an installed PostgreSQL." & vbCrLf & vbCrLf & _
            "License port: on a license server the taclic daemon port of its license file is shown to confirm or change; " & _
            "elsewhere the port of the remote license server is asked for. Ports 27000-27009 are opened as well." & vbCrLf & vbCrLf & _
            "F7 shows or hides the debug window with what was found. F1 opens this help."
        '
        'frmHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 301)
        Me.Controls.Add(Me.lblHelp)
        Me.Name = "frmHelp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SBO Firewall Config - Help"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHelp As System.Windows.Forms.Label
End Class
