Imports System.Net
Imports DevExpress.XtraEditors

Namespace KassenbuchII
''' <summary>
''' Assistent zur Lizenzierung: lässt einen Lizenzschlüssel vom Lizenz-Webdienst prüfen und trägt ihn
''' mit der Firmierung ein (Geschäftsdaten.updateFirmierung), wenn der Dienst ihn annimmt. Die
''' Shared-Member ruft auch die Lizenzprüfung beim Start (Form1.checkLicense) aus ihrem Thread auf.
''' Ist das Ergebnis des Dienstes eine Zahl, hat er den Schlüssel abgelehnt (LicenseValidationCode).
''' </summary>
Public Class frmWzrdLizenz

    Friend Enum LicenseValidationCode
        SchlüsselUnbekannt = 1
        AntwortUngültig = 2
    End Enum

    ''' <summary>
    ''' Adresse des Lizenz-Webdienstes: der Platzhalter stubs/Lizenzserver auf diesem Rechner.
    ''' </summary>
    Friend Shared Property WebServiceUrl As String = "http://localhost:8471/Lizenz/Pruefen"

    Friend Shared Function GetKeyHashFor(ByVal key As String) As String
        Return Geschäftsdaten.getSHA1HashData(key)
    End Function

    ''' <summary>
    ''' success ist False, wenn der Dienst nicht erreichbar war oder mit einem HTTP-Fehler antwortete.
    ''' </summary>
    Friend Shared Function getXMLResponseFromWebService(ByVal keyHash As String, ByRef success As Boolean) As String
        Try
            Using client As New WebClient With {.Encoding = System.Text.Encoding.UTF8}
                client.QueryString.Add("keyHash", keyHash)
                Dim response As String = client.DownloadString(WebServiceUrl)
                success = True
                Return response
            End Using
        Catch ex As WebException
            success = False
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Der Inhalt von LicenseValidation/Result; eine Antwort ohne Ergebnis gilt als AntwortUngültig.
    ''' </summary>
    Friend Shared Function getResultFromXML(ByVal xml As String) As String
        Dim doc As New Xml.XmlDocument
        Try
            doc.LoadXml(xml)
            Dim result As Xml.XmlNode = doc.SelectSingleNode("/LicenseValidation/Result")
            If result IsNot Nothing AndAlso result.InnerText <> String.Empty Then Return result.InnerText
        Catch ex As Xml.XmlException
        End Try
        Return CInt(LicenseValidationCode.AntwortUngültig).ToString
    End Function

    Private Sub frmWzrdLizenz_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim gd As Geschäftsdaten = Form1._CurrGDaten
        txtName.Text = gd.Name
        txtLizenz.Text = ""
        lblStatus.Text = If(gd.isTestversion, "Sie verwenden die Testversion.", String.Format("Lizenziert für: {0}", gd.Name))
        Me.ActiveControl = txtName
    End Sub

    Private Sub btnPrüfen_Click(sender As Object, e As EventArgs) Handles btnPrüfen.Click
        Dim firmierung As String = txtName.Text.Trim
        Dim key As String = txtLizenz.Text.Trim
        Dim success As Boolean

        If firmierung = String.Empty OrElse key = String.Empty Then
            XtraMessageBox.Show("Bitte geben Sie die Firmierung und den Lizenzschlüssel ein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim response As String = getXMLResponseFromWebService(GetKeyHashFor(key), success)
        If Not success Then
            XtraMessageBox.Show("Der Lizenzserver ist nicht erreichbar. Bitte versuchen Sie es später erneut.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim result As String = getResultFromXML(response)
        If IsNumeric(result) Then
            Dim code As LicenseValidationCode = CInt(result)
            XtraMessageBox.Show(String.Format("Der Lizenzschlüssel wurde nicht angenommen." & vbCrLf & "Grund: {0}", code), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Der Dienst hat den Schlüssel angenommen: er gilt für diese Firmierung (ChecksumName).
        Dim newGD As New Geschäftsdaten With {
            .Name = firmierung,
            .Lizenz = key,
            .ChecksumName = Geschäftsdaten.getChecksumFromEntity(firmierung)
        }
        If Form1._CurrGDaten.updateFirmierung(newGD) = 1 Then
            My.Settings.hasValidLicense = True
            Form1._CurrGDaten = Geschäftsdaten.getGDaten
            Form1.setStatusbar()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class
End Namespace
