''' <summary>
''' Checks for a newer release by fetching a text file named after the product and comparing its
''' whole content with Application.ProductVersion. On a mismatch, it asks the user and opens the
''' SiteWeb page. AutoUpdate marks a check the caller started on its own: it silences the
''' no-connection, up-to-date and error messages, though not the update prompt. MiseAJour resets
''' AutoUpdate to False at the end, so the next check reports normally.
''' </summary>
Module ModuleUpdate
    Public AutoUpdate As Boolean = False
    Public SiteWeb As String = "http://downloads.example/en"

    Sub MiseAJour()
        Try
            Dim Sortie As String = ""

            If IsWebConneted(Sortie) = False Then
                If AutoUpdate = True Then Exit Try
                MsgBox("You are not connected to the Internet.", MsgBoxStyle.Exclamation)
                Exit Try
            End If

            Dim req As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create("http://downloads.example/update/" + Application.ProductName + ".txt")
            ' envoi de la requête HTTP avec réception de la réponse
            Dim rep As System.Net.HttpWebResponse = req.GetResponse()
            ' récupération du retour dans un stream
            Dim retour As New System.IO.StreamReader(rep.GetResponseStream)
            ' lecture du retour
            Dim resultat As String = retour.ReadToEnd()
            retour.Close()
            rep.Close()

            ' The entire response text is compared, so any extra whitespace or line break counts
            ' as a different version and brings up the prompt.
            If resultat = Application.ProductVersion Then
                If AutoUpdate = False Then MsgBox("The program is updated.", MsgBoxStyle.Information)
            Else
                If MsgBox("An update is available. Do you want to download it?", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    System.Diagnostics.Process.Start(SiteWeb)
                End If
            End If
        Catch ex As Exception
            If AutoUpdate = False Then MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        AutoUpdate = False
    End Sub

    Function IsWebConneted(ByRef Sortie As String) As Boolean
        Return My.Computer.Network.IsAvailable
    End Function


End Module
