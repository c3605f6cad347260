''' <summary>
''' Registration dialog that disables the main form while it is open, shows the remaining uses, and
''' checks the entered name and serial with ModuleLicence.Comparaison. On a match it writes both
''' values under the product's key in the current user's registry, hides the main form's
''' registration menu item and sets Validation before closing. Closing with NbrUse at zero and no
''' successful validation ends the whole program; any other close re-enables the main form.
''' </summary>
Public Class FormLicence
    ''' <summary>
    ''' False until a serial matches; FormClosing reads it to decide whether closing the dialog ends
    ''' the program.
    ''' </summary>
    Dim Validation As Boolean
    Private Sub FormLicence_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Form1.Enabled = False
        Me.Text = Application.ProductName & "... Registration"
        LabelUtilisations.Text = "Number of remaining uses: " & Val(ModuleLicence.NbrUse)
    End Sub

    Private Sub FormLicence_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Validation must already be True when Me.Close runs, or a user with zero uses left is
        ' thrown out even after a successful registration.
        If ModuleLicence.NbrUse = 0 And Validation = False Then
            End
        Else
            Form1.Enabled = True
        End If
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Try
            'Contrôle de la saisie.
            If Trim(TextBoxName.Text) = "" Then
                MsgBox("Enter your login.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If Trim(TextBoxSerial.Text) = "" Then
                MsgBox("Enter the ID number provided for your login.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            'Récupération des données.
            PrName = TextBoxName.Text
            ' Only the trimmed text was checked for emptiness, but the untrimmed text is what gets
            ' stored and written to the registry.
            Serial = TextBoxSerial.Text

            If ModuleLicence.Comparaison Then 'S'il y a validation.
                'Ecriture de l'information dans la BDD Registry.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Altafen\" & Application.ProductName, "Name", TextBoxName.Text, Microsoft.Win32.RegistryValueKind.String)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Altafen\" & Application.ProductName, "Serial", TextBoxSerial.Text, Microsoft.Win32.RegistryValueKind.String)
                My.Computer.Registry.CurrentUser.Close()
                'Maquage
                Form1.TSMenuItemEnregistrement.Visible = False

                MsgBox("Thank you for your donation!", MsgBoxStyle.Information)
                ' Set before Me.Close so the FormClosing handler sees the successful registration.
                Validation = True
                Me.Close()
            Else
                MsgBox("Oops! There's a mistake somewhere." & vbCrLf & "Observe well lowercase and uppercase.", MsgBoxStyle.Exclamation, "Licence")
            End If
        Catch ex As Exception
            ' A failing registry write also lands here, leaving Validation False and the dialog
            ' open.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub LabelURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelURL.Click
        Try
            Process.Start("http://programmation.example/en/pages/enregistrement.php")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub LabelContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelContact.Click
        Try
            Process.Start("http://programmation.example/en/pages/contact.php")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
