Namespace KassenbuchII
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKBLöschen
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
        Me.lblKassenbuch = New DevExpress.XtraEditors.LabelControl()
        Me.cmbKassenbuch = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnLöschen = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAbbrechen = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'lblKassenbuch
        '
        Me.lblKassenbuch.Location = New System.Drawing.Point(12, 15)
        Me.lblKassenbuch.Name = "lblKassenbuch"
        Me.lblKassenbuch.Text = "Welches Kassenbuch möchten Sie löschen?" & vbCrLf & "Nur ein Kassenbuch ohne Belege kann gelöscht werden."
        '
        'cmbKassenbuch
        '
        Me.cmbKassenbuch.Location = New System.Drawing.Point(12, 55)
        Me.cmbKassenbuch.Name = "cmbKassenbuch"
        Me.cmbKassenbuch.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbKassenbuch.Size = New System.Drawing.Size(296, 22)
        Me.cmbKassenbuch.TabIndex = 0
        '
        'btnLöschen
        '
        Me.btnLöschen.Location = New System.Drawing.Point(152, 92)
        Me.btnLöschen.Name = "btnLöschen"
        Me.btnLöschen.Size = New System.Drawing.Size(75, 25)
        Me.btnLöschen.TabIndex = 1
        Me.btnLöschen.Text = "Löschen"
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(233, 92)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(75, 25)
        Me.btnAbbrechen.TabIndex = 2
        Me.btnAbbrechen.Text = "Abbrechen"
        '
        'frmKBLöschen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(320, 129)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.Controls.Add(Me.btnLöschen)
        Me.Controls.Add(Me.cmbKassenbuch)
        Me.Controls.Add(Me.lblKassenbuch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKBLöschen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kassenbuch löschen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblKassenbuch As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbKassenbuch As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnLöschen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAbbrechen As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
