Namespace KassenbuchII
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWzrdMonatsabschluss
    Inherits DevExpress.XtraEditors.XtraForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMonatsabschluss = New DevExpress.XtraEditors.LabelControl()
        Me.lblHinweis = New DevExpress.XtraEditors.LabelControl()
        Me.btnAbschließen = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAbbrechen = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'lblMonatsabschluss
        '
        Me.lblMonatsabschluss.Location = New System.Drawing.Point(12, 12)
        Me.lblMonatsabschluss.Name = "lblMonatsabschluss"
        '
        'lblHinweis
        '
        Me.lblHinweis.Location = New System.Drawing.Point(12, 85)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Text = "Die Belege des abgeschlossenen Monats können nicht mehr geändert werden," & vbCrLf & "bis der Abschluss rückgängig gemacht wird."
        '
        'btnAbschließen
        '
        Me.btnAbschließen.Location = New System.Drawing.Point(262, 130)
        Me.btnAbschließen.Name = "btnAbschließen"
        Me.btnAbschließen.Size = New System.Drawing.Size(85, 25)
        Me.btnAbschließen.TabIndex = 0
        Me.btnAbschließen.Text = "Abschließen"
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(353, 130)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(79, 25)
        Me.btnAbbrechen.TabIndex = 1
        Me.btnAbbrechen.Text = "Abbrechen"
        '
        'frmWzrdMonatsabschluss
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(444, 167)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.Controls.Add(Me.btnAbschließen)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.lblMonatsabschluss)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWzrdMonatsabschluss"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Assistent für den Monatsabschluss"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblMonatsabschluss As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblHinweis As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnAbschließen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAbbrechen As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
