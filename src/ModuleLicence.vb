''' <summary>
''' Decides at startup whether the program runs as registered or as a trial, using per-user registry
''' values loaded into the shared fields PrName, Serial and NbrUse. Verification reads those fields
''' first. When a name or serial is present, it calls Comparaison to check the serial against a
''' weighted sum of the name's characters, then ListeNoire to look the name up in a downloaded list.
''' A rejected or listed licence has both registry values cleared, shows an error and ends the
''' process. Without a licence, a stored use counter is decremented and the remaining uses are shown
''' in FormLicence, owned by Form1.
''' </summary>
Module ModuleLicence
    ''' <summary>
    ''' Name of the registry subkey holding the trial counter, which is kept under a different key
    ''' from the name and serial.
    ''' </summary>
    Public SoftKey As String = "{30D970AAE034C5}"
    Public PrName As String
    Public Serial As String
    ''' <summary>
    ''' Holds the counter text as read from the registry, and after the trial branch the number of
    ''' uses left (stored value minus 1000).
    ''' </summary>
    Public NbrUse As String

    ''' <summary>
    ''' The outcome is carried by side effects: forms shown, registry values written, or the process
    ''' ended with End.
    ''' </summary>
    Public Function Verification() As Boolean
        Try
            'On prend les clés dans le Registre.
            PrName = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\AltaFen\" + Application.ProductName, "Name", Nothing)
            Serial = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\AltaFen\" + Application.ProductName, "Serial", Nothing)
            ' Nothing here means no trial has been started yet, which the trial branch below tests
            ' for.
            NbrUse = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\MS\" + SoftKey, "Value", Nothing)

            My.Computer.Registry.CurrentUser.Close()
            'On vérifie si les clés sont vides ou pas.
            If (PrName = "" And Serial = "") = False Then
                'Clés trouvées
                If Comparaison() = True Then
                    'Les clés sont bonnes
                    If ListeNoire(PrName) = True Then
                        ' Clearing both values makes the next launch see an empty name and serial
                        ' and take the trial path.
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Altafen\" + Application.ProductName, "Name", "", Microsoft.Win32.RegistryValueKind.String)
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Altafen\" + Application.ProductName, "Serial", "", Microsoft.Win32.RegistryValueKind.String)
                        My.Computer.Registry.CurrentUser.Close()
                        MsgBox("This license has been blacklisted. You can no longer use it.", MsgBoxStyle.Critical)
                        End
                    Else
                        'L'utilisateur a une licence, donc on supprime le bouton enregistrement
                        Form1.TSMenuItemEnregistrement.Visible = False
                        ' Jumps to Exit Try, so a registered user gets neither FormLicence nor the
                        ' Form1.Show call from this method.
                        GoTo finsub
                    End If
                Else
                    'les clés sont mauvaises
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Altafen\" + Application.ProductName, "Name", "", Microsoft.Win32.RegistryValueKind.String)
                    ' A serial that does not match the name is wiped the same way, so the
                    ' following launch falls back to the trial.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Altafen\" + Application.ProductName, "Serial", "", Microsoft.Win32.RegistryValueKind.String)
                    My.Computer.Registry.CurrentUser.Close()
                    MsgBox("The verification of the license failed. This license is incorrect or incomplete.", MsgBoxStyle.Critical)
                    End
                End If
            Else
                'Clés vides, donc on mets la versi d'essai
                If NbrUse Is Nothing Then
                    ' First trial launch stores 1020, which is 20 uses above the floor of 1000
                    ' that is subtracted further down.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\MS\" + SoftKey, "Value", 1020, Microsoft.Win32.RegistryValueKind.DWord)
                    NbrUse = 1020
                Else
                    'La versi d'essai n'a pas fini

                    NbrUse = Val(NbrUse) - 1
                    ' Together with the next line this clamps the counter into 1000 to 1020. For
                    ' example, a stored 1005 becomes 1004 and leaves 4 uses. A stored 1000 becomes
                    ' 999, is clamped back to 1000 and leaves 0. A hand-edited value above 1020
                    ' drops to 1000 instead of extending the trial.
                    If Val(NbrUse) > 1020 Then NbrUse = 1000
                    If Val(NbrUse) < 1000 Then NbrUse = 1000
                    ' Writing the decremented value back is what makes each launch cost one use.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\MS\" + SoftKey, "Value", Val(NbrUse), Microsoft.Win32.RegistryValueKind.DWord)
                End If
                My.Computer.Registry.CurrentUser.Close()
                ' The String field is converted implicitly for the arithmetic, so it ends up
                ' holding the text of the uses left.
                NbrUse = NbrUse - 1000
                ' At zero only the message appears and the label is not updated, but the forms
                ' below are still shown.
                If Val(NbrUse) = 0 Then
                    MsgBox("End of the trial period. Please register.", MsgBoxStyle.Exclamation)
                Else
                    FormLicence.LabelUtilisations.Text = "Remaining number of uses: " & Val(NbrUse)
                End If
                Form1.WindowState = FormWindowState.Normal
                Form1.Show()
                ' Passing Form1 as owner keeps FormLicence above it.
                FormLicence.Show(Form1)
            End If
finsub:     Exit Try
        Catch ex As Exception
            ' Any exception in the checks is shown and then ends the program.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            End
        End Try
    End Function

    ''' <summary>
    ''' Each character of PrName adds a fixed weight. Lowercase letters add the square of their
    ''' alphabet position. Most uppercase letters add 100 times that. Digits add their value plus
    ''' one, hyphen adds 27 and space 28, and any other character adds nothing. A missing name
    ''' throws on Length and the Catch reports False.
    ''' </summary>
    Public Function Comparaison() As Boolean
        Try
            Dim Modif As Integer
            Dim i As Integer
            Dim param As String

            ' Mid is 1-based, hence i + 1.
            For i = 0 To PrName.Length - 1
                param = Mid(PrName, i + 1, 1)
                If param = "a" Then Modif = Modif + 1
                If param = "b" Then Modif = Modif + 4
                If param = "c" Then Modif = Modif + 9
                If param = "d" Then Modif = Modif + 16
                If param = "e" Then Modif = Modif + 25
                If param = "f" Then Modif = Modif + 36
                If param = "g" Then Modif = Modif + 49
                If param = "h" Then Modif = Modif + 64
                If param = "i" Then Modif = Modif + 81
                If param = "j" Then Modif = Modif + 100
                If param = "k" Then Modif = Modif + 121
                If param = "l" Then Modif = Modif + 144
                If param = "m" Then Modif = Modif + 169
                If param = "n" Then Modif = Modif + 196
                If param = "o" Then Modif = Modif + 225
                If param = "p" Then Modif = Modif + 256
                If param = "q" Then Modif = Modif + 289
                If param = "r" Then Modif = Modif + 324
                If param = "s" Then Modif = Modif + 361
                If param = "t" Then Modif = Modif + 400
                If param = "u" Then Modif = Modif + 441
                If param = "v" Then Modif = Modif + 484
                If param = "w" Then Modif = Modif + 529
                If param = "x" Then Modif = Modif + 576
                If param = "y" Then Modif = Modif + 625
                If param = "z" Then Modif = Modif + 676

                If param = "-" Then Modif = Modif + 27
                If param = " " Then Modif = Modif + 28

                If param = "A" Then Modif = Modif + 100
                If param = "B" Then Modif = Modif + 400
                If param = "C" Then Modif = Modif + 900
                If param = "D" Then Modif = Modif + 1600
                If param = "E" Then Modif = Modif + 2500

                If param = "F" Then Modif = Modif + 3600
                If param = "G" Then Modif = Modif + 4900
                If param = "H" Then Modif = Modif + 6400
                If param = "I" Then Modif = Modif + 8100
                If param = "J" Then Modif = Modif + 10000
                If param = "K" Then Modif = Modif + 12100
                If param = "L" Then Modif = Modif + 14400
                If param = "M" Then Modif = Modif + 16900
                If param = "N" Then Modif = Modif + 19600
                If param = "O" Then Modif = Modif + 22500
                If param = "P" Then Modif = Modif + 25600
                If param = "Q" Then Modif = Modif + 28900
                If param = "R" Then Modif = Modif + 32400
                If param = "S" Then Modif = Modif + 36100
                If param = "T" Then Modif = Modif + 40000
                If param = "U" Then Modif = Modif + 23100
                If param = "V" Then Modif = Modif + 26400
                If param = "W" Then Modif = Modif + 52900
                If param = "X" Then Modif = Modif + 57600
                If param = "Y" Then Modif = Modif + 62500
                If param = "Z" Then Modif = Modif + 67600

                If param = "0" Then Modif = Modif + 1
                If param = "1" Then Modif = Modif + 2
                If param = "2" Then Modif = Modif + 3
                If param = "3" Then Modif = Modif + 4
                If param = "4" Then Modif = Modif + 5
                If param = "5" Then Modif = Modif + 6
                If param = "6" Then Modif = Modif + 7
                If param = "7" Then Modif = Modif + 8
                If param = "8" Then Modif = Modif + 9
                If param = "9" Then Modif = Modif + 10
            Next
            ' Val parses the serial's leading numeric text. For example, the name "Ab" sums to 100
            ' + 4 = 104, so serial "104" matches.
            If Modif = Val(Serial) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Any failure is treated as a non-matching serial.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Downloads a text list with one name per line to a temporary file beside the executable and
    ''' returns True when a whole line equals Nom. Under On Error Resume Next, a failed download or
    ''' read skips the failing statements, leaves the list empty and yields False.
    ''' </summary>
    Public Function ListeNoire(ByVal Nom As String) As Boolean
        On Error Resume Next

        Dim Url As String = "http://downloads.example/liste_noire/liste.txt" 'Liste noire
        Dim TempFile As String = Application.StartupPath + "\Temp.tmp" 'Fichier de sortie (temp)
        Dim i As Integer
        Dim txt As String

        Dim MyList As New List(Of String) 'liste des noms non autorisés

        ' DownloadFile without an overwrite argument refuses an existing file, so any leftover
        ' copy is removed first.
        If System.IO.File.Exists(TempFile) Then My.Computer.FileSystem.DeleteFile(TempFile)

        My.Computer.Network.DownloadFile(Url, TempFile)

        ' Encoding.Default reads the list in the system's ANSI code page.
        Dim reader As System.IO.StreamReader = New System.IO.StreamReader(TempFile, System.Text.Encoding.Default)
        Do
            txt = reader.ReadLine
            If txt IsNot Nothing Then MyList.Add(txt)
        Loop Until txt Is Nothing
        reader.Close()

        ListeNoire = False
        For i = 0 To MyList.Count - 1
            If MyList(i) = Nom Then
                ListeNoire = True
                Exit For
            End If
        Next
        ' The temporary file is removed after reading, so the next call starts without a leftover
        ' copy.
        My.Computer.FileSystem.DeleteFile(TempFile)
        Exit Function
    End Function
End Module
