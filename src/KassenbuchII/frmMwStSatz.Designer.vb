Namespace KassenbuchII
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMwStSatz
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
        Me.lblcmbAlterSatz = New DevExpress.XtraEditors.LabelControl()
        Me.cmbAlterSatz = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblcmbNeuerSatz = New DevExpress.XtraEditors.LabelControl()
        Me.cmbNeuerSatz = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAbbrechen = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'lblcmbAlterSatz
        '
        Me.lblcmbAlterSatz.Location = New System.Drawing.Point(12, 18)
        Me.lblcmbAlterSatz.Name = "lblcmbAlterSatz"
        Me.lblcmbAlterSatz.Text = "Bisheriger MwSt-Satz"
        '
        'cmbAlterSatz
        '
        Me.cmbAlterSatz.Location = New System.Drawing.Point(130, 15)
        Me.cmbAlterSatz.Name = "cmbAlterSatz"
        Me.cmbAlterSatz.Size = New System.Drawing.Size(158, 22)
        Me.cmbAlterSatz.TabIndex = 0
        '
        'lblcmbNeuerSatz
        '
        Me.lblcmbNeuerSatz.Location = New System.Drawing.Point(12, 50)
        Me.lblcmbNeuerSatz.Name = "lblcmbNeuerSatz"
        Me.lblcmbNeuerSatz.Text = "Neuer MwSt-Satz"
        '
        'cmbNeuerSatz
        '
        Me.cmbNeuerSatz.Location = New System.Drawing.Point(130, 47)
        Me.cmbNeuerSatz.Name = "cmbNeuerSatz"
        Me.cmbNeuerSatz.Size = New System.Drawing.Size(158, 22)
        Me.cmbNeuerSatz.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(125, 83)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(213, 83)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(75, 25)
        Me.btnAbbrechen.TabIndex = 3
        Me.btnAbbrechen.Text = "Abbrechen"
        '
        'frmMwStSatz
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(300, 120)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cmbAlterSatz)
        Me.Controls.Add(Me.lblcmbAlterSatz)
        Me.Controls.Add(Me.cmbNeuerSatz)
        Me.Controls.Add(Me.lblcmbNeuerSatz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMwStSatz"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MwSt-Satz aktualisieren"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblcmbAlterSatz As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbAlterSatz As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblcmbNeuerSatz As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbNeuerSatz As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAbbrechen As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
