Namespace My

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
        Public Property MruListSource() As String
            Get
                Return CType(Me("MruListSource"), String)
            End Get
            Set(ByVal value As String)
                Me("MruListSource") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property MruListDestination() As String
            Get
                Return CType(Me("MruListDestination"), String)
            End Get
            Set(ByVal value As String)
                Me("MruListDestination") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property txtZipPassword() As String
            Get
                Return CType(Me("txtZipPassword"), String)
            End Get
            Set(ByVal value As String)
                Me("txtZipPassword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property txtLiveID() As String
            Get
                Return CType(Me("txtLiveID"), String)
            End Get
            Set(ByVal value As String)
                Me("txtLiveID") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property txtLivePassword() As String
            Get
                Return CType(Me("txtLivePassword"), String)
            End Get
            Set(ByVal value As String)
                Me("txtLivePassword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property chkZipFileOrFolder() As Boolean
            Get
                Return CType(Me("chkZipFileOrFolder"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("chkZipFileOrFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property chkReplace() As Boolean
            Get
                Return CType(Me("chkReplace"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("chkReplace") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property chkDeleteSourceFile() As Boolean
            Get
                Return CType(Me("chkDeleteSourceFile"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("chkDeleteSourceFile") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.valsaLin.My.MySettings
            Get
                Return Global.valsaLin.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
