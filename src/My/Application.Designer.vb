Option Strict On
Option Explicit On


Namespace My

    'The start: the application framework creates frmMain and saves My.Settings on shutdown.
    Partial Friend Class MyApplication

        Public Sub New()
            Me.SaveMySettingsOnExit = True
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.keşşaf.frmMain
        End Sub
    End Class
End Namespace
