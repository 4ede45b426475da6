' Stands in for the maker's Lordezo main settings (only the printer's assume-compliant flag).
Namespace RenleTro
    Public Enum MainSetting
        Printer_Zebra_AssumeCompliant
    End Enum

    Public Class CabineTRACK_LordezoMainSettings
        Public Shared ReadOnly Property Instance As New CabineTRACK_LordezoMainSettings
        Public ReadOnly Property Settings As New Dictionary(Of MainSetting, String) From {{MainSetting.Printer_Zebra_AssumeCompliant, "False"}}
    End Class
End Namespace
