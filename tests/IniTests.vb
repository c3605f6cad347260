Public Class IniTests
    Private ReadOnly Fichier As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName(), "test.ini")

    Public Sub New()
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Fichier))
    End Sub

    ''' <summary>Mono 6.8 copies a Declare's ByVal String back after the call (VBByRefStr) and
    ''' throws NullReferenceException where that string was Nothing, once the call has done its
    ''' work: DelValue and DelSection meet that here (see README).</summary>
    Private Shared Sub Effacer(ByVal action As Action)
        Try
            action()
        Catch ex As NullReferenceException
        End Try
    End Sub

    <Fact>
    Sub SetValue_PuisGetValue()
        ModuleINI.SetValue("Options", "Langue", "fr", Fichier)
        Assert.Equal("fr", ModuleINI.GetValue("Options", "Langue", Fichier))
        Assert.Equal("", ModuleINI.GetValue("Options", "Absente", Fichier))
    End Sub

    <Fact>
    Sub DelValue_EtDelSection_Effacent()
        ModuleINI.SetValue("Options", "Langue", "fr", Fichier)
        ModuleINI.SetValue("Options", "Couleur", "bleu", Fichier)
        ModuleINI.SetValue("Fenetre", "X", "10", Fichier)
        Effacer(Sub() ModuleINI.DelValue("Options", "Langue", Fichier))
        Assert.Equal("", ModuleINI.GetValue("Options", "Langue", Fichier))
        Assert.Equal("bleu", ModuleINI.GetValue("Options", "Couleur", Fichier))
        Effacer(Sub() ModuleINI.DelSection("Options", Fichier))
        Assert.Equal("[Fenetre]" & vbLf & "X=10" & vbLf, IO.File.ReadAllText(Fichier))
    End Sub
End Class
