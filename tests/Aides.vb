Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>What the tests share: a trial start on an empty registry, the messages that the
''' program shows, and the update server's stand-in (stubs/update_server.py) as the proxy.</summary>
Module Aides
    ReadOnly Property Forms As Global.VisualKeys.My.MyProject.MyForms
        Get
            Return Global.VisualKeys.My.MyProject.Forms
        End Get
    End Property
    Public ReadOnly CleEssai As String = "HKEY_CURRENT_USER\Software\Microsoft\MS\" & ModuleLicence.SoftKey
    ' The program's name and version, as Application gives them to the program's own code.
    Public ReadOnly Produit As String = GetType(Form1).Assembly.GetCustomAttribute(Of AssemblyProductAttribute)().Product
    Public ReadOnly VersionProduit As String = GetType(Form1).Assembly.GetCustomAttribute(Of AssemblyInformationalVersionAttribute)().InformationalVersion
    Public ReadOnly CleLicence As String = "HKEY_CURRENT_USER\Software\AltaFen\" & Produit

    ''' <summary>Empties the program's registry keys. The test command gives the tests a HOME of
    ''' their own, where Mono keeps the registry; any other HOME is refused.</summary>
    Sub ViderRegistre()
        Assert.StartsWith(IO.Path.GetTempPath().TrimEnd("/"c), Environment.GetEnvironmentVariable("HOME"))
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\MS\" & ModuleLicence.SoftKey, False)
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\AltaFen", False)
    End Sub

    ''' <summary>Runs the action and gives back the text of each message box it shows; each box
    ''' is answered No (or closed, where it has no No button).</summary>
    Function Messages(ByVal action As Action) As List(Of String)
        Dim textes As New List(Of String)
        Dim minuterie As New Timer With {.Interval = 100}
        AddHandler minuterie.Tick, Sub()
                                       For Each f As Form In Application.OpenForms
                                           Dim champ As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                           If f.Modal AndAlso champ IsNot Nothing Then
                                               textes.Add(champ.GetValue(f))
                                               f.DialogResult = DialogResult.No
                                               Exit For
                                           End If
                                       Next
                                   End Sub
        minuterie.Start()
        Try
            action()
        Finally
            minuterie.Dispose()
        End Try
        Return textes
    End Function

    ''' <summary>A trial start on an empty registry: Form1's Load runs the licence check.</summary>
    Sub DemarrageEssai()
        ViderRegistre()
        Assert.Empty(Messages(Sub() Forms.Form1.Show()))
    End Sub

    ''' <summary>A click on a control that has no PerformClick.</summary>
    Sub Cliquer(ByVal controle As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(controle, {EventArgs.Empty})
    End Sub

    ''' <summary>Disposes the forms the program opened. Dispose raises no FormClosing, so a
    ''' FormLicence left at the end of the trial does not end the test run.</summary>
    Sub FermerFormulaires()
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            f.Dispose()
        Next
    End Sub

    ''' <summary>Starts the stand-in, serving the program's update file, makes it the proxy,
    ''' runs the action and gives back the requests that the stand-in logged. The action gets
    ''' a Sub that puts the version to serve in the file.</summary>
    Function AvecServeur(ByVal action As Action(Of Action(Of String))) As String
        Dim dossier As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(dossier & "/update")
        Dim servir As Action(Of String) = Sub(version) IO.File.WriteAllText(dossier & "/update/" & Produit & ".txt", version)
        Dim ecoute As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ecoute.Start()
        Dim port As Integer = CType(ecoute.LocalEndpoint, Net.IPEndPoint).Port
        ecoute.Stop()
        Dim script As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/update_server.py")
        Dim serveur As Process = Process.Start(New ProcessStartInfo("python3", "-u " & script & " " & port & " " & dossier) With {.UseShellExecute = False, .RedirectStandardError = True})
        Try
            For essai As Integer = 1 To 50
                Try
                    Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
                    End Using
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & port)
            action(servir)
        Finally
            serveur.Kill()
        End Try
        Return serveur.StandardError.ReadToEnd()
    End Function
End Module
