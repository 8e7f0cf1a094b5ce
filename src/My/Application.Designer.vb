Option Strict On
Option Explicit On


Namespace My

    'HINWEIS: Diese Datei ergänzt das vom Compiler erzeugte My.MyApplication (MyType WindowsForms)
    'um den Start: Hauptformular ist die Standardinstanz Form1, My.Settings werden beim Beenden gespeichert.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.KassenbuchII.Form1
        End Sub
    End Class
End Namespace
