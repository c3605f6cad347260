''' <summary>
''' Runs the update check against a local HTTP server, set as the default web proxy, which serves
''' the text of the update file. From the menu, the check says the program is updated when the
''' served text equals the product's informational version and offers a download otherwise. At
''' start-up it requests the same file, shows nothing, and leaves AutoUpdate False.
''' </summary>
Public Class MiseAJourTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        FermerFormulaires()
    End Sub

    <Fact>
    Sub MenuMiseAJour_DitAJourOuProposeLeTelechargement()
        Dim menu As ToolStripMenuItem = Forms.Form1.TSMenuItemMiseAJour
        AvecServeur(Sub(servir)
                        servir(VersionProduit)
                        Assert.Equal({"The program is updated."}, Messages(Sub() menu.PerformClick()))
                        ' Answered No: no web page is opened, so no other message follows.
                        servir("9.9.9")
                        Assert.Equal({"An update is available. Do you want to download it?"}, Messages(Sub() menu.PerformClick()))
                        ' A third check still gets an answer: each one gives its connection back.
                        servir(VersionProduit)
                        Assert.Equal({"The program is updated."}, Messages(Sub() menu.PerformClick()))
                    End Sub)
    End Sub

    <Fact>
    Sub Demarrage_VerifieEnSilence()
        ViderRegistre()
        Dim textes As List(Of String) = Nothing
        Dim journal As String = AvecServeur(Sub(servir)
                                                servir(VersionProduit)
                                                textes = Messages(Sub() Forms.Form1.Show())
                                            End Sub)
        Assert.Empty(textes)
        ' Through a proxy the request line carries the full address, so the log names the
        ' requested file.
        Assert.Contains("GET http://downloads.example/update/" & Produit & ".txt", journal)
        Assert.False(ModuleUpdate.AutoUpdate)
    End Sub
End Class
