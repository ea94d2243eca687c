<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBase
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBase))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bgWork = New System.ComponentModel.BackgroundWorker()
        Me.bgWorkPrep = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkSnmp = New System.Windows.Forms.CheckBox()
        Me.chkGraphDb = New System.Windows.Forms.CheckBox()
        Me.chkPct = New System.Windows.Forms.CheckBox()
        Me.chkPostgreSql = New System.Windows.Forms.CheckBox()
        Me.chkMqtt = New System.Windows.Forms.CheckBox()
        Me.chkSsh = New System.Windows.Forms.CheckBox()
        Me.chkNtp = New System.Windows.Forms.CheckBox()
        Me.chkContinuum = New System.Windows.Forms.CheckBox()
        Me.chkSigma = New System.Windows.Forms.CheckBox()
        Me.chkInet = New System.Windows.Forms.CheckBox()
        Me.chkModbus = New System.Windows.Forms.CheckBox()
        Me.chkBacNet = New System.Windows.Forms.CheckBox()
        Me.chkSysManX = New System.Windows.Forms.CheckBox()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip1.Size = New System.Drawing.Size(210, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApply.Location = New System.Drawing.Point(12, 27)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(186, 36)
        Me.btnApply.TabIndex = 2
        Me.btnApply.Text = "Configure Firewall Exceptions"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 393)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(210, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 17)
        '
        'bgWork
        '
        Me.bgWork.WorkerReportsProgress = True
        '
        'bgWorkPrep
        '
        Me.bgWorkPrep.WorkerReportsProgress = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkSysManX)
        Me.GroupBox1.Controls.Add(Me.chkSnmp)
        Me.GroupBox1.Controls.Add(Me.chkGraphDb)
        Me.GroupBox1.Controls.Add(Me.chkPct)
        Me.GroupBox1.Controls.Add(Me.chkPostgreSql)
        Me.GroupBox1.Controls.Add(Me.chkMqtt)
        Me.GroupBox1.Controls.Add(Me.chkSsh)
        Me.GroupBox1.Controls.Add(Me.chkNtp)
        Me.GroupBox1.Controls.Add(Me.chkContinuum)
        Me.GroupBox1.Controls.Add(Me.chkSigma)
        Me.GroupBox1.Controls.Add(Me.chkInet)
        Me.GroupBox1.Controls.Add(Me.chkModbus)
        Me.GroupBox1.Controls.Add(Me.chkBacNet)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 69)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(186, 321)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Add extra ports"
        '
        'chkSnmp
        '
        Me.chkSnmp.AutoSize = True
        Me.chkSnmp.Location = New System.Drawing.Point(6, 272)
        Me.chkSnmp.Name = "chkSnmp"
        Me.chkSnmp.Size = New System.Drawing.Size(153, 17)
        Me.chkSnmp.TabIndex = 11
        Me.chkSnmp.Text = "SNMP (Various TCP/UDP)"
        Me.chkSnmp.UseVisualStyleBackColor = True
        '
        'chkGraphDb
        '
        Me.chkGraphDb.AutoSize = True
        Me.chkGraphDb.Location = New System.Drawing.Point(6, 249)
        Me.chkGraphDb.Name = "chkGraphDb"
        Me.chkGraphDb.Size = New System.Drawing.Size(127, 17)
        Me.chkGraphDb.TabIndex = 10
        Me.chkGraphDb.Text = "GraphDB (7200 TCP)"
        Me.chkGraphDb.UseVisualStyleBackColor = True
        '
        'chkPct
        '
        Me.chkPct.AutoSize = True
        Me.chkPct.Location = New System.Drawing.Point(6, 226)
        Me.chkPct.Name = "chkPct"
        Me.chkPct.Size = New System.Drawing.Size(104, 17)
        Me.chkPct.TabIndex = 9
        Me.chkPct.Text = "PCT (9091 TCP)"
        Me.chkPct.UseVisualStyleBackColor = True
        '
        'chkPostgreSql
        '
        Me.chkPostgreSql.AutoSize = True
        Me.chkPostgreSql.Location = New System.Drawing.Point(6, 203)
        Me.chkPostgreSql.Name = "chkPostgreSql"
        Me.chkPostgreSql.Size = New System.Drawing.Size(140, 17)
        Me.chkPostgreSql.TabIndex = 8
        Me.chkPostgreSql.Text = "PostgreSQL (5432 TCP)"
        Me.chkPostgreSql.UseVisualStyleBackColor = True
        '
        'chkMqtt
        '
        Me.chkMqtt.AutoSize = True
        Me.chkMqtt.Location = New System.Drawing.Point(6, 180)
        Me.chkMqtt.Name = "chkMqtt"
        Me.chkMqtt.Size = New System.Drawing.Size(141, 17)
        Me.chkMqtt.TabIndex = 7
        Me.chkMqtt.Text = "MQTT (1883,8883 TCP)"
        Me.chkMqtt.UseVisualStyleBackColor = True
        '
        'chkSsh
        '
        Me.chkSsh.AutoSize = True
        Me.chkSsh.Location = New System.Drawing.Point(6, 19)
        Me.chkSsh.Name = "chkSsh"
        Me.chkSsh.Size = New System.Drawing.Size(93, 17)
        Me.chkSsh.TabIndex = 0
        Me.chkSsh.Text = "SSH (22 TCP)"
        Me.chkSsh.UseVisualStyleBackColor = True
        '
        'chkNtp
        '
        Me.chkNtp.AutoSize = True
        Me.chkNtp.Location = New System.Drawing.Point(6, 157)
        Me.chkNtp.Name = "chkNtp"
        Me.chkNtp.Size = New System.Drawing.Size(101, 17)
        Me.chkNtp.TabIndex = 6
        Me.chkNtp.Text = "NTP (123 UDP)"
        Me.chkNtp.UseVisualStyleBackColor = True
        '
        'chkContinuum
        '
        Me.chkContinuum.AutoSize = True
        Me.chkContinuum.Location = New System.Drawing.Point(6, 134)
        Me.chkContinuum.Name = "chkContinuum"
        Me.chkContinuum.Size = New System.Drawing.Size(172, 17)
        Me.chkContinuum.TabIndex = 5
        Me.chkContinuum.Text = "Continuum (Various TCP/UDP)"
        Me.chkContinuum.UseVisualStyleBackColor = True
        '
        'chkSigma
        '
        Me.chkSigma.AutoSize = True
        Me.chkSigma.Location = New System.Drawing.Point(6, 111)
        Me.chkSigma.Name = "chkSigma"
        Me.chkSigma.Size = New System.Drawing.Size(120, 17)
        Me.chkSigma.TabIndex = 4
        Me.chkSigma.Text = "Sigma (49152 UDP)"
        Me.chkSigma.UseVisualStyleBackColor = True
        '
        'chkInet
        '
        Me.chkInet.AutoSize = True
        Me.chkInet.Location = New System.Drawing.Point(6, 88)
        Me.chkInet.Name = "chkInet"
        Me.chkInet.Size = New System.Drawing.Size(140, 17)
        Me.chkInet.TabIndex = 3
        Me.chkInet.Text = "TAC INET (50069 UDP)"
        Me.chkInet.UseVisualStyleBackColor = True
        '
        'chkModbus
        '
        Me.chkModbus.AutoSize = True
        Me.chkModbus.Location = New System.Drawing.Point(6, 65)
        Me.chkModbus.Name = "chkModbus"
        Me.chkModbus.Size = New System.Drawing.Size(141, 17)
        Me.chkModbus.TabIndex = 2
        Me.chkModbus.Text = "Modbus/TCP (502 TCP)"
        Me.chkModbus.UseVisualStyleBackColor = True
        '
        'chkBacNet
        '
        Me.chkBacNet.AutoSize = True
        Me.chkBacNet.Location = New System.Drawing.Point(6, 42)
        Me.chkBacNet.Name = "chkBacNet"
        Me.chkBacNet.Size = New System.Drawing.Size(142, 17)
        Me.chkBacNet.TabIndex = 1
        Me.chkBacNet.Text = "BACnet/IP (47808 UDP)"
        Me.chkBacNet.UseVisualStyleBackColor = True
        '
        'chkSysManX
        '
        Me.chkSysManX.AutoSize = True
        Me.chkSysManX.Location = New System.Drawing.Point(6, 295)
        Me.chkSysManX.Name = "chkSysManX"
        Me.chkSysManX.Size = New System.Drawing.Size(161, 17)
        Me.chkSysManX.TabIndex = 12
        Me.chkSysManX.Text = "SysManX (5000,10001 TCP)"
        Me.chkSysManX.UseVisualStyleBackColor = True
        '
        'frmBase
        '
        Me.AcceptButton = Me.btnApply
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(210, 415)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SBO Firewall Config"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents bgWork As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgWorkPrep As System.ComponentModel.BackgroundWorker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkModbus As System.Windows.Forms.CheckBox
    Friend WithEvents chkBacNet As System.Windows.Forms.CheckBox
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkInet As System.Windows.Forms.CheckBox
    Friend WithEvents chkSigma As System.Windows.Forms.CheckBox
    Friend WithEvents chkContinuum As System.Windows.Forms.CheckBox
    Friend WithEvents chkNtp As System.Windows.Forms.CheckBox
    Friend WithEvents chkSsh As System.Windows.Forms.CheckBox
    Friend WithEvents chkMqtt As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostgreSql As System.Windows.Forms.CheckBox
    Friend WithEvents chkPct As System.Windows.Forms.CheckBox
    Friend WithEvents chkGraphDb As System.Windows.Forms.CheckBox
    Friend WithEvents chkSnmp As System.Windows.Forms.CheckBox
    Friend WithEvents chkSysManX As System.Windows.Forms.CheckBox

End Class
