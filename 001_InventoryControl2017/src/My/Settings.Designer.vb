Option Strict On
Option Explicit On

Namespace My

    'User settings of the item search, the window size and the document folders.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property AutoSearch() As Boolean
            Get
                Return CType(Me("AutoSearch"), Boolean)
            End Get
            Set(value As Boolean)
                Me("AutoSearch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property frmWidth() As Integer
            Get
                Return CType(Me("frmWidth"), Integer)
            End Get
            Set(value As Integer)
                Me("frmWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property frmHeight() As Integer
            Get
                Return CType(Me("frmHeight"), Integer)
            End Get
            Set(value As Integer)
                Me("frmHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property PicturesFolder() As String
            Get
                Return CType(Me("PicturesFolder"), String)
            End Get
            Set(value As String)
                Me("PicturesFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DatasheetsFolder() As String
            Get
                Return CType(Me("DatasheetsFolder"), String)
            End Get
            Set(value As String)
                Me("DatasheetsFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property GCCFolder() As String
            Get
                Return CType(Me("GCCFolder"), String)
            End Get
            Set(value As String)
                Me("GCCFolder") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Inventory_Control_2017.My.MySettings
            Get
                Return Global.Inventory_Control_2017.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
