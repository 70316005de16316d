' The user-scoped settings of Settings.settings, read at start and saved when Form1 closes.
Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WhllapiDll() As String
            Get
                Return CType(Me("WhllapiDll"), String)
            End Get
            Set(ByVal value As String)
                Me("WhllapiDll") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WhllapiDll64() As String
            Get
                Return CType(Me("WhllapiDll64"), String)
            End Get
            Set(ByVal value As String)
                Me("WhllapiDll64") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SendCommand() As String
            Get
                Return CType(Me("SendCommand"), String)
            End Get
            Set(ByVal value As String)
                Me("SendCommand") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property ReceiveCommand() As String
            Get
                Return CType(Me("ReceiveCommand"), String)
            End Get
            Set(ByVal value As String)
                Me("ReceiveCommand") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property TerminalEmulatorFilename() As String
            Get
                Return CType(Me("TerminalEmulatorFilename"), String)
            End Get
            Set(ByVal value As String)
                Me("TerminalEmulatorFilename") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property CommandLine() As String
            Get
                Return CType(Me("CommandLine"), String)
            End Get
            Set(ByVal value As String)
                Me("CommandLine") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.WHLLAPI3270VB.My.MySettings
            Get
                Return Global.WHLLAPI3270VB.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
