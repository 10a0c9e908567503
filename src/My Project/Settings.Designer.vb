Namespace My
    
    ''' <summary>
    ''' The project's settings, read from the applicationSettings section
    ''' LibreriaEvreRia.apife.My.MySettings of the running program's configuration file. A
    ''' setting missing there keeps the default value written below.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
        
        ''' <summary>
        ''' The address of the electronic invoicing service that a new client starts with.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.evreria.cl/ws/WebService.php")>  _
        Public ReadOnly Property LibreriaEvreRia_apife_API_FACTURA_ELECTRONICA_CHILE() As String
            Get
                Return CType(Me("LibreriaEvreRia_apife_API_FACTURA_ELECTRONICA_CHILE"),String)
            End Get
        End Property
    End Class
End Namespace
