Public Class MiseAJourTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        FermerFormulaires()
    End Sub

    <Fact>
    Sub MenuMiseAJour_DitAJourOuProposeLeTelechargement()
        Dim menu As ToolStripMenuItem = Forms.Form1.TSMenuItemMiseAJour
        Dim textes As List(Of String) = Nothing
        AvecServeur(VersionProduit, Sub() textes = Messages(Sub() menu.PerformClick()))
        Assert.Equal({"The program is updated."}, textes)
        ' Answered No: no web page is opened, so no other message follows.
        AvecServeur("9.9.9", Sub() textes = Messages(Sub() menu.PerformClick()))
        Assert.Equal({"An update is available. Do you want to download it?"}, textes)
    End Sub

    <Fact>
    Sub Demarrage_VerifieEnSilence()
        ViderRegistre()
        Dim textes As List(Of String) = Nothing
        Dim journal As String = AvecServeur(VersionProduit, Sub() textes = Messages(Sub() Forms.Form1.Show()))
        Assert.Empty(textes)
        Assert.Contains("GET http://downloads.example/update/" & Produit & ".txt", journal)
        Assert.False(ModuleUpdate.AutoUpdate)
    End Sub
End Class
