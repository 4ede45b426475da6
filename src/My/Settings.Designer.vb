Option Strict On
Option Explicit On


Imports CabineTRACK_Printer_Portal
Namespace My
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "11.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            Global.CabineTRACK_Printer_Portal.My.SettingsModule.Settings.Save()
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
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SettingsUpgraded() As Boolean
            Get
                Return CType(Me("SettingsUpgraded"),Boolean)
            End Get
            Set
                Me("SettingsUpgraded") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public ReadOnly Property CALVENEX96_MfrCode() As Byte
            Get
                Return CType(Me("CALVENEX96_MfrCode"),Byte)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property CALVENEX96_PlantCode() As Byte
            Get
                Return CType(Me("CALVENEX96_PlantCode"),Byte)
            End Get
            Set
                Me("CALVENEX96_PlantCode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property CALVENEX96_StationId() As Byte
            Get
                Return CType(Me("CALVENEX96_StationId"),Byte)
            End Get
            Set
                Me("CALVENEX96_StationId") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property CALVENEX96_FilterValue() As Byte
            Get
                Return CType(Me("CALVENEX96_FilterValue"),Byte)
            End Get
            Set
                Me("CALVENEX96_FilterValue") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("04:00:00")>  _
        Public Property Shift1StartTime() As Global.System.TimeSpan
            Get
                Return CType(Me("Shift1StartTime"),Global.System.TimeSpan)
            End Get
            Set
                Me("Shift1StartTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("12:00:00")>  _
        Public Property Shift2StartTime() As Global.System.TimeSpan
            Get
                Return CType(Me("Shift2StartTime"),Global.System.TimeSpan)
            End Get
            Set
                Me("Shift2StartTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20:00:00")>  _
        Public Property Shift3StartTime() As Global.System.TimeSpan
            Get
                Return CType(Me("Shift3StartTime"),Global.System.TimeSpan)
            End Get
            Set
                Me("Shift3StartTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LastStartShiftDateTime() As Date
            Get
                Return CType(Me("LastStartShiftDateTime"),Date)
            End Get
            Set
                Me("LastStartShiftDateTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property LastShiftNum() As Integer
            Get
                Return CType(Me("LastShiftNum"),Integer)
            End Get
            Set
                Me("LastShiftNum") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property LastSerialNumber() As UShort
            Get
                Return CType(Me("LastSerialNumber"),UShort)
            End Get
            Set
                Me("LastSerialNumber") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=10.0.26.1\SQLExpress;Initial Catalog=CALVENEXSnapshot;User Id=stationuser"& _ 
            ";Password=<password>;")>  _
        Public Property HostDBConnectionString() As String
            Get
                Return CType(Me("HostDBConnectionString"),String)
            End Get
            Set
                Me("HostDBConnectionString") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10.0.26.1")>  _
        Public Property HostIPAddress() As String
            Get
                Return CType(Me("HostIPAddress"),String)
            End Get
            Set
                Me("HostIPAddress") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("14220")>  _
        Public Property HostPort() As Integer
            Get
                Return CType(Me("HostPort"),Integer)
            End Get
            Set
                Me("HostPort") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("172.16.0.2")>  _
        Public Property ReaderIPAdrs() As String
            Get
                Return CType(Me("ReaderIPAdrs"),String)
            End Get
            Set
                Me("ReaderIPAdrs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("28")>  _
        Public Property ReaderTxPower_dBm() As Double
            Get
                Return CType(Me("ReaderTxPower_dBm"),Double)
            End Get
            Set
                Me("ReaderTxPower_dBm") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-70")>  _
        Public Property ReaderRxSens_dBm() As Integer
            Get
                Return CType(Me("ReaderRxSens_dBm"),Integer)
            End Get
            Set
                Me("ReaderRxSens_dBm") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Zebra_Com() As String
            Get
                Return CType(Me("Zebra_Com"),String)
            End Get
            Set
                Me("Zebra_Com") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("9600")>  _
        Public Property Zebra_Baud() As Integer
            Get
                Return CType(Me("Zebra_Baud"),Integer)
            End Get
            Set
                Me("Zebra_Baud") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property UseSimpleCALVENEXItemNumberValidation() As Boolean
            Get
                Return CType(Me("UseSimpleCALVENEXItemNumberValidation"),Boolean)
            End Get
            Set
                Me("UseSimpleCALVENEXItemNumberValidation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<installed-resource-code>")>  _
        Public Property InstalledResourceCode() As String
            Get
                Return CType(Me("InstalledResourceCode"),String)
            End Get
            Set
                Me("InstalledResourceCode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PalletID_IsMandatory() As Boolean
            Get
                Return CType(Me("PalletID_IsMandatory"),Boolean)
            End Get
            Set
                Me("PalletID_IsMandatory") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property StationName() As String
            Get
                Return CType(Me("StationName"),String)
            End Get
            Set
                Me("StationName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("00:00:20")>  _
        Public Property PalletScanTimer() As Global.System.TimeSpan
            Get
                Return CType(Me("PalletScanTimer"),Global.System.TimeSpan)
            End Get
            Set
                Me("PalletScanTimer") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property CALVENEX96_ProcCode() As Byte
            Get
                Return CType(Me("CALVENEX96_ProcCode"),Byte)
            End Get
            Set
                Me("CALVENEX96_ProcCode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property LabelTagUMIBitSet() As Boolean
            Get
                Return CType(Me("LabelTagUMIBitSet"),Boolean)
            End Get
            Set
                Me("LabelTagUMIBitSet") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RunSystemStandAlone() As Boolean
            Get
                Return CType(Me("RunSystemStandAlone"),Boolean)
            End Get
            Set
                Me("RunSystemStandAlone") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("%USERPROFILE%\ItemNumb"& _ 
            "ers.csv")>  _
        Public Property ItemNumberFileLocation() As String
            Get
                Return CType(Me("ItemNumberFileLocation"),String)
            End Get
            Set
                Me("ItemNumberFileLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VerboseLoggingEnabled() As Boolean
            Get
                Return CType(Me("VerboseLoggingEnabled"),Boolean)
            End Get
            Set
                Me("VerboseLoggingEnabled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AdminPassword() As String
            Get
                Return CType(Me("AdminPassword"),String)
            End Get
            Set
                Me("AdminPassword") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property StagingBypass() As Boolean
            Get
                Return CType(Me("StagingBypass"),Boolean)
            End Get
            Set
                Me("StagingBypass") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property OfflineMode() As Boolean
            Get
                Return CType(Me("OfflineMode"),Boolean)
            End Get
            Set
                Me("OfflineMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TestMode() As Boolean
            Get
                Return CType(Me("TestMode"),Boolean)
            End Get
            Set
                Me("TestMode") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Module SettingsModule
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As My.MySettings
            Get
                Return My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace

Namespace Global.Holders
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Module SettingsAccess
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.CabineTRACK_Printer_Portal.My.MySettings
            Get
                Return Global.CabineTRACK_Printer_Portal.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
