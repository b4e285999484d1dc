<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MenuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSystem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSerialPort = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuBluetooth = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuWifi = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuConnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuDisconnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUpdateFirmware = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCopyFirmware = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabConfiguration = New System.Windows.Forms.TabPage()
        Me.TabCharts = New System.Windows.Forms.TabPage()
        Me.TabTerminal = New System.Windows.Forms.TabPage()
        Me.Configuration1 = New Priletor.Configuration()
        Me.Charting1 = New Priletor.Charting()
        Me.Terminal1 = New Priletor.Terminal()
        Me.StatusRow = New System.Windows.Forms.FlowLayoutPanel()
        Me.LinkIndicator = New Priletor.TextIndicator()
        Me.ProgressFlash = New System.Windows.Forms.ProgressBar()
        Me.MenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.StatusRow.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFile, Me.MenuSystem})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'MenuFile
        '
        Me.MenuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuAbout, Me.MenuExit})
        Me.MenuFile.Name = "MenuFile"
        Me.MenuFile.Text = "&File"
        Me.MenuAbout.Name = "MenuAbout"
        Me.MenuAbout.Text = "&About..."
        Me.MenuExit.Name = "MenuExit"
        Me.MenuExit.Text = "E&xit"
        '
        'MenuSystem
        '
        Me.MenuSystem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSerialPort, Me.MenuBluetooth, Me.MenuWifi, Me.MenuConnect, Me.MenuDisconnect, Me.MenuUpdateFirmware, Me.MenuCopyFirmware})
        Me.MenuSystem.Name = "MenuSystem"
        Me.MenuSystem.Text = "&System"
        Me.MenuSerialPort.Name = "MenuSerialPort"
        Me.MenuSerialPort.Text = "&Serial port..."
        Me.MenuBluetooth.Name = "MenuBluetooth"
        Me.MenuBluetooth.Text = "&Bluetooth device..."
        Me.MenuWifi.Name = "MenuWifi"
        Me.MenuWifi.Text = "&Wi-Fi"
        Me.MenuConnect.Name = "MenuConnect"
        Me.MenuConnect.Text = "&Connect"
        Me.MenuDisconnect.Name = "MenuDisconnect"
        Me.MenuDisconnect.Text = "&Disconnect"
        Me.MenuUpdateFirmware.Name = "MenuUpdateFirmware"
        Me.MenuUpdateFirmware.Text = "&Update firmware..."
        Me.MenuCopyFirmware.Name = "MenuCopyFirmware"
        Me.MenuCopyFirmware.Text = "Copy firmware to SD &card..."
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabConfiguration)
        Me.TabControl1.Controls.Add(Me.TabCharts)
        Me.TabControl1.Controls.Add(Me.TabTerminal)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabConfiguration.Controls.Add(Me.Configuration1)
        Me.TabConfiguration.Name = "TabConfiguration"
        Me.TabConfiguration.Text = "Configuration"
        Me.TabCharts.Controls.Add(Me.Charting1)
        Me.TabCharts.Name = "TabCharts"
        Me.TabCharts.Text = "Charts"
        Me.TabTerminal.Controls.Add(Me.Terminal1)
        Me.TabTerminal.Name = "TabTerminal"
        Me.TabTerminal.Text = "Terminal"
        Me.Configuration1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Configuration1.Name = "Configuration1"
        Me.Charting1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Charting1.Name = "Charting1"
        Me.Terminal1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Terminal1.Name = "Terminal1"
        '
        'StatusRow
        '
        Me.StatusRow.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.StatusRow.Controls.Add(Me.LinkIndicator)
        Me.StatusRow.Controls.Add(Me.ProgressFlash)
        Me.StatusRow.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusRow.Name = "StatusRow"
        Me.StatusRow.Size = New System.Drawing.Size(840, 38)
        Me.LinkIndicator.LeftMargin = 40
        Me.LinkIndicator.Name = "LinkIndicator"
        Me.LinkIndicator.Parameter = "Link"
        Me.LinkIndicator.Size = New System.Drawing.Size(200, 32)
        Me.ProgressFlash.Name = "ProgressFlash"
        Me.ProgressFlash.Size = New System.Drawing.Size(200, 24)
        Me.ProgressFlash.Margin = New System.Windows.Forms.Padding(3, 7, 3, 3)
        Me.ProgressFlash.Visible = False
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(840, 600)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusRow)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FormMain"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.StatusRow.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSystem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSerialPort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuBluetooth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuWifi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuConnect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuDisconnect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuUpdateFirmware As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuCopyFirmware As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabConfiguration As System.Windows.Forms.TabPage
    Friend WithEvents TabCharts As System.Windows.Forms.TabPage
    Friend WithEvents TabTerminal As System.Windows.Forms.TabPage
    Friend WithEvents Configuration1 As Priletor.Configuration
    Friend WithEvents Charting1 As Priletor.Charting
    Friend WithEvents Terminal1 As Priletor.Terminal
    Friend WithEvents StatusRow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LinkIndicator As Priletor.TextIndicator
    Friend WithEvents ProgressFlash As System.Windows.Forms.ProgressBar
End Class
