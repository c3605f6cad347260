''' <summary>
''' Checks that the timer, and not only Load, keeps each tray icon matching its key. After a trial
''' start both icons are cleared and messages are pumped for a second; each icon is then compared
''' with the resource that the current key state selects.
''' </summary>
Public Class IndicateurTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        FermerFormulaires()
    End Sub

    Private Shared Function Couleur(ByVal icone As Icon) As Color
        Return icone.ToBitmap().GetPixel(8, 8)
    End Function

    <Fact>
    Sub Minuterie_MontreLEtatDeChaqueTouche()
        DemarrageEssai()
        Dim fenetre As Form1 = Forms.Form1
        ' Once the icons are cleared, only a TimerClavier tick can set them again during the wait.
        fenetre.NotifyIconNumLock.Icon = Nothing
        fenetre.NotifyIconCapsLock.Icon = Nothing
        Dim fin As Date = Now.AddSeconds(1)
        Do While Now < fin
            Application.DoEvents()
        Loop
        Dim clavier As New Microsoft.VisualBasic.Devices.Keyboard
        Assert.Equal(Couleur(If(clavier.NumLock, Global.VisualKeys.My.Resources.Key_1_On, Global.VisualKeys.My.Resources.Key_1_Off)), Couleur(fenetre.NotifyIconNumLock.Icon))
        Assert.Equal(Couleur(If(clavier.CapsLock, Global.VisualKeys.My.Resources.Key_A_On, Global.VisualKeys.My.Resources.Key_A_Off)), Couleur(fenetre.NotifyIconCapsLock.Icon))
    End Sub
End Class
