Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://sync-server.example/wsClientes.asmx")>  _
        Public ReadOnly Property clsSyncRenreRo_wsClientes_wsClientes() As String
            Get
                Return CType(Me("clsSyncRenreRo_wsClientes_wsClientes"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://sync-server.example/wsCxC.asmx")>  _
        Public ReadOnly Property clsSyncRenreRo_wsCxC_wsCxC() As String
            Get
                Return CType(Me("clsSyncRenreRo_wsCxC_wsCxC"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://sync-server.example/wsCxP.asmx")>  _
        Public ReadOnly Property clsSyncRenreRo_wsCxP_wsCxP() As String
            Get
                Return CType(Me("clsSyncRenreRo_wsCxP_wsCxP"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://sync-server2.example/wsInventario.asmx")>  _
        Public ReadOnly Property clsSyncRenreRo_wsInventario_wsInventario() As String
            Get
                Return CType(Me("clsSyncRenreRo_wsInventario_wsInventario"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://sync-server.example/wsProveedores.asmx")>  _
        Public ReadOnly Property clsSyncRenreRo_wsProveedores_wsProveedores() As String
            Get
                Return CType(Me("clsSyncRenreRo_wsProveedores_wsProveedores"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://sync-server.example/wsAutenticar.asmx")>  _
        Public ReadOnly Property clsSyncRenreRo_wsAutenticar_wsAutenticar() As String
            Get
                Return CType(Me("clsSyncRenreRo_wsAutenticar_wsAutenticar"),String)
            End Get
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.clsSyncRenreRo.My.MySettings
            Get
                Return Global.clsSyncRenreRo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
