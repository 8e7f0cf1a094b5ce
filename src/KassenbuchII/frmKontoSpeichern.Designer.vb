Namespace KassenbuchII
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKontoSpeichern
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
        Me.lblBezeichnung = New DevExpress.XtraEditors.LabelControl()
        Me.txtBezeichnung = New DevExpress.XtraEditors.TextEdit()
        Me.lblMwStSatz = New DevExpress.XtraEditors.LabelControl()
        Me.cmbMwStSatz = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblBuchungskontoNr = New DevExpress.XtraEditors.LabelControl()
        Me.txtBuchungskontoNr = New DevExpress.XtraEditors.TextEdit()
        Me.lblKStName = New DevExpress.XtraEditors.LabelControl()
        Me.glkKStName = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.lblKStIDNummer = New DevExpress.XtraEditors.LabelControl()
        Me.glkKStIDNummer = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.btnSpeichern = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAbbrechen = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'lblBezeichnung
        '
        Me.lblBezeichnung.Location = New System.Drawing.Point(12, 18)
        Me.lblBezeichnung.Name = "lblBezeichnung"
        Me.lblBezeichnung.Text = "Bezeichnung"
        '
        'txtBezeichnung
        '
        Me.txtBezeichnung.Location = New System.Drawing.Point(150, 15)
        Me.txtBezeichnung.Name = "txtBezeichnung"
        Me.txtBezeichnung.Size = New System.Drawing.Size(220, 22)
        Me.txtBezeichnung.TabIndex = 0
        '
        'lblMwStSatz
        '
        Me.lblMwStSatz.Location = New System.Drawing.Point(12, 50)
        Me.lblMwStSatz.Name = "lblMwStSatz"
        Me.lblMwStSatz.Text = "MwSt-Satz (in %)"
        '
        'cmbMwStSatz
        '
        Me.cmbMwStSatz.Location = New System.Drawing.Point(150, 47)
        Me.cmbMwStSatz.Name = "cmbMwStSatz"
        Me.cmbMwStSatz.Size = New System.Drawing.Size(220, 22)
        Me.cmbMwStSatz.TabIndex = 1
        '
        'lblBuchungskontoNr
        '
        Me.lblBuchungskontoNr.Location = New System.Drawing.Point(12, 82)
        Me.lblBuchungskontoNr.Name = "lblBuchungskontoNr"
        Me.lblBuchungskontoNr.Text = "Buchungskonto-Nr."
        '
        'txtBuchungskontoNr
        '
        Me.txtBuchungskontoNr.Location = New System.Drawing.Point(150, 79)
        Me.txtBuchungskontoNr.Name = "txtBuchungskontoNr"
        Me.txtBuchungskontoNr.Size = New System.Drawing.Size(220, 22)
        Me.txtBuchungskontoNr.TabIndex = 2
        '
        'lblKStName
        '
        Me.lblKStName.Location = New System.Drawing.Point(12, 114)
        Me.lblKStName.Name = "lblKStName"
        Me.lblKStName.Text = "Name der Kostenstelle"
        '
        'glkKStName
        '
        Me.glkKStName.Location = New System.Drawing.Point(150, 111)
        Me.glkKStName.Name = "glkKStName"
        Me.glkKStName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glkKStName.Size = New System.Drawing.Size(220, 22)
        Me.glkKStName.TabIndex = 3
        '
        'lblKStIDNummer
        '
        Me.lblKStIDNummer.Location = New System.Drawing.Point(12, 146)
        Me.lblKStIDNummer.Name = "lblKStIDNummer"
        Me.lblKStIDNummer.Text = "Nummer der Kostenstelle"
        '
        'glkKStIDNummer
        '
        Me.glkKStIDNummer.Location = New System.Drawing.Point(150, 143)
        Me.glkKStIDNummer.Name = "glkKStIDNummer"
        Me.glkKStIDNummer.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glkKStIDNummer.Size = New System.Drawing.Size(220, 22)
        Me.glkKStIDNummer.TabIndex = 4
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Location = New System.Drawing.Point(214, 178)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 25)
        Me.btnSpeichern.TabIndex = 5
        Me.btnSpeichern.Text = "Speichern"
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(295, 178)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(75, 25)
        Me.btnAbbrechen.TabIndex = 6
        Me.btnAbbrechen.Text = "Abbrechen"
        '
        'frmKontoSpeichern
        '
        Me.AcceptButton = Me.btnSpeichern
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(382, 215)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.glkKStIDNummer)
        Me.Controls.Add(Me.lblKStIDNummer)
        Me.Controls.Add(Me.glkKStName)
        Me.Controls.Add(Me.lblKStName)
        Me.Controls.Add(Me.txtBuchungskontoNr)
        Me.Controls.Add(Me.lblBuchungskontoNr)
        Me.Controls.Add(Me.cmbMwStSatz)
        Me.Controls.Add(Me.lblMwStSatz)
        Me.Controls.Add(Me.txtBezeichnung)
        Me.Controls.Add(Me.lblBezeichnung)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKontoSpeichern"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Buchungskonto"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblBezeichnung As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBezeichnung As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblMwStSatz As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbMwStSatz As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblBuchungskontoNr As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBuchungskontoNr As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblKStName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents glkKStName As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents lblKStIDNummer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents glkKStIDNummer As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents btnSpeichern As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAbbrechen As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
