''' <summary>
''' Shows the Num Lock and Caps Lock states as two tray icons and serves the tray menu. Load hooks
''' icon disposal to process exit, runs the licence check, sets both icons, then makes a silent
''' update check by setting AutoUpdate before MiseAJour. TimerClavier keeps the icons current
''' through ActualiserIcones. The menu opens FormLicence owned by this form, reruns the update check
''' with its messages, or closes the form.
''' </summary>
Public Class Form1
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Mono does not add a NotifyIcon to components, and one left to the finalizer blocks the exit.
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf LibererIcones
        ModuleLicence.Verification()
        ActualiserIcones()
        'Vérification silencieuse des mises à jour au démarrage.
        AutoUpdate = True
        MiseAJour()
    End Sub

    Private Sub ActualiserIcones()
        ' Each icon is reassigned on every tick, whether or not its key has changed.
        If My.Computer.Keyboard.NumLock Then NotifyIconNumLock.Icon = My.Resources.Key_1_On Else NotifyIconNumLock.Icon = My.Resources.Key_1_Off
        If My.Computer.Keyboard.CapsLock Then NotifyIconCapsLock.Icon = My.Resources.Key_A_On Else NotifyIconCapsLock.Icon = My.Resources.Key_A_Off
    End Sub

    Private Sub TimerClavier_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerClavier.Tick
        ActualiserIcones()
    End Sub

    Private Sub TSMenuItemEnregistrement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemEnregistrement.Click
        FormLicence.Show(Me)
    End Sub

    Private Sub TSMenuItemMiseAJour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemMiseAJour.Click
        MiseAJour()
    End Sub

    Private Sub LibererIcones(ByVal sender As Object, ByVal e As System.EventArgs)
        NotifyIconNumLock.Dispose()
        NotifyIconCapsLock.Dispose()
    End Sub

    Private Sub TSMenuItemQuitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemQuitter.Click
        Me.Close()
    End Sub
End Class
