' Stand-in for Microsoft Word's WINWORD.EXE on the stand-in Windows machine. DordeTro only looks
' for this file through the Word CLSID's LocalServer32 and reads its file version (16.x, as
' Office 2016 and later); it never starts it, so the program does nothing.
Module Winword
    Sub Main()
    End Sub
End Module
