' Exposes read-only application settings through one shared, synchronized settings object. Each
' property reads its value by key from the ApplicationSettingsBase indexer, which falls back to
' the attribute's declared default when the configuration file gives no value. Callers reach the
' instance through Default or through the module's Settings property, which returns Default. In
' Windows Forms builds, the first read of Default attaches a shutdown handler once, under a lock,
' that saves settings if the application's save-on-exit option is on.
Option Strict On
Option Explicit On


Namespace My

<Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.10.0.0"),  _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
Partial Public NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase
    
    ''' <summary>
    ''' Synchronized wraps the instance so indexer access is thread-safe; it is created once at type
    ''' initialization and then shared by every caller.
    ''' </summary>
    Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
    
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
''' <summary>
''' Becomes True once the shutdown handler is attached, so later reads of Default skip the lock
''' entirely.
''' </summary>
Private Shared addedHandler As Boolean

''' <summary>
''' Guards the check-and-attach of the shutdown handler so only one thread can attach it.
''' </summary>
Private Shared addedHandlerLockObject As New Object

<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
    ' When the save-on-exit option is off, nothing is written at shutdown.
    If My.Application.SaveMySettingsOnExit Then
        My.Settings.Save()
    End If
End Sub
#End If
#End Region
    
    Public Shared ReadOnly Property [Default]() As MySettings
        Get
            
#If _MyType = "WindowsForms" Then
           ' The outer test avoids taking the lock on every read of Default; the inner test stops
           ' two threads that both passed the outer test from each attaching a handler, which
           ' would run Save twice at shutdown.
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
    
    ''' <summary>
    ''' Application scope makes this setting read-only at runtime. Its value comes from the
    ''' application configuration file, and the attribute default applies only when the file has no
    ''' entry. The WebServiceUrl marker tags the value as a web service address.
    ''' </summary>
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("https://service.prod.example/dsswebservice01.asm"& _ 
        "x"),  _
     Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl)>  _
    Public ReadOnly Property OutlookAddIn_eu_zensatia_webservice01_SOLLATRAWebService01() As String
        Get
            ' The key must match the property name exactly, because the base class registers each
            ' setting under its property name; the indexer returns Object, so the CType is needed
            ' under Option Strict.
            Return CType(Me("OutlookAddIn_eu_zensatia_webservice01_SOLLATRAWebService01"),String)
        End Get
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("9")>  _
    Public ReadOnly Property ws_webservice_type() As Integer
        Get
            ' The setting is typed Integer, so with no configured override this returns 9, taken
            ' from the default attribute string "9".
            Return CType(Me("ws_webservice_type"),Integer)
        End Get
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1.0")>  _
    Public ReadOnly Property ws_webservice_version() As String
        Get
            ' The version is kept as a String, so a value such as "1.0" keeps its exact text
            ' rather than being parsed as a number.
            Return CType(Me("ws_webservice_version"),String)
        End Get
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
    Public ReadOnly Property ws_default_date_format() As Integer
        Get
            Return CType(Me("ws_default_date_format"),Integer)
        End Get
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("https://service.test.example/dsswebservice01.asmx"& _ 
        "")>  _
    Public ReadOnly Property ws_webservice_url() As String
        Get
            ' This setting is separate from the one above with the WebServiceUrl marker and can
            ' hold a different address.
            Return CType(Me("ws_webservice_url"),String)
        End Get
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
    Public ReadOnly Property ws_min_file_size() As Integer
        Get
            ' This returns 5 unless the configuration file sets a different value.
            Return CType(Me("ws_min_file_size"),Integer)
        End Get
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("C:\Projects\Development\Outlook WebPlugin\OutlookA"& _ 
        "ddIn\bin\Debug\BlinkBinaries")>  _
    Public ReadOnly Property ws_libpath_01() As String
        Get
            ' The default is an absolute local path; deployments that do not have this folder need
            ' to override it in configuration.
            Return CType(Me("ws_libpath_01"),String)
        End Get
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("C:\Projects\Development\Outlook WebPlugin\OutlookA"& _ 
        "ddIn\bin\Debug")>  _
    Public ReadOnly Property ws_scriptspath_01() As String
        Get
            ' This is a local-path setting of the same kind, with a default that points one folder
            ' above the library path default.
            Return CType(Me("ws_scriptspath_01"),String)
        End Get
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Djuma")>  _
    Public ReadOnly Property res_ecm_system_name() As String
        Get
            ' The text is a plain String that is returned as configured.
            Return CType(Me("res_ecm_system_name"),String)
        End Get
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("zaak ID")>  _
    Public ReadOnly Property res_ecm_case_object_name() As String
        Get
            Return CType(Me("res_ecm_case_object_name"),String)
        End Get
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("document ID")>  _
    Public ReadOnly Property res_ecm_document_object_name() As String
        Get
            Return CType(Me("res_ecm_document_object_name"),String)
        End Get
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
    Public ReadOnly Property app_registration_feedback() As Integer
        Get
            ' This returns 1 unless overridden. As with the other Integer settings, a configured
            ' value that cannot be converted fails when read, not at startup.
            Return CType(Me("app_registration_feedback"),Integer)
        End Get
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public ReadOnly Property ws_textmatching_context() As Integer
        Get
            ' The default attribute string "0" gives the Integer 0 when no override exists.
            Return CType(Me("ws_textmatching_context"),Integer)
        End Get
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
    Public ReadOnly Property ws_casematching_mode() As Integer
        Get
            ' The default attribute string "2" gives the Integer 2 when no override exists.
            Return CType(Me("ws_casematching_mode"),Integer)
        End Get
    End Property
End Class

''' <summary>
''' HideModuleName lets callers write My.Settings without naming this module.
''' </summary>
<Global.Microsoft.VisualBasic.HideModuleName()> _
Friend Module MySettingsProperty

    ''' <summary>
    ''' Friend limits access to this assembly. Reading this property goes through Default, so it
    ''' also triggers the one-time shutdown handler attachment.
    ''' </summary>
    Friend ReadOnly Property Settings() As Global.OutlookAddIn.My.MySettings
        Get
            Return Global.OutlookAddIn.My.MySettings.Default
        End Get
    End Property
End Module
End Namespace
