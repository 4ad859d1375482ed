<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RaiseSupportTicketToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBox2 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CollectInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DordanoWebsiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DordanoHelpdeskToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewHelpdeskToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ServiceStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoteInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.VersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripHostname = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.sc = New System.ServiceProcess.ServiceController()
        Me.LiveServiceTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripGetRemoteAssistance = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon1.BalloonTipText = "If you need support Please Click here"
        Me.NotifyIcon1.BalloonTipTitle = "Dordano Support"
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Dordano Support"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RaiseSupportTicketToolStripMenuItem, Me.ToolStripGetRemoteAssistance, Me.GetHelpToolStripMenuItem, Me.ToolStripSeparator1, Me.CollectInformationToolStripMenuItem, Me.DordanoWebsiteToolStripMenuItem, Me.DordanoHelpdeskToolStripMenuItem, Me.ServiceStatusToolStripMenuItem, Me.RemoteInformationToolStripMenuItem, Me.ToolStripSeparator2, Me.VersionToolStripMenuItem, Me.ToolStripHostname})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(186, 236)
        '
        'RaiseSupportTicketToolStripMenuItem
        '
        Me.RaiseSupportTicketToolStripMenuItem.Image = Global.Agent.My.Resources.Resources.email
        Me.RaiseSupportTicketToolStripMenuItem.Name = "RaiseSupportTicketToolStripMenuItem"
        Me.RaiseSupportTicketToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.RaiseSupportTicketToolStripMenuItem.Text = "Raise Support Ticket"
        '
        'GetHelpToolStripMenuItem
        '
        Me.GetHelpToolStripMenuItem.BackColor = System.Drawing.SystemColors.Control
        Me.GetHelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox2})
        Me.GetHelpToolStripMenuItem.Image = Global.Agent.My.Resources.Resources.remotesupport2
        Me.GetHelpToolStripMenuItem.Name = "GetHelpToolStripMenuItem"
        Me.GetHelpToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.GetHelpToolStripMenuItem.Text = "Enter Support ID:"
        Me.GetHelpToolStripMenuItem.Visible = False
        '
        'ToolStripTextBox2
        '
        Me.ToolStripTextBox2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ToolStripTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolStripTextBox2.MaxLength = 9
        Me.ToolStripTextBox2.Name = "ToolStripTextBox2"
        Me.ToolStripTextBox2.Size = New System.Drawing.Size(100, 21)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(182, 6)
        '
        'CollectInformationToolStripMenuItem
        '
        Me.CollectInformationToolStripMenuItem.Image = Global.Agent.My.Resources.Resources.connect
        Me.CollectInformationToolStripMenuItem.Name = "CollectInformationToolStripMenuItem"
        Me.CollectInformationToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.CollectInformationToolStripMenuItem.Text = "Collect Information"
        '
        'DordanoWebsiteToolStripMenuItem
        '
        Me.DordanoWebsiteToolStripMenuItem.Image = Global.Agent.My.Resources.Resources.information1
        Me.DordanoWebsiteToolStripMenuItem.Name = "DordanoWebsiteToolStripMenuItem"
        Me.DordanoWebsiteToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.DordanoWebsiteToolStripMenuItem.Text = "Dordano Website"
        '
        'DordanoHelpdeskToolStripMenuItem
        '
        Me.DordanoHelpdeskToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewHelpdeskToolStripMenuItem, Me.RegisterToolStripMenuItem})
        Me.DordanoHelpdeskToolStripMenuItem.Name = "DordanoHelpdeskToolStripMenuItem"
        Me.DordanoHelpdeskToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.DordanoHelpdeskToolStripMenuItem.Text = "Dordano Helpdesk"
        '
        'ViewHelpdeskToolStripMenuItem
        '
        Me.ViewHelpdeskToolStripMenuItem.Name = "ViewHelpdeskToolStripMenuItem"
        Me.ViewHelpdeskToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ViewHelpdeskToolStripMenuItem.Text = "View Helpdesk"
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.RegisterToolStripMenuItem.Text = "Register on Helpdesk"
        '
        'ServiceStatusToolStripMenuItem
        '
        Me.ServiceStatusToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ServiceStatusToolStripMenuItem.Name = "ServiceStatusToolStripMenuItem"
        Me.ServiceStatusToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.ServiceStatusToolStripMenuItem.Text = "Service Status"
        '
        'RemoteInformationToolStripMenuItem
        '
        Me.RemoteInformationToolStripMenuItem.Image = Global.Agent.My.Resources.Resources.information1
        Me.RemoteInformationToolStripMenuItem.Name = "RemoteInformationToolStripMenuItem"
        Me.RemoteInformationToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.RemoteInformationToolStripMenuItem.Text = "Your Information"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(182, 6)
        '
        'VersionToolStripMenuItem
        '
        Me.VersionToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.VersionToolStripMenuItem.ForeColor = System.Drawing.Color.Gray
        Me.VersionToolStripMenuItem.Name = "VersionToolStripMenuItem"
        Me.VersionToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.VersionToolStripMenuItem.Text = "v.1.4.0"
        '
        'ToolStripHostname
        '
        Me.ToolStripHostname.Name = "ToolStripHostname"
        Me.ToolStripHostname.Size = New System.Drawing.Size(185, 22)
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(216, 12)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(96, 76)
        Me.WebBrowser1.TabIndex = 1
        '
        'LiveServiceTimer
        '
        Me.LiveServiceTimer.Enabled = True
        Me.LiveServiceTimer.Interval = 900000
        '
        'ToolStripGetRemoteAssistance
        '
        Me.ToolStripGetRemoteAssistance.Name = "ToolStripGetRemoteAssistance"
        Me.ToolStripGetRemoteAssistance.Size = New System.Drawing.Size(185, 22)
        Me.ToolStripGetRemoteAssistance.Text = "Get Remote Assistance"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(15, 0)
        Me.Controls.Add(Me.WebBrowser1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form1"
        Me.Opacity = 0R
        Me.ShowInTaskbar = False
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GetHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DordanoWebsiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RaiseSupportTicketToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoteInformationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CollectInformationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents DordanoHelpdeskToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents sc As System.ServiceProcess.ServiceController
    Friend WithEvents ServiceStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LiveServiceTimer As System.Windows.Forms.Timer
    Friend WithEvents VersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewHelpdeskToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripHostname As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripGetRemoteAssistance As System.Windows.Forms.ToolStripMenuItem

End Class
