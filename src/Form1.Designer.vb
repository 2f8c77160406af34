<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
  Inherits System.Windows.Forms.Form

  'Form 重写 Dispose，以清理组件列表。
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

  'Windows 窗体设计器所必需的
  Private components As System.ComponentModel.IContainer

  '注意: 以下过程是 Windows 窗体设计器所必需的
  '可以使用 Windows 窗体设计器修改它。  
  '不要使用代码编辑器修改它。
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
    Me.GroupBox2 = New System.Windows.Forms.GroupBox
    Me.ButtonClose = New System.Windows.Forms.Button
    Me.ButtonTest = New System.Windows.Forms.Button
    Me.LabelDDNS_Password = New System.Windows.Forms.Label
    Me.LabelDDNS_HostName = New System.Windows.Forms.Label
    Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
    Me.RichTextBoxLog = New System.Windows.Forms.RichTextBox
    Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
    Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.显示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.退出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.LabelIP = New System.Windows.Forms.Label
    Me.TextBoxDDNS_Password = New System.Windows.Forms.TextBox
    Me.TextBoxDDNS_HostName = New System.Windows.Forms.TextBox
    Me.CheckBoxAutoStart = New System.Windows.Forms.CheckBox
    Me.GroupBox2.SuspendLayout()
    Me.ContextMenuStrip1.SuspendLayout()
    Me.SuspendLayout()
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.ButtonClose)
    Me.GroupBox2.Controls.Add(Me.ButtonTest)
    Me.GroupBox2.Controls.Add(Me.TextBoxDDNS_Password)
    Me.GroupBox2.Controls.Add(Me.TextBoxDDNS_HostName)
    Me.GroupBox2.Controls.Add(Me.LabelDDNS_Password)
    Me.GroupBox2.Controls.Add(Me.LabelDDNS_HostName)
    Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(522, 71)
    Me.GroupBox2.TabIndex = 1057
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "DDNS账户"
    '
    'ButtonClose
    '
    Me.ButtonClose.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.ButtonClose.Location = New System.Drawing.Point(437, 26)
    Me.ButtonClose.Name = "ButtonClose"
    Me.ButtonClose.Size = New System.Drawing.Size(79, 23)
    Me.ButtonClose.TabIndex = 9
    Me.ButtonClose.Text = "退出"
    Me.ButtonClose.UseVisualStyleBackColor = True
    '
    'ButtonTest
    '
    Me.ButtonTest.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.ButtonTest.Location = New System.Drawing.Point(339, 26)
    Me.ButtonTest.Name = "ButtonTest"
    Me.ButtonTest.Size = New System.Drawing.Size(79, 23)
    Me.ButtonTest.TabIndex = 8
    Me.ButtonTest.Text = "启动"
    Me.ButtonTest.UseVisualStyleBackColor = True
    '
    'LabelDDNS_Password
    '
    Me.LabelDDNS_Password.AutoSize = True
    Me.LabelDDNS_Password.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.LabelDDNS_Password.Location = New System.Drawing.Point(187, 31)
    Me.LabelDDNS_Password.Name = "LabelDDNS_Password"
    Me.LabelDDNS_Password.Size = New System.Drawing.Size(29, 12)
    Me.LabelDDNS_Password.TabIndex = 2
    Me.LabelDDNS_Password.Text = "密码"
    '
    'LabelDDNS_HostName
    '
    Me.LabelDDNS_HostName.AutoSize = True
    Me.LabelDDNS_HostName.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.LabelDDNS_HostName.Location = New System.Drawing.Point(20, 31)
    Me.LabelDDNS_HostName.Name = "LabelDDNS_HostName"
    Me.LabelDDNS_HostName.Size = New System.Drawing.Size(29, 12)
    Me.LabelDDNS_HostName.TabIndex = 0
    Me.LabelDDNS_HostName.Text = "域名"
    '
    'TimerRefresh
    '
    Me.TimerRefresh.Interval = 60000
    '
    'RichTextBoxLog
    '
    Me.RichTextBoxLog.Location = New System.Drawing.Point(12, 98)
    Me.RichTextBoxLog.Name = "RichTextBoxLog"
    Me.RichTextBoxLog.Size = New System.Drawing.Size(522, 91)
    Me.RichTextBoxLog.TabIndex = 1058
    Me.RichTextBoxLog.Text = ""
    '
    'NotifyIcon1
    '
    Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
    Me.NotifyIcon1.BalloonTipText = "ralvoFen"
    Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
    Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
    Me.NotifyIcon1.Text = "DDNS"
    '
    'ContextMenuStrip1
    '
    Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.显示ToolStripMenuItem, Me.退出ToolStripMenuItem})
    Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
    Me.ContextMenuStrip1.Size = New System.Drawing.Size(101, 48)
    '
    '显示ToolStripMenuItem
    '
    Me.显示ToolStripMenuItem.Name = "显示ToolStripMenuItem"
    Me.显示ToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
    Me.显示ToolStripMenuItem.Text = "显示"
    '
    '退出ToolStripMenuItem
    '
    Me.退出ToolStripMenuItem.Name = "退出ToolStripMenuItem"
    Me.退出ToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
    Me.退出ToolStripMenuItem.Text = "退出"
    '
    'LabelIP
    '
    Me.LabelIP.AutoSize = True
    Me.LabelIP.Location = New System.Drawing.Point(104, 195)
    Me.LabelIP.Name = "LabelIP"
    Me.LabelIP.Size = New System.Drawing.Size(17, 12)
    Me.LabelIP.TabIndex = 1059
    Me.LabelIP.Text = "IP"
    '
    'TextBoxDDNS_Password
    '
    Me.TextBoxDDNS_Password.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "DDNS_Password", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
    Me.TextBoxDDNS_Password.Location = New System.Drawing.Point(235, 27)
    Me.TextBoxDDNS_Password.Name = "TextBoxDDNS_Password"
    Me.TextBoxDDNS_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.TextBoxDDNS_Password.Size = New System.Drawing.Size(85, 21)
    Me.TextBoxDDNS_Password.TabIndex = 7
    Me.TextBoxDDNS_Password.Text = My.MySettings.Default.DDNS_Password
    '
    'TextBoxDDNS_HostName
    '
    Me.TextBoxDDNS_HostName.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "DDNS_Username", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
    Me.TextBoxDDNS_HostName.Location = New System.Drawing.Point(68, 27)
    Me.TextBoxDDNS_HostName.Name = "TextBoxDDNS_HostName"
    Me.TextBoxDDNS_HostName.Size = New System.Drawing.Size(100, 21)
    Me.TextBoxDDNS_HostName.TabIndex = 5
    Me.TextBoxDDNS_HostName.Text = My.MySettings.Default.DDNS_Username
    '
    'CheckBoxAutoStart
    '
    Me.CheckBoxAutoStart.AutoSize = True
    Me.CheckBoxAutoStart.Location = New System.Drawing.Point(12, 194)
    Me.CheckBoxAutoStart.Name = "CheckBoxAutoStart"
    Me.CheckBoxAutoStart.Size = New System.Drawing.Size(72, 16)
    Me.CheckBoxAutoStart.TabIndex = 10
    Me.CheckBoxAutoStart.Text = "开机启动"
    Me.CheckBoxAutoStart.UseVisualStyleBackColor = True
    '
    'Form1
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(547, 216)
    Me.Controls.Add(Me.CheckBoxAutoStart)
    Me.Controls.Add(Me.LabelIP)
    Me.Controls.Add(Me.RichTextBoxLog)
    Me.Controls.Add(Me.GroupBox2)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.Name = "Form1"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "RENNONO DDNS v2018"
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.ContextMenuStrip1.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents ButtonTest As System.Windows.Forms.Button
  Friend WithEvents TextBoxDDNS_Password As System.Windows.Forms.TextBox
  Friend WithEvents TextBoxDDNS_HostName As System.Windows.Forms.TextBox
  Friend WithEvents LabelDDNS_Password As System.Windows.Forms.Label
  Friend WithEvents LabelDDNS_HostName As System.Windows.Forms.Label
  Friend WithEvents TimerRefresh As System.Windows.Forms.Timer
  Friend WithEvents RichTextBoxLog As System.Windows.Forms.RichTextBox
  Friend WithEvents ButtonClose As System.Windows.Forms.Button
  Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
  Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
  Friend WithEvents 显示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents 退出ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents LabelIP As System.Windows.Forms.Label
  Friend WithEvents CheckBoxAutoStart As System.Windows.Forms.CheckBox

End Class
