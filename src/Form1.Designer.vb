<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMenuItemEnregistrement = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMenuItemMiseAJour = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMenuItemQuitter = New System.Windows.Forms.ToolStripMenuItem
        Me.NotifyIconNumLock = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.NotifyIconCapsLock = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TimerClavier = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMenuItemEnregistrement, Me.TSMenuItemMiseAJour, Me.TSMenuItemQuitter})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        'TSMenuItemEnregistrement
        '
        Me.TSMenuItemEnregistrement.Name = "TSMenuItemEnregistrement"
        Me.TSMenuItemEnregistrement.Text = "Register"
        '
        'TSMenuItemMiseAJour
        '
        Me.TSMenuItemMiseAJour.Name = "TSMenuItemMiseAJour"
        Me.TSMenuItemMiseAJour.Text = "Check for updates"
        '
        'TSMenuItemQuitter
        '
        Me.TSMenuItemQuitter.Name = "TSMenuItemQuitter"
        Me.TSMenuItemQuitter.Text = "Quit"
        '
        'NotifyIconNumLock
        '
        Me.NotifyIconNumLock.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIconNumLock.Text = "Num Lock"
        Me.NotifyIconNumLock.Visible = True
        '
        'NotifyIconCapsLock
        '
        Me.NotifyIconCapsLock.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIconCapsLock.Text = "Caps Lock"
        Me.NotifyIconCapsLock.Visible = True
        '
        'TimerClavier
        '
        Me.TimerClavier.Enabled = True
        Me.TimerClavier.Interval = 200
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 62)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Name = "Form1"
        Me.ShowInTaskbar = False
        Me.Text = "VisualKeys"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMenuItemEnregistrement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMenuItemMiseAJour As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMenuItemQuitter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotifyIconNumLock As System.Windows.Forms.NotifyIcon
    Friend WithEvents NotifyIconCapsLock As System.Windows.Forms.NotifyIcon
    Friend WithEvents TimerClavier As System.Windows.Forms.Timer
End Class
