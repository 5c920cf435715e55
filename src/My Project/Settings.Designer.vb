Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Private Shared addedHandler As Boolean

        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    addedHandler = True
                    AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property destination() As String
            Get
                Return CType(Me("destination"), String)
            End Get
            Set(ByVal value As String)
                Me("destination") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property thumbprogram() As String
            Get
                Return CType(Me("thumbprogram"), String)
            End Get
            Set(ByVal value As String)
                Me("thumbprogram") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property thumbprogramArgs() As String
            Get
                Return CType(Me("thumbprogramArgs"), String)
            End Get
            Set(ByVal value As String)
                Me("thumbprogramArgs") = value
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

        ' Each entry is "EXT^Label^Enabled"; the extension is kept in upper case so that docopy
        ' finds its label.
        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("<ArrayOfString><string>JPG^JPEG Image^True</string><string>CR2^Canon Raw Image^True</string><string>NEF^Nikon Raw Image^True</string><string>MOV^QuickTime Video^True</string><string>MP4^MPEG-4 Video^True</string><string>AVI^AVI Video^True</string></ArrayOfString>")> _
        Public Property filetypes() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("filetypes"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As Global.System.Collections.Specialized.StringCollection)
                Me("filetypes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        Public Property excludeddrives() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("excludeddrives"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As Global.System.Collections.Specialized.StringCollection)
                Me("excludeddrives") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.PhotoWizz.My.MySettings
            Get
                Return Global.PhotoWizz.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
