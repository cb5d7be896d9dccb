Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DALLAZO")>
        Public ReadOnly Property sAppName() As String
            Get
                Return CType(Me("sAppName"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("2017")>
        Public ReadOnly Property lCopyRight() As Integer
            Get
                Return CType(Me("lCopyRight"), Integer)
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property lScreenNr() As Integer
            Get
                Return CType(Me("lScreenNr"), Integer)
            End Get
            Set(value As Integer)
                Me("lScreenNr") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property lScreenLeft() As Integer
            Get
                Return CType(Me("lScreenLeft"), Integer)
            End Get
            Set(value As Integer)
                Me("lScreenLeft") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property lScreenTop() As Integer
            Get
                Return CType(Me("lScreenTop"), Integer)
            End Get
            Set(value As Integer)
                Me("lScreenTop") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("768")>
        Public Property lScreenHeight() As Integer
            Get
                Return CType(Me("lScreenHeight"), Integer)
            End Get
            Set(value As Integer)
                Me("lScreenHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("1024")>
        Public Property lScreenWidth() As Integer
            Get
                Return CType(Me("lScreenWidth"), Integer)
            End Get
            Set(value As Integer)
                Me("lScreenWidth") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.DALLAZO.My.MySettings
            Get
                Return Global.DALLAZO.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
