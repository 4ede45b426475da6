' Stands in for DevExpress WinForms (DevExpress.Utils: DefaultBoolean and appearance settings).
Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Public Class AppearanceObject
        Public Property BackColor As Color
        Public Property BackColor2 As Color
    End Class
End Namespace
