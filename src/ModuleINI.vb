''' <summary>
''' These wrappers call the ANSI ("A") profile functions, so sections, keys, values and paths are
''' converted to the system code page. The default file is the product name with .ini in the startup
''' folder, for example C:\Apps\Foo.ini for Foo started from C:\Apps.
''' </summary>
Module ModuleINI
    '/// API qui permet de ratacher un fichier INI
    Private Declare Function GetFileSize Lib "kernel32" (ByVal hFile As Long, ByVal lpFileSizeHigh As Long) As Long
    Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Long, ByVal dwShareMode As Long, _
                                        ByVal lpSecurityAttributes As Long, ByVal dwCreationDisposition As Long, ByVal dwFlagsAndAttributes As Long, ByVal hTemplateFile As Long) As Long
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Long) As Long
    '/// Lire dans un fichier INI
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    '/// Ecrire dans un fichier INI
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Long
    '/// Efface une section du fichier INI
    Private Declare Function WritePrivateProfileSection Lib "kernel32" Alias "WritePrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpString As String, ByVal lpFileName As String) As Long
    '/// Par defaut, on utilise le nom du programme appelant pour le nom du fichier INI, par convention, le nom du .EXE:
    '/// Lire une variable du fichier INI
    Public Function GetValue(ByVal sSection As String, ByVal sKey As String, Optional ByVal FichierINI As String = "") As String
        'Spécifier un fichier INI > Il faut le mettre sous la forme : C:\\Fichier.ini
        If FichierINI = "" Then FichierINI = Application.StartupPath + "\" + Application.ProductName + ".ini"
        'Initialise un buffer avec l'octet de fin pour lire les données
        Dim data As New System.Text.StringBuilder(1024)

        ' A missing key or file gives the "" default. The 1024 buffer includes the ending null, so
        ' longer values are cut to 1023 characters.
        GetPrivateProfileString(sSection, sKey, "", data, data.Capacity, FichierINI)
        Return data.ToString()
    End Function

    '/// Ecrire une variable dans une section du fichier INI
    Public Function SetValue(ByVal Section As String, ByVal Variable As String, ByVal Valeur As String, Optional ByVal FichierINI As String = "") As Long
        'Spécifier un fichier INI > Il faut le mettre sous la forme : C:\\Fichier.ini
        If FichierINI = "" Then FichierINI = Application.StartupPath + "\" + Application.ProductName + ".ini"

        ' The API result is dropped and 0 is always returned, so callers cannot tell that a write
        ' failed.
        WritePrivateProfileString(Section, Variable, Valeur, FichierINI)

        Return 0
    End Function

    '/// Efface une variable dans une section du fichier INI
    Public Function DelValue(ByVal Section As String, ByVal Variable As String, Optional ByVal FichierINI As String = "") As Long
        'Spécifier un fichier INI > Il faut le mettre sous la forme : C:\\Fichier.ini
        If FichierINI = "" Then FichierINI = Application.StartupPath + "\" + Application.ProductName + ".ini"

        ' Passing Nothing as the value removes the key instead of writing an empty string.
        WritePrivateProfileString(Section, Variable, Nothing, FichierINI)

        Return 0
    End Function

    '/// Efface une section dans le fichier INI
    Public Function DelSection(ByVal Section As String, Optional ByVal FichierINI As String = "") As Long
        'Spécifier un fichier INI > Il faut le mettre sous la forme : C:\\Fichier.ini
        If FichierINI = "" Then FichierINI = Application.StartupPath + "\" + Application.ProductName + ".ini"

        ' Passing Nothing as the section content removes the section with all its keys.
        WritePrivateProfileSection(Section, Nothing, FichierINI)

        Return 0
    End Function
End Module
