Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The plug-in's user settings. UpgradeSettings stays True until General.UpgradeSettings has
    ''' copied the settings of a prior version once.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property UpgradeSettings() As Boolean
            Get
                Return CType(Me("UpgradeSettings"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UpgradeSettings") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property Key() As String
            Get
                Return CType(Me("Key"), String)
            End Get
            Set(ByVal value As String)
                Me("Key") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property RegisteredEmail() As String
            Get
                Return CType(Me("RegisteredEmail"), String)
            End Get
            Set(ByVal value As String)
                Me("RegisteredEmail") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property RegisteredCompany() As String
            Get
                Return CType(Me("RegisteredCompany"), String)
            End Get
            Set(ByVal value As String)
                Me("RegisteredCompany") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property LogFileFolderV2() As String
            Get
                Return CType(Me("LogFileFolderV2"), String)
            End Get
            Set(ByVal value As String)
                Me("LogFileFolderV2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")>
        Public Property DebugLevel() As String
            Get
                Return CType(Me("DebugLevel"), String)
            End Get
            Set(ByVal value As String)
                Me("DebugLevel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property ClearLogFile() As Boolean
            Get
                Return CType(Me("ClearLogFile"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ClearLogFile") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DefAdjustTableWidth() As Boolean
            Get
                Return CType(Me("DefAdjustTableWidth"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DefAdjustTableWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DefAdjustRowHeight() As Boolean
            Get
                Return CType(Me("DefAdjustRowHeight"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DefAdjustRowHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("17")>
        Public Property DefTableWidth() As String
            Get
                Return CType(Me("DefTableWidth"), String)
            End Get
            Set(ByVal value As String)
                Me("DefTableWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property DefRowHeight() As String
            Get
                Return CType(Me("DefRowHeight"), String)
            End Get
            Set(ByVal value As String)
                Me("DefRowHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("cm")>
        Public Property DefUnits() As String
            Get
                Return CType(Me("DefUnits"), String)
            End Get
            Set(ByVal value As String)
                Me("DefUnits") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.aitextraspi_table_tools.My.MySettings
            Get
                Return Global.aitextraspi_table_tools.My.MySettings.Default
            End Get
        End Property
    End Module

End Namespace
