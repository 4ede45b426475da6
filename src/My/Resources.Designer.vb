Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("CabineTRACK_Printer_Portal.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Backspace() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("CabineTRACK_Printer_Portal.Backspace.png"))
            End Get
        End Property

        Friend ReadOnly Property Dialog_Title_Options() As String
            Get
                Return ResourceManager.GetString("Dialog_Title_Options", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Dialog_Option_Default_Time_Issue() As String
            Get
                Return ResourceManager.GetString("Dialog_Option_Default_Time_Issue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Dialog_Option_Temp_Time_Compare() As String
            Get
                Return ResourceManager.GetString("Dialog_Option_Temp_Time_Compare", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Dialog_Option_Timestamp_Change() As String
            Get
                Return ResourceManager.GetString("Dialog_Option_Timestamp_Change", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Dialog_Option_COM_no_selection() As String
            Get
                Return ResourceManager.GetString("Dialog_Option_COM_no_selection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Dialog_Option_Default_Printer_Selection() As String
            Get
                Return ResourceManager.GetString("Dialog_Option_Default_Printer_Selection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Dialog_Option_Setting_Export_Path_Selection() As String
            Get
                Return ResourceManager.GetString("Dialog_Option_Setting_Export_Path_Selection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Dialog_Option_Setting_Historical_Export_Path_Selection() As String
            Get
                Return ResourceManager.GetString("Dialog_Option_Setting_Historical_Export_Path_Selection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Dialog_Option_Setting_System_Database_Path_Selection() As String
            Get
                Return ResourceManager.GetString("Dialog_Option_Setting_System_Database_Path_Selection", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
