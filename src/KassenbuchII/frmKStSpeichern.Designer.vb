Namespace KassenbuchII
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKStSpeichern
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
        Me.lbltxtName = New DevExpress.XtraEditors.LabelControl()
        Me.txtName = New DevExpress.XtraEditors.TextEdit()
        Me.lbltxtIDNummer = New DevExpress.XtraEditors.LabelControl()
        Me.txtIDNummer = New DevExpress.XtraEditors.TextEdit()
        Me.btnSpeichern = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAbbrechen = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'lbltxtName
        '
        Me.lbltxtName.Location = New System.Drawing.Point(12, 18)
        Me.lbltxtName.Name = "lbltxtName"
        Me.lbltxtName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(130, 15)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(158, 22)
        Me.txtName.TabIndex = 0
        '
        'lbltxtIDNummer
        '
        Me.lbltxtIDNummer.Location = New System.Drawing.Point(12, 50)
        Me.lbltxtIDNummer.Name = "lbltxtIDNummer"
        Me.lbltxtIDNummer.Text = "Nummer (max. 20)"
        '
        'txtIDNummer
        '
        Me.txtIDNummer.Location = New System.Drawing.Point(130, 47)
        Me.txtIDNummer.Name = "txtIDNummer"
        Me.txtIDNummer.Size = New System.Drawing.Size(158, 22)
        Me.txtIDNummer.TabIndex = 1
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Location = New System.Drawing.Point(125, 83)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 25)
        Me.btnSpeichern.TabIndex = 2
        Me.btnSpeichern.Text = "Speichern"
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
        'frmKStSpeichern
        '
        Me.AcceptButton = Me.btnSpeichern
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(300, 120)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lbltxtName)
        Me.Controls.Add(Me.txtIDNummer)
        Me.Controls.Add(Me.lbltxtIDNummer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKStSpeichern"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kostenstelle"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbltxtName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbltxtIDNummer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtIDNummer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnSpeichern As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAbbrechen As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
