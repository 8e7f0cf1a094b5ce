Namespace KassenbuchII
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWzrdLizenz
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
        Me.lblEinleitung = New DevExpress.XtraEditors.LabelControl()
        Me.lblStatus = New DevExpress.XtraEditors.LabelControl()
        Me.lblName = New DevExpress.XtraEditors.LabelControl()
        Me.txtName = New DevExpress.XtraEditors.TextEdit()
        Me.lblLizenz = New DevExpress.XtraEditors.LabelControl()
        Me.txtLizenz = New DevExpress.XtraEditors.TextEdit()
        Me.btnPrüfen = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAbbrechen = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'lblEinleitung
        '
        Me.lblEinleitung.Location = New System.Drawing.Point(12, 12)
        Me.lblEinleitung.Name = "lblEinleitung"
        Me.lblEinleitung.Text = "Geben Sie die Firmierung und den Lizenzschlüssel ein, die Sie mit Ihrer Lizenz erhalten haben." & vbCrLf & "Der Schlüssel wird beim Lizenzserver geprüft."
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 50)
        Me.lblStatus.Name = "lblStatus"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(12, 83)
        Me.lblName.Name = "lblName"
        Me.lblName.Text = "Firmierung"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(130, 80)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(400, 22)
        Me.txtName.TabIndex = 0
        '
        'lblLizenz
        '
        Me.lblLizenz.Location = New System.Drawing.Point(12, 115)
        Me.lblLizenz.Name = "lblLizenz"
        Me.lblLizenz.Text = "Lizenzschlüssel"
        '
        'txtLizenz
        '
        Me.txtLizenz.Location = New System.Drawing.Point(130, 112)
        Me.txtLizenz.Name = "txtLizenz"
        Me.txtLizenz.Size = New System.Drawing.Size(400, 22)
        Me.txtLizenz.TabIndex = 1
        '
        'btnPrüfen
        '
        Me.btnPrüfen.Location = New System.Drawing.Point(360, 148)
        Me.btnPrüfen.Name = "btnPrüfen"
        Me.btnPrüfen.Size = New System.Drawing.Size(85, 25)
        Me.btnPrüfen.TabIndex = 2
        Me.btnPrüfen.Text = "Lizenzieren"
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(451, 148)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(79, 25)
        Me.btnAbbrechen.TabIndex = 3
        Me.btnAbbrechen.Text = "Abbrechen"
        '
        'frmWzrdLizenz
        '
        Me.AcceptButton = Me.btnPrüfen
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(542, 185)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.Controls.Add(Me.btnPrüfen)
        Me.Controls.Add(Me.txtLizenz)
        Me.Controls.Add(Me.lblLizenz)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblEinleitung)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWzrdLizenz"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Assistent zur Lizenzierung"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblEinleitung As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLizenz As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtLizenz As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnPrüfen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAbbrechen As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
