Namespace My

  '用户设置: DDNS 账户与上次更新成功的 IP
  Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

    Public Shared ReadOnly Property [Default]() As MySettings
      Get
        Return defaultInstance
      End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property DDNS_Username() As String
      Get
        Return CType(Me("DDNS_Username"), String)
      End Get
      Set(ByVal value As String)
        Me("DDNS_Username") = value
      End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property DDNS_Password() As String
      Get
        Return CType(Me("DDNS_Password"), String)
      End Get
      Set(ByVal value As String)
        Me("DDNS_Password") = value
      End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property DDNS_Active() As Boolean
      Get
        Return CType(Me("DDNS_Active"), Boolean)
      End Get
      Set(ByVal value As Boolean)
        Me("DDNS_Active") = value
      End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property myip() As String
      Get
        Return CType(Me("myip"), String)
      End Get
      Set(ByVal value As String)
        Me("myip") = value
      End Set
    End Property
  End Class

  <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
  Friend Module MySettingsProperty

    Friend ReadOnly Property Settings() As Global.ralvoFen.My.MySettings
      Get
        Return Global.ralvoFen.My.MySettings.Default
      End Get
    End Property
  End Module
End Namespace
