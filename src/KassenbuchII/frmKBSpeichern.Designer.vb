Namespace KassenbuchII
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKBSpeichern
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
        Me.lblName = New DevExpress.XtraEditors.LabelControl()
        Me.txtName = New DevExpress.XtraEditors.TextEdit()
        Me.lblAnfangsdatum = New DevExpress.XtraEditors.LabelControl()
        Me.dteAnfangsdatum = New DevExpress.XtraEditors.DateEdit()
        Me.lblEnddatum = New DevExpress.XtraEditors.LabelControl()
        Me.dteEnddatum = New DevExpress.XtraEditors.DateEdit()
        Me.lblAnfangsbestand = New DevExpress.XtraEditors.LabelControl()
        Me.spnAnfangsbestand = New DevExpress.XtraEditors.SpinEdit()
        Me.lblErsteBelegnummer = New DevExpress.XtraEditors.LabelControl()
        Me.txtErsteBelegnummer = New DevExpress.XtraEditors.TextEdit()
        Me.lblBelegformat = New DevExpress.XtraEditors.LabelControl()
        Me.cmbBelegformat = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblBeispiel = New DevExpress.XtraEditors.LabelControl()
        Me.lblBelegformatSample = New DevExpress.XtraEditors.LabelControl()
        Me.btnSpeichern = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAbbrechen = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(12, 18)
        Me.lblName.Name = "lblName"
        Me.lblName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(150, 15)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(220, 22)
        Me.txtName.TabIndex = 0
        '
        'lblAnfangsdatum
        '
        Me.lblAnfangsdatum.Location = New System.Drawing.Point(12, 50)
        Me.lblAnfangsdatum.Name = "lblAnfangsdatum"
        Me.lblAnfangsdatum.Text = "Anfangsdatum"
        '
        'dteAnfangsdatum
        '
        Me.dteAnfangsdatum.Location = New System.Drawing.Point(150, 47)
        Me.dteAnfangsdatum.Name = "dteAnfangsdatum"
        Me.dteAnfangsdatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dteAnfangsdatum.Size = New System.Drawing.Size(220, 22)
        Me.dteAnfangsdatum.TabIndex = 1
        '
        'lblEnddatum
        '
        Me.lblEnddatum.Location = New System.Drawing.Point(12, 82)
        Me.lblEnddatum.Name = "lblEnddatum"
        Me.lblEnddatum.Text = "Enddatum"
        '
        'dteEnddatum
        '
        Me.dteEnddatum.Location = New System.Drawing.Point(150, 79)
        Me.dteEnddatum.Name = "dteEnddatum"
        Me.dteEnddatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dteEnddatum.Size = New System.Drawing.Size(220, 22)
        Me.dteEnddatum.TabIndex = 2
        '
        'lblAnfangsbestand
        '
        Me.lblAnfangsbestand.Location = New System.Drawing.Point(12, 114)
        Me.lblAnfangsbestand.Name = "lblAnfangsbestand"
        Me.lblAnfangsbestand.Text = "Anfangsbestand"
        '
        'spnAnfangsbestand
        '
        Me.spnAnfangsbestand.Location = New System.Drawing.Point(150, 111)
        Me.spnAnfangsbestand.Name = "spnAnfangsbestand"
        Me.spnAnfangsbestand.Size = New System.Drawing.Size(220, 22)
        Me.spnAnfangsbestand.TabIndex = 3
        '
        'lblErsteBelegnummer
        '
        Me.lblErsteBelegnummer.Location = New System.Drawing.Point(12, 146)
        Me.lblErsteBelegnummer.Name = "lblErsteBelegnummer"
        Me.lblErsteBelegnummer.Text = "Erste Belegnummer"
        '
        'txtErsteBelegnummer
        '
        Me.txtErsteBelegnummer.Location = New System.Drawing.Point(150, 143)
        Me.txtErsteBelegnummer.Name = "txtErsteBelegnummer"
        Me.txtErsteBelegnummer.Size = New System.Drawing.Size(220, 22)
        Me.txtErsteBelegnummer.TabIndex = 4
        '
        'lblBelegformat
        '
        Me.lblBelegformat.Location = New System.Drawing.Point(12, 178)
        Me.lblBelegformat.Name = "lblBelegformat"
        Me.lblBelegformat.Text = "Belegnummernformat"
        '
        'cmbBelegformat
        '
        Me.cmbBelegformat.Location = New System.Drawing.Point(150, 175)
        Me.cmbBelegformat.Name = "cmbBelegformat"
        Me.cmbBelegformat.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbBelegformat.Size = New System.Drawing.Size(220, 22)
        Me.cmbBelegformat.TabIndex = 5
        '
        'lblBeispiel
        '
        Me.lblBeispiel.Location = New System.Drawing.Point(12, 210)
        Me.lblBeispiel.Name = "lblBeispiel"
        Me.lblBeispiel.Text = "Beispiel"
        '
        'lblBelegformatSample
        '
        Me.lblBelegformatSample.Location = New System.Drawing.Point(150, 210)
        Me.lblBelegformatSample.Name = "lblBelegformatSample"
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Location = New System.Drawing.Point(214, 240)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 25)
        Me.btnSpeichern.TabIndex = 6
        Me.btnSpeichern.Text = "Speichern"
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(295, 240)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(75, 25)
        Me.btnAbbrechen.TabIndex = 7
        Me.btnAbbrechen.Text = "Abbrechen"
        '
        'frmKBSpeichern
        '
        Me.AcceptButton = Me.btnSpeichern
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(382, 277)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.lblBelegformatSample)
        Me.Controls.Add(Me.lblBeispiel)
        Me.Controls.Add(Me.cmbBelegformat)
        Me.Controls.Add(Me.lblBelegformat)
        Me.Controls.Add(Me.txtErsteBelegnummer)
        Me.Controls.Add(Me.lblErsteBelegnummer)
        Me.Controls.Add(Me.spnAnfangsbestand)
        Me.Controls.Add(Me.lblAnfangsbestand)
        Me.Controls.Add(Me.dteEnddatum)
        Me.Controls.Add(Me.lblEnddatum)
        Me.Controls.Add(Me.dteAnfangsdatum)
        Me.Controls.Add(Me.lblAnfangsdatum)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKBSpeichern"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kassenbuch"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblAnfangsdatum As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dteAnfangsdatum As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lblEnddatum As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dteEnddatum As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lblAnfangsbestand As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spnAnfangsbestand As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblErsteBelegnummer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtErsteBelegnummer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblBelegformat As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbBelegformat As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblBeispiel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblBelegformatSample As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSpeichern As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAbbrechen As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
