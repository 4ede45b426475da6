' Stands in for the maker's RenleTro support library (on-screen keyboard button); on Windows it opens osk.exe, here it is a plain button whose click does nothing else.
Namespace RenleTro
    Public Class OnScreenKeyboardButton
        Inherits Button
    End Class
End Namespace
