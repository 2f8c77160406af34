'每个测试驱动真实的 Form1: 绑定的文本框、按钮、菜单项、定时器与 Up_DDNS
Public Class Form1Tests
  Implements IClassFixture(Of DdnsServiceFixture), IDisposable

  Private ReadOnly service As DdnsServiceFixture
  ''' <summary>
  ''' The shared default settings object; the constructor resets it because xUnit builds a new
  ''' instance of this class for every test.
  ''' </summary>
  Private ReadOnly Settings As Global.ralvoFen.My.MySettings = Global.ralvoFen.My.MySettings.Default
  Private form As Global.ralvoFen.Form1

  ''' <summary>
  ''' IClassFixture gives every test in this class the same service and record file, so each test
  ''' uses its own user name (alice, bob, carol, dave) to keep the records apart.
  ''' </summary>
  Public Sub New(ByVal service As DdnsServiceFixture)
    Me.service = service
    Settings.Reset()
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    ' Each test here calls ShowForm, so form is set by the time this runs.
    form.Dispose()
  End Sub

  Private Function ShowForm() As Global.ralvoFen.Form1
    form = New Global.ralvoFen.Form1
    form.Show()
    Return form
  End Function

  Private Function FirstLogLine() As String
    ' The asserts expect the newest log entry on the first line.
    Return form.RichTextBoxLog.Lines(0).TrimEnd()
  End Function

  <Fact>
  Public Sub StartShowsTheAddressThatTheServiceAnswered()
    ' The stub's /ip/ page returns the request's source address, which is loopback because the
    ' proxy is on 127.0.0.1.
    Assert.Equal("127.0.0.1", ShowForm().LabelIP.Text)
  End Sub

  <Fact>
  Public Sub StartWithTheServiceUnreachableSaysSo()
    Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
    ' Nothing listens on a port that FreePort just released, so the lookup cannot connect.
    WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", DdnsServiceFixture.FreePort())
    Try
      Assert.Equal("无法连接DDNS服务器", ShowForm().LabelIP.Text)
    Finally
      WebRequest.DefaultWebProxy = proxy
    End Try
  End Sub

  <Fact>
  Public Sub StartButtonUpdatesTheTypedAccount()
    ShowForm()
    form.TextBoxDDNS_HostName.Text = "alice"
    ' The "&" checks that the password reaches the record file whole rather than being split as a
    ' query separator.
    form.TextBoxDDNS_Password.Text = "se&cret"
    form.ButtonTest.PerformClick()
    Assert.EndsWith("DDNS OK", FirstLogLine())
    Assert.Contains("alice" & vbTab & "127.0.0.1" & vbTab & "se&cret", File.ReadAllLines(service.RecordFile))
    ' Reload rereads the saved values, so this checks that myip was saved and not only changed in
    ' memory.
    Settings.Reload()
    Assert.Equal("127.0.0.1", Settings.myip)
  End Sub

  <Fact>
  Public Sub StartButtonReportsWhyAnUpdateFailed()
    ShowForm().ButtonTest.PerformClick()
    Assert.EndsWith("DDNS Username is empty", FirstLogLine())
    form.TextBoxDDNS_HostName.Text = "bob"
    form.TextBoxDDNS_Password.Text = "first"
    form.ButtonTest.PerformClick()
    ' The stub keeps the password from bob's first update, so "second" is refused.
    form.TextBoxDDNS_Password.Text = "second"
    form.ButtonTest.PerformClick()
    Assert.EndsWith("Bad password", FirstLogLine())
  End Sub

  <Fact>
  Public Sub AutomaticUpdateRunsWhileActiveAndOnlyForANewAddress()
    ShowForm()
    Settings.DDNS_Username = "carol"
    Assert.Equal("DDNS OK", form.Up_DDNS())
    ' The second call finds the same address and sends nothing; clearing myip and turning
    ' DDNS_Active off then shows that the flag alone stops an update.
    Assert.Equal("DDNS KEEP", form.Up_DDNS())
    Settings.myip = ""
    Settings.DDNS_Active = False
    Assert.Equal("DDNS NO ACTIVE", form.Up_DDNS())
  End Sub

  '处理窗口消息, 直到条件不再成立或过了 10 秒
  Private Sub WaitWhile(ByVal condition As Func(Of Boolean))
    ' WaitWhile does not report a timeout, so callers assert the condition themselves afterwards.
    Dim deadline As Date = Now.AddSeconds(10)
    Do While condition() AndAlso Now < deadline
      Application.DoEvents()
    Loop
  End Sub

  <Fact>
  Public Sub TimerLogsAnUpdateAndClearsALongLog()
    ShowForm()
    Settings.DDNS_Username = "dave"
    ' 201 x's make the log long; the assert at the end checks that none of them remain.
    form.RichTextBoxLog.Text = New String("x"c, 201)
    form.WindowState = FormWindowState.Minimized
    WaitWhile(Function() form.WindowState <> FormWindowState.Minimized)
    Assert.Equal(FormWindowState.Minimized, form.WindowState) '最小化要有窗口管理器
    ' Stops the timer on its first tick, so WaitWhile returns after exactly one timer update.
    AddHandler form.TimerRefresh.Tick, Sub() form.TimerRefresh.Enabled = False
    form.TimerRefresh.Interval = 1
    WaitWhile(Function() form.TimerRefresh.Enabled)
    Assert.EndsWith("DDNS OK  (Timer)", FirstLogLine())
    Assert.DoesNotContain("xxx", form.RichTextBoxLog.Text)
    Assert.False(form.IsDisposed)
  End Sub

  <Fact>
  Public Sub ClosingHidesToTheTrayAndShowRestores()
    ' Close leaves the form alive and hidden in the tray instead of disposing it.
    ShowForm().Close()
    Assert.False(form.IsDisposed)
    Assert.False(form.ShowInTaskbar)
    Assert.True(form.NotifyIcon1.Visible)
    form.显示ToolStripMenuItem.PerformClick()
    Assert.True(form.ShowInTaskbar)
    Assert.False(form.NotifyIcon1.Visible)
  End Sub

  <Fact>
  Public Sub ExitNeedsTheExitCode()
    ShowForm()
    ' The answer is scheduled before the click because InputBox blocks until it closes; the timer
    ' fires inside the dialog's message loop.
    AnswerInputBox("1")
    form.ButtonClose.PerformClick()
    Assert.False(form.IsDisposed)
    ' "1" was refused and the form stayed open; this code closes it.
    AnswerInputBox("123456789")
    form.退出ToolStripMenuItem.PerformClick()
    Assert.True(form.IsDisposed)
  End Sub

  '像用户一样在 InputBox 中输入并确定
  Private Sub AnswerInputBox(ByVal answer As String)
    ' A Forms timer ticks on the UI thread, which keeps pumping messages while the modal InputBox
    ' is open.
    Dim typist As New Timer With {.Interval = 200}
    AddHandler typist.Tick,
      Sub()
        For Each box As Form In Application.OpenForms
          If box.AcceptButton IsNot Nothing Then
            ' The timer is disposed first, so it types and confirms only once.
            typist.Dispose()
            box.Controls.OfType(Of TextBox)().First().Text = answer
            box.AcceptButton.PerformClick()
            Exit For
          End If
        Next
      End Sub
    typist.Start()
  End Sub

  <Fact>
  Public Sub AutoStartWritesAndDeletesTheRunValue()
    ' Writing under HKEY_LOCAL_MACHINE needs administrator rights.
    Const RunKey As String = "HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Run"
    ShowForm().CheckBoxAutoStart.Checked = True
    Dim name As String = "DDNS" & form.AppName
    Assert.Equal(form.AppPath & "\" & form.AppName, Registry.GetValue(RunKey, name, Nothing))
    ' A fresh form shows the box checked, so the state is read back from the registry at startup.
    Using again As New Global.ralvoFen.Form1
      again.Show()
      Assert.True(again.CheckBoxAutoStart.Checked)
    End Using
    form.CheckBoxAutoStart.Checked = False
    ' GetValue returns the given default, Nothing, once the value has been deleted.
    Assert.Null(Registry.GetValue(RunKey, name, Nothing))
  End Sub
End Class
