Namespace KassenbuchII
''' <summary>
''' Über das Kassenbuch: Produkt, Version (Form1.getProductVersion) und ob die Testversion läuft.
''' </summary>
Public Class frmÜberKB

    Private Sub frmÜberKB_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim gd As Geschäftsdaten = Form1._CurrGDaten
        lblVersion.Text = String.Format("Version: {0}", Form1.getProductVersion)
        lblLizenz.Text = If(gd Is Nothing OrElse gd.isTestversion, "Testversion", String.Format("Lizenziert für: {0}", gd.Name))
    End Sub
End Class
End Namespace
