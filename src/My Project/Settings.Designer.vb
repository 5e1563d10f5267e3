Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property SelectedApplication() As Integer
            Get
                Return CType(Me("SelectedApplication"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("SelectedApplication") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property SelectedRegion() As Integer
            Get
                Return CType(Me("SelectedRegion"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("SelectedRegion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property ApplicationOffset() As Integer
            Get
                Return CType(Me("ApplicationOffset"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ApplicationOffset") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SelectedApplicationLanguage() As String
            Get
                Return CType(Me("SelectedApplicationLanguage"), String)
            End Get
            Set(ByVal value As String)
                Me("SelectedApplicationLanguage") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SelectedApplicationOffset() As String
            Get
                Return CType(Me("SelectedApplicationOffset"), String)
            End Get
            Set(ByVal value As String)
                Me("SelectedApplicationOffset") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SelectedProgrammerLanguage() As String
            Get
                Return CType(Me("SelectedProgrammerLanguage"), String)
            End Get
            Set(ByVal value As String)
                Me("SelectedProgrammerLanguage") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SelectedApplicationComport() As String
            Get
                Return CType(Me("SelectedApplicationComport"), String)
            End Get
            Set(ByVal value As String)
                Me("SelectedApplicationComport") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public ReadOnly Property FactoryPassword() As String
            Get
                Return CType(Me("FactoryPassword"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.GarmeTro.My.MySettings
            Get
                Return Global.GarmeTro.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
