Imports System.IO

Public Class Form1
  ''' <summary>
  ''' Holds the public address from the last fetch, or "F" if that fetch failed; Up_DDNS compares it
  ''' with the saved My.Settings.myip.
  ''' </summary>
  Dim myip As String = ""
  ''' <summary>
  ''' Decides whether FormClosing really lets the form close; only ButtonClose_Click sets it, after
  ''' the exit code matches.
  ''' </summary>
  Private Flagexit As Boolean = False
  Public AppPath As String '应用程序的启动路径
  Public AppName As String
  Public Sub New()
    AppPath = System.Windows.Forms.Application.StartupPath
    ' AppName is the executable's file name with the startup folder prefix removed, so "DDNS" &
    ' AppName names the Run registry value both here and in CheckBoxAutoStart_CheckedChanged.
    AppName = Process.GetCurrentProcess.MainModule.FileName.Replace(AppPath & "\", "")

    ' 此调用是设计器所必需的。
    InitializeComponent()

  End Sub
  '
  Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    ' Unless an exit was confirmed, closing a normal window is cancelled and turned into hiding in
    ' the tray. A close while already minimized goes through, after restoring the window and
    ' disposing the tray icon.
    If Flagexit = False Then
      If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then

        Me.WindowState = FormWindowState.Normal '最小化时，无法实现，还原正常状态
        Me.NotifyIcon1.Visible = False
        NotifyIcon1.Dispose()
      Else '未最小化,拦截窗体关闭事件，执行最小化时处理代码           
        e.Cancel = True '取消窗体关闭事件
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ShowInTaskbar = False
        Me.NotifyIcon1.Visible = True
      End If
    Else
      Me.NotifyIcon1.Visible = False
      NotifyIcon1.Dispose()
    End If

  End Sub


  Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' The checkbox mirrors whether the Run value exists; setting Checked here raises
    ' CheckedChanged, which writes the same value again.
    If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Run", "DDNS" & AppName, Nothing) IsNot Nothing Then '某个注册表键名称
      CheckBoxAutoStart.Checked = True
    End If
    ' getPage returns "F" on any failure, so the label shows an error text instead of an address.
    myip = getPage("http://ip.ddns-service.example/ip/")
    LabelIP.Text = IIf(myip = "F", "无法连接DDNS服务器", myip)
    ' 300000 ms gives one check every five minutes.
    TimerRefresh.Interval = 300000 '检查间隔
    TimerRefresh.Enabled = True

    NotifyIcon1.Visible = True
    NotifyIcon1.BalloonTipText = Up_DDNS()
    NotifyIcon1.ShowBalloonTip(1000)
    If NotifyIcon1.BalloonTipText = "DDNS SAVE" Then
      Me.Close()
    End If
  End Sub
  ''' <summary>
  ''' test = True forces an update even when DDNS is inactive or the address is unchanged. The
  ''' returned status string becomes balloon text and log lines in the callers.
  ''' </summary>
  Public Function Up_DDNS(Optional test As Boolean = False) As String
    Dim answer As String
    If test = True Or My.Settings.DDNS_Active = True Then
      Try
        myip = getPage("http://ip.ddns-service.example/ip/")
        LabelIP.Text = IIf(myip = "F", "无法连接DDNS服务器", myip)
        If (test = True Or My.Settings.myip <> myip) And myip <> "F" Then
          If My.Settings.DDNS_Username = "" Then
            Return "DDNS Username is empty"
          End If
          Dim updateUrl As String = "http://dvr.ddns-service.example/ddns/?u=" & Uri.EscapeDataString(My.Settings.DDNS_Username) & "&ip=" & myip
          ' The pw parameter is added only for a non-empty password; the username and password are
          ' URL-escaped, the address is not.
          If My.Settings.DDNS_Password.Length > 0 Then
            updateUrl = "http://dvr.ddns-service.example/ddns/?u=" & Uri.EscapeDataString(My.Settings.DDNS_Username) & "&ip=" & myip & "&pw=" & Uri.EscapeDataString(My.Settings.DDNS_Password)
          End If
          answer = getPage(updateUrl)
          If answer = "Update ok!!" Then
            ' The new address is stored only after the exact success reply. After any other reply
            ' the saved and current addresses still differ, so the next timer tick tries again.
            My.Settings.myip = myip
            My.Settings.Save()
            Return "DDNS OK"
          Else
            NotifyIcon1.Visible = True
            NotifyIcon1.BalloonTipText = "DDNS FALSE"
            NotifyIcon1.ShowBalloonTip(1000)
            Return answer
          End If
        Else
          Return "DDNS KEEP"
        End If

      Catch ex As Exception
        NotifyIcon1.Visible = True
        NotifyIcon1.BalloonTipText = "DDNS FALSE"
        NotifyIcon1.ShowBalloonTip(1000)
        Return "DDNS FALSE" & vbCrLf & ex.Message
      End Try
    Else
      Return "DDNS NO ACTIVE"
    End If
  End Function
  ''' <summary>
  ''' Returns the response body, or "F" when the network is unavailable, the body is empty, or
  ''' anything throws. Every failure except no network also shows a balloon.
  ''' </summary>
  Function getPage(ByVal url As String) As String

    Try
      If My.Computer.Network.IsAvailable = False Then Return "F"

      Dim Request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(url)
      Using Response As System.Net.HttpWebResponse = Request.GetResponse()
        Dim ResponseStream As IO.Stream = Response.GetResponseStream()
        Dim Sr As New IO.StreamReader(ResponseStream, System.Text.Encoding.Default)
        Dim Content As String = Sr.ReadToEnd() '字符串中的内容   
        ResponseStream.Close()
        If Content.Length = 0 Then
          NotifyIcon1.Visible = True
          NotifyIcon1.BalloonTipText = "DDNS SERVER DOWN"
          NotifyIcon1.ShowBalloonTip(1000)
          Return "F"
        Else
          Return Content
        End If
      End Using
    Catch ex As Exception
      NotifyIcon1.Visible = True
      NotifyIcon1.BalloonTipText = "DDNS SERVER DOWN"
      NotifyIcon1.ShowBalloonTip(1000)
      Return "F"
    End Try
  End Function

  Private Sub ButtonTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTest.Click
    ' Log entries are prepended, newest first, and the whole log is cleared once it passes 200
    ' characters.
    If RichTextBoxLog.TextLength > 200 Then RichTextBoxLog.Text = ""
    NotifyIcon1.Visible = True
    NotifyIcon1.BalloonTipText = Up_DDNS(True)
    NotifyIcon1.ShowBalloonTip(1000)
    RichTextBoxLog.Text = Now & "    " & NotifyIcon1.BalloonTipText & vbCrLf & RichTextBoxLog.Text

  End Sub

  Private Sub TimerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
    myip = getPage("http://ip.ddns-service.example/ip/")
    LabelIP.Text = IIf(myip = "F", "无法连接DDNS服务器", myip)
    If RichTextBoxLog.TextLength > 200 Then RichTextBoxLog.Text = ""
    RichTextBoxLog.Text = Now & "    " & Up_DDNS() & "  (Timer)" & vbCrLf & RichTextBoxLog.Text
    ' Because Flagexit is normally False, this Close goes through FormClosing, which cancels it
    ' and hides the window back to the tray.
    If Me.WindowState <> FormWindowState.Minimized Then Me.Close()
  End Sub

  Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
    Me.WindowState = System.Windows.Forms.FormWindowState.Normal
    ' Only an entry equal to the fixed code sets Flagexit, letting FormClosing complete the close;
    ' any other input leaves the window open and restored.
    Dim Answer As String = InputBox("退出代码", "")
    If Answer = "123456789" Then
      Flagexit = True
      Me.Close()
    End If
  End Sub

  ''' <summary>
  ''' Double-clicking the tray icon undoes the tray hiding done in FormClosing.
  ''' </summary>
  Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
    Me.WindowState = System.Windows.Forms.FormWindowState.Normal
    Me.ShowInTaskbar = True '重新在任务栏显示图标
    Me.NotifyIcon1.Visible = False '隐藏通知图标
  End Sub

  Private Sub 显示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 显示ToolStripMenuItem.Click
    Me.WindowState = System.Windows.Forms.FormWindowState.Normal
    Me.ShowInTaskbar = True '重新在任务栏显示图标
    Me.NotifyIcon1.Visible = False '隐藏通知图标
  End Sub

  Private Sub 退出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出ToolStripMenuItem.Click
    ' Exiting from the tray menu goes through the same exit-code prompt as the button.
    ButtonClose.PerformClick()
  End Sub

  Private Sub CheckBoxAutoStart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAutoStart.CheckedChanged
    Try
      If CheckBoxAutoStart.Checked Then
        ' Writing under HKEY_LOCAL_MACHINE needs administrator rights; a failure is only reported
        ' through MsgBox, and the checkbox stays changed.
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Run", "DDNS" & AppName, AppPath & "\" & AppName)
      Else
        Using runKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
          ' Passing False makes DeleteValue do nothing, instead of throwing, when the value is
          ' already missing.
          If runKey IsNot Nothing Then runKey.DeleteValue("DDNS" & AppName, False)
        End Using
      End If
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub
End Class
