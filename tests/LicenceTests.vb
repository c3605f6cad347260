''' <summary>
''' Covers the licence check that Form1's Load runs: the trial counter kept in the registry, the
''' trial limits, the checks of the registration form, and the menu and links that reach it. Tests
''' start from an emptied registry, and Dispose closes the forms each test opened.
''' </summary>
Public Class LicenceTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        FermerFormulaires()
    End Sub

    <Fact>
    Sub Demarrage_LanceLaVerificationParForm1()
        ' The real start, on a HOME of its own: My.Application, Form1, its Load, the trial counter.
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        ' Mono keeps registry values in an XML file under HOME, with the key path in lowercase.
        Dim valeurs As String = home & "/.mono/registry/CurrentUser/software/microsoft/ms/" & ModuleLicence.SoftKey.ToLowerInvariant() & "/values.xml"
        Dim info As New ProcessStartInfo("mono", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VisualKeys.exe")) With {.UseShellExecute = False}
        info.EnvironmentVariables("HOME") = home
        Using programme As Process = Process.Start(info)
            ' Polls every 100 ms for up to about 30 seconds, until the counter is written or the
            ' program ends.
            For essai As Integer = 1 To 300
                If IO.File.Exists(valeurs) OrElse programme.HasExited Then Exit For
                Threading.Thread.Sleep(100)
            Next
            If Not programme.HasExited Then programme.Kill()
        End Using
        Assert.Contains(">1020<", IO.File.ReadAllText(valeurs))
    End Sub

    <Fact>
    Sub Essai_PremierDemarrageDonne20PuisDecompte()
        ViderRegistre()
        Forms.Form1.Show()
        ' The counter starts at 1020 and the form shows it less 1000, so 1020 gives 20 uses.
        Assert.Equal(1020, Microsoft.Win32.Registry.GetValue(CleEssai, "Value", Nothing))
        Assert.Equal("Number of remaining uses: 20", Forms.FormLicence.LabelUtilisations.Text)
        Assert.True(Forms.FormLicence.Visible)
        Assert.Equal(FormWindowState.Normal, Forms.Form1.WindowState)
        FermerFormulaires()

        Forms.Form1.Show()
        ' Each start lowers the counter by one, so the second start stores 1019 and shows 19.
        Assert.Equal(1019, Microsoft.Win32.Registry.GetValue(CleEssai, "Value", Nothing))
        Assert.Equal("Number of remaining uses: 19", Forms.FormLicence.LabelUtilisations.Text)
    End Sub

    <Fact>
    Sub Essai_CompteurHorsLimitesFinitLEssai()
        ' One value far above the starting counter and one below 1000 both end the trial.
        For Each hors As Integer In {5000, 10}
            ViderRegistre()
            Microsoft.Win32.Registry.SetValue(CleEssai, "Value", hors, Microsoft.Win32.RegistryValueKind.DWord)
            Assert.Equal({"End of the trial period. Please register."}, Messages(Sub() Forms.Form1.Show()))
            ' Ending the trial resets the counter to 1000, which shows as 0 uses left.
            Assert.Equal(1000, Microsoft.Win32.Registry.GetValue(CleEssai, "Value", Nothing))
            Assert.Equal("Number of remaining uses: 0", Forms.FormLicence.LabelUtilisations.Text)
            FermerFormulaires()
        Next
    End Sub

    <Fact>
    Sub Enregistrement_RefuseLesSaisiesVidesEtLaMauvaisePaire()
        DemarrageEssai()
        Dim fenetre As FormLicence = Forms.FormLicence
        ' Each case holds a name, a number and the expected message; a single space counts as an
        ' empty entry.
        For Each cas As String() In {New String() {" ", "123", "Enter your login."},
                                     New String() {"user", " ", "Enter the ID number provided for your login."},
                                     New String() {"user", "1", "Oops! There's a mistake somewhere." & vbCrLf & "Observe well lowercase and uppercase."}}
            fenetre.TextBoxName.Text = cas(0)
            fenetre.TextBoxSerial.Text = cas(1)
            Assert.Equal({cas(2)}, Messages(Sub() fenetre.ButtonOK.PerformClick()))
            ' No refused entry writes the name or the number to the registry.
            Assert.Null(Microsoft.Win32.Registry.GetValue(CleLicence, "Name", Nothing))
            Assert.Null(Microsoft.Win32.Registry.GetValue(CleLicence, "Serial", Nothing))
        Next
        Assert.True(fenetre.Visible)
    End Sub

    <Fact>
    Sub Comparaison_RefuseUnMauvaisNumero()
        ModuleLicence.PrName = "abc"
        ModuleLicence.Serial = "15"
        ' A name and number that do not pair make Comparaison return False, with no form shown.
        Assert.False(ModuleLicence.Comparaison())
    End Sub

    <Fact>
    Sub MenuEnregistrement_OuvreFormLicence()
        DemarrageEssai()
        Forms.FormLicence.Close()
        Assert.False(Forms.FormLicence.Visible)
        Forms.Form1.TSMenuItemEnregistrement.PerformClick()
        Assert.True(Forms.FormLicence.Visible)
        Assert.Same(Forms.Form1, Forms.FormLicence.Owner)
    End Sub

    <Fact>
    Sub Liens_OuvrentLeursPages()
        ' Mono cannot open a URL here (see README): each click reports that through its Catch.
        DemarrageEssai()
        ' Each link click ends in one message box, so the two clicks give a count of 2.
        Assert.Equal(2, Messages(Sub()
                                     Cliquer(Forms.FormLicence.LabelURL)
                                     Cliquer(Forms.FormLicence.LabelContact)
                                 End Sub).Count)
    End Sub
End Class
