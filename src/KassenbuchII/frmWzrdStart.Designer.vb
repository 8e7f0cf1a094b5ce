Namespace KassenbuchII
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWzrdStart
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
        Me.lblWillkommen = New DevExpress.XtraEditors.LabelControl()
        Me.lblName = New DevExpress.XtraEditors.LabelControl()
        Me.txtName = New DevExpress.XtraEditors.TextEdit()
        Me.lblStrasse = New DevExpress.XtraEditors.LabelControl()
        Me.txtStrasse = New DevExpress.XtraEditors.TextEdit()
        Me.lblOrt = New DevExpress.XtraEditors.LabelControl()
        Me.txtOrt = New DevExpress.XtraEditors.TextEdit()
        Me.lblGF = New DevExpress.XtraEditors.LabelControl()
        Me.txtGF = New DevExpress.XtraEditors.TextEdit()
        Me.lblSteuerNr = New DevExpress.XtraEditors.LabelControl()
        Me.txtSteuerNr = New DevExpress.XtraEditors.TextEdit()
        Me.lblUmstID = New DevExpress.XtraEditors.LabelControl()
        Me.txtUmstID = New DevExpress.XtraEditors.TextEdit()
        Me.lblTelefon = New DevExpress.XtraEditors.LabelControl()
        Me.txtTelefon = New DevExpress.XtraEditors.TextEdit()
        Me.lblPflichtfelder = New DevExpress.XtraEditors.LabelControl()
        Me.btnFertigstellen = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAbbrechen = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'lblWillkommen
        '
        Me.lblWillkommen.Location = New System.Drawing.Point(12, 12)
        Me.lblWillkommen.Name = "lblWillkommen"
        Me.lblWillkommen.Text = "Willkommen beim WELVALIX-Kassenbuch©." & vbCrLf & "Bitte tragen Sie vor der ersten Buchung die Daten Ihres Unternehmens ein." & vbCrLf & "Sie erscheinen in der Statusleiste und auf den Berichten."
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(12, 73)
        Me.lblName.Name = "lblName"
        Me.lblName.Text = "Firmierung *"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(160, 70)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(300, 22)
        Me.txtName.TabIndex = 0
        '
        'lblStrasse
        '
        Me.lblStrasse.Location = New System.Drawing.Point(12, 105)
        Me.lblStrasse.Name = "lblStrasse"
        Me.lblStrasse.Text = "Straße, Hausnummer *"
        '
        'txtStrasse
        '
        Me.txtStrasse.Location = New System.Drawing.Point(160, 102)
        Me.txtStrasse.Name = "txtStrasse"
        Me.txtStrasse.Size = New System.Drawing.Size(300, 22)
        Me.txtStrasse.TabIndex = 1
        '
        'lblOrt
        '
        Me.lblOrt.Location = New System.Drawing.Point(12, 137)
        Me.lblOrt.Name = "lblOrt"
        Me.lblOrt.Text = "PLZ, Ort *"
        '
        'txtOrt
        '
        Me.txtOrt.Location = New System.Drawing.Point(160, 134)
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.Size = New System.Drawing.Size(300, 22)
        Me.txtOrt.TabIndex = 2
        '
        'lblGF
        '
        Me.lblGF.Location = New System.Drawing.Point(12, 169)
        Me.lblGF.Name = "lblGF"
        Me.lblGF.Text = "Geschäftsführer"
        '
        'txtGF
        '
        Me.txtGF.Location = New System.Drawing.Point(160, 166)
        Me.txtGF.Name = "txtGF"
        Me.txtGF.Size = New System.Drawing.Size(300, 22)
        Me.txtGF.TabIndex = 3
        '
        'lblSteuerNr
        '
        Me.lblSteuerNr.Location = New System.Drawing.Point(12, 201)
        Me.lblSteuerNr.Name = "lblSteuerNr"
        Me.lblSteuerNr.Text = "Steuernummer *"
        '
        'txtSteuerNr
        '
        Me.txtSteuerNr.Location = New System.Drawing.Point(160, 198)
        Me.txtSteuerNr.Name = "txtSteuerNr"
        Me.txtSteuerNr.Size = New System.Drawing.Size(300, 22)
        Me.txtSteuerNr.TabIndex = 4
        '
        'lblUmstID
        '
        Me.lblUmstID.Location = New System.Drawing.Point(12, 233)
        Me.lblUmstID.Name = "lblUmstID"
        Me.lblUmstID.Text = "Umsatzsteuer-ID *"
        '
        'txtUmstID
        '
        Me.txtUmstID.Location = New System.Drawing.Point(160, 230)
        Me.txtUmstID.Name = "txtUmstID"
        Me.txtUmstID.Size = New System.Drawing.Size(300, 22)
        Me.txtUmstID.TabIndex = 5
        '
        'lblTelefon
        '
        Me.lblTelefon.Location = New System.Drawing.Point(12, 265)
        Me.lblTelefon.Name = "lblTelefon"
        Me.lblTelefon.Text = "Telefon"
        '
        'txtTelefon
        '
        Me.txtTelefon.Location = New System.Drawing.Point(160, 262)
        Me.txtTelefon.Name = "txtTelefon"
        Me.txtTelefon.Size = New System.Drawing.Size(300, 22)
        Me.txtTelefon.TabIndex = 6
        '
        'lblPflichtfelder
        '
        Me.lblPflichtfelder.Location = New System.Drawing.Point(12, 301)
        Me.lblPflichtfelder.Name = "lblPflichtfelder"
        Me.lblPflichtfelder.Text = "* Pflichtfeld"
        '
        'btnFertigstellen
        '
        Me.btnFertigstellen.Location = New System.Drawing.Point(290, 298)
        Me.btnFertigstellen.Name = "btnFertigstellen"
        Me.btnFertigstellen.Size = New System.Drawing.Size(85, 25)
        Me.btnFertigstellen.TabIndex = 7
        Me.btnFertigstellen.Text = "Fertigstellen"
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(381, 298)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(79, 25)
        Me.btnAbbrechen.TabIndex = 8
        Me.btnAbbrechen.Text = "Abbrechen"
        '
        'frmWzrdStart
        '
        Me.AcceptButton = Me.btnFertigstellen
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(472, 335)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.Controls.Add(Me.btnFertigstellen)
        Me.Controls.Add(Me.lblPflichtfelder)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtStrasse)
        Me.Controls.Add(Me.lblStrasse)
        Me.Controls.Add(Me.txtOrt)
        Me.Controls.Add(Me.lblOrt)
        Me.Controls.Add(Me.txtGF)
        Me.Controls.Add(Me.lblGF)
        Me.Controls.Add(Me.txtSteuerNr)
        Me.Controls.Add(Me.lblSteuerNr)
        Me.Controls.Add(Me.txtUmstID)
        Me.Controls.Add(Me.lblUmstID)
        Me.Controls.Add(Me.txtTelefon)
        Me.Controls.Add(Me.lblTelefon)
        Me.Controls.Add(Me.lblWillkommen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWzrdStart"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Assistent für den ersten Start"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblWillkommen As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblStrasse As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtStrasse As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblOrt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtOrt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblGF As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtGF As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblSteuerNr As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSteuerNr As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblUmstID As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtUmstID As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblTelefon As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTelefon As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPflichtfelder As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnFertigstellen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAbbrechen As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
