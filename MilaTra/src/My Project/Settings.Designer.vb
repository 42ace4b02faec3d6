Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
#If _MyType = "WindowsForms" Then
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Nickname() As String
            Get
                Return CType(Me("Nickname"), String)
            End Get
            Set(ByVal value As String)
                Me("Nickname") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property ChannelName() As String
            Get
                Return CType(Me("ChannelName"), String)
            End Get
            Set(ByVal value As String)
                Me("ChannelName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property ServerName() As String
            Get
                Return CType(Me("ServerName"), String)
            End Get
            Set(ByVal value As String)
                Me("ServerName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("6667")> _
        Public Property Port() As Integer
            Get
                Return CType(Me("Port"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Port") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Iso885915")> _
        Public Property ChatEncoding() As Global.DranoFen.MilaTra.Client.ChatEncoding
            Get
                Return CType(Me("ChatEncoding"), Global.DranoFen.MilaTra.Client.ChatEncoding)
            End Get
            Set(ByVal value As Global.DranoFen.MilaTra.Client.ChatEncoding)
                Me("ChatEncoding") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property AutoConnect() As Boolean
            Get
                Return CType(Me("AutoConnect"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AutoConnect") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property SoundOnOwnNickname() As Boolean
            Get
                Return CType(Me("SoundOnOwnNickname"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SoundOnOwnNickname") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property UpgradeSettings() As Boolean
            Get
                Return CType(Me("UpgradeSettings"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UpgradeSettings") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        Public Property LogFont() As Global.System.Drawing.Font
            Get
                Return CType(Me("LogFont"), Global.System.Drawing.Font)
            End Get
            Set(ByVal value As Global.System.Drawing.Font)
                Me("LogFont") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Black")> _
        Public Property LogFontColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("LogFontColor"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("LogFontColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" />")> _
        Public Property AutoText() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("AutoText"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As Global.System.Collections.Specialized.StringCollection)
                Me("AutoText") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property MainWindowRestoreAppearance() As Boolean
            Get
                Return CType(Me("MainWindowRestoreAppearance"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("MainWindowRestoreAppearance") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property MainWindowMaximized() As Boolean
            Get
                Return CType(Me("MainWindowMaximized"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("MainWindowMaximized") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property MainWindowLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("MainWindowLocation"), Global.System.Drawing.Point)
            End Get
            Set(ByVal value As Global.System.Drawing.Point)
                Me("MainWindowLocation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property MainWindowClientSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("MainWindowClientSize"), Global.System.Drawing.Size)
            End Get
            Set(ByVal value As Global.System.Drawing.Size)
                Me("MainWindowClientSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property MainWindowTopSplitterPosition() As Integer
            Get
                Return CType(Me("MainWindowTopSplitterPosition"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MainWindowTopSplitterPosition") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property MainWindowRightSplitterLocation() As Integer
            Get
                Return CType(Me("MainWindowRightSplitterLocation"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MainWindowRightSplitterLocation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property MainWindowNicknamesSplitterLocation() As Integer
            Get
                Return CType(Me("MainWindowNicknamesSplitterLocation"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MainWindowNicknamesSplitterLocation") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.MilaTra.My.MySettings
            Get
                Return Global.MilaTra.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
