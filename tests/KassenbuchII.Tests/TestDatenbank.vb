Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports KassenbuchII
Imports Xunit

' Die Tests teilen Datenbank (Shared) und die Standardinstanz Form1: nacheinander ausführen.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gemeinsame Vorbereitung der Tests: eine Kassenbuch.sdf aus dem mitgelieferten Kassenbuch.sql in
''' einem neuen temporären Ordner, auf die Datenbank zeigt; das Hauptfenster darauf; ein eigener
''' UI-Thread für alle Fenster; und das Beantworten der modalen Dialoge und Meldungen.
''' </summary>
Friend Module TestDatenbank

    ''' <summary>
    ''' Legt die Datenbank an, setzt Ordner, Pfad und Verbindungszeichenfolge von Datenbank darauf und
    ''' öffnet die Verbindung. Ein Passwort schützt die Datei wie Datenbank.setPasswort.
    ''' </summary>
    Friend Function neueDatenbank(Optional ByVal passwort As String = "") As String
        Global.My.MyProject.Forms.Form1 = Nothing
        Datenbank.closeConn()
        Dim ordner As String = Path.Combine(Path.GetTempPath(), "kb2-" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(ordner)
        Dim datei As String = ordner & "Kassenbuch.sdf"
        File.Create(datei).Close()
        Using conn As New SqlCeConnection("DataSource=" & datei)
            conn.Open()
            Call New SqlCeCommand With {.Connection = conn, .CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Kassenbuch.sql"))}.ExecuteNonQuery()
        End Using
        For Each feld In {"_Folder", "_Path"}
            GetType(Datenbank).GetField(feld, BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, If(feld = "_Path", datei, ordner))
        Next
        Datenbank.ConnectionString = "DataSource=" & datei
        Geschäftsdaten.UnhashedPasswort = Nothing
        Geschäftsdaten.AllowFormClosing = False
        Datenbank.openConn("")
        If passwort <> "" Then Datenbank.setPasswort(passwort)
        Return datei
    End Function

    ''' <summary>
    ''' Eine neue Standardinstanz des Hauptfensters, geladen wie beim Programmstart (Form1_Load).
    ''' </summary>
    Friend Function hauptfenster() As Form1
        Dim f As Form1 = Global.My.MyProject.Forms.Form1
        f.Form1_Load(f, EventArgs.Empty)
        Return f
    End Function

    ''' <summary>
    ''' Ein Kassenbuch über ListOfKassenbuch.Add; es wird das aktuelle Kassenbuch von Form1.
    ''' </summary>
    Friend Function neuesKassenbuch(Optional ByVal name As String = "Kasse 2024", Optional ByVal bestand As Double = 100, Optional ByVal startnummer As Integer = 1) As Kassenbuch
        Dim ok As Boolean
        Call New ListOfKassenbuch().Add(name, #1/1/2024#, #12/31/2024#, bestand, startnummer, "{Jahr}-{Nr}", 3, ok)
        Dim kb = ListOfKassenbuch.loadFromDB().Last
        Global.My.MyProject.Forms.Form1._CurrKB = kb
        Return kb
    End Function

    ''' <summary>
    ''' Speichert eine Buchungszeile, wie sie das Buchungsgrid liefert, über ListOfBuchung.Add. Ohne
    ''' Belegnummer bekommt sie die nächste des Kassenbuchs; eine schon vergebene teilt den Beleg.
    ''' </summary>
    Friend Sub buche(ByVal kb As Kassenbuch, ByVal datum As Date, ByVal bez As String, ByVal steuersatz As Double, ByVal ein As Double, ByVal aus As Double,
                     Optional ByVal kstNr As Integer = 1, Optional ByVal kontonr As Integer = 0, Optional ByVal kbBelegNr As Integer = 0)
        Dim row As DataRow = Datenbank.retrieveDT("Select * From Beleg,Buchung Where 1=0").NewRow
        row("Belegdatum") = datum
        row("Buchungsdatum") = datum
        row("KBBelegnummer") = If(kbBelegNr = 0, kb.nextKBBelegNr, kbBelegNr)
        row("Bezeichnung") = bez
        row("BuchungskontoNr") = "4711"
        row("Steuersatz") = steuersatz
        row("Einnahme") = ein
        row("Ausgabe") = aus
        row("KStNummer") = kstNr
        row("Kontonummer") = kontonr
        ListOfBuchung.loadFromDB(kb.KBNummer).Add(row, ListOfBeleg.loadFromDB(kb.KBNummer))
    End Sub

    Private _UI As Control

    ''' <summary>
    ''' Führt den Testkörper auf dem einen UI-Thread aus, auf dem alle Fenster der Tests entstehen.
    ''' </summary>
    Friend Sub aufUI(ByVal körper As Action)
        If _UI Is Nothing Then
            Dim bereit As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    _UI = New Control
                                    _UI.CreateControl()
                                    bereit.Set()
                                    Application.Run()
                                End Sub) With {.IsBackground = True}
            t.SetApartmentState(ApartmentState.STA)
            t.Start()
            bereit.WaitOne()
        End If
        Dim fehler As Exception = Nothing
        Dim fertig = _UI.BeginInvoke(New MethodInvoker(Sub()
                                         Try
                                             körper()
                                         Catch ex As Exception
                                             fehler = ex
                                         Finally
                                             Dialoge.beenden()
                                         End Try
                                     End Sub))
        ' Ein unbeantworteter Dialog hielte den Test sonst für immer an.
        If Not fertig.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(60)) Then Throw New TimeoutException("Offen: " & String.Join(" | ", Dialoge.Gezeigt))
        If fehler IsNot Nothing Then Throw New Exception(fehler.Message, fehler)
    End Sub
End Module

''' <summary>
''' Beantwortet die nächsten modalen Fenster der Reihe nach mit je einer Aktion. Gezeigte Titel und
''' Texte sammelt Gezeigt.
''' </summary>
Friend Class Dialoge
    Private Shared WithEvents _Timer As Windows.Forms.Timer
    Private Shared ReadOnly _Aktionen As New Queue(Of Action(Of Form))
    Private Shared ReadOnly _Offen As New List(Of Form)
    Friend Shared ReadOnly Gezeigt As New List(Of String)

    Friend Shared Sub antworte(ParamArray aktionen() As Action(Of Form))
        For Each a In aktionen
            _Aktionen.Enqueue(a)
        Next
        If _Timer Is Nothing Then _Timer = New Windows.Forms.Timer With {.Interval = 50}
        _Timer.Start()
    End Sub

    ''' <summary>Schließt das Fenster mit diesem Ergebnis (für Meldungen: der gedrückte Knopf).</summary>
    Friend Shared Function mit(ByVal ergebnis As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = ergebnis
    End Function

    Friend Shared Sub beenden()
        If _Timer IsNot Nothing Then _Timer.Stop()
        _Aktionen.Clear()
        _Offen.Clear()
    End Sub

    Private Shared Sub verborgen(sender As Object, e As EventArgs)
        Dim f = DirectCast(sender, Form)
        If f.Visible Then Exit Sub
        _Offen.Remove(f)
        RemoveHandler f.VisibleChanged, AddressOf verborgen
    End Sub

    Private Shared Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.Modal AndAlso f.Visible AndAlso Not _Offen.Contains(f) AndAlso _Aktionen.Count > 0 Then
                ' Ein wieder gezeigtes Fenster (die Standardinstanzen) ist wieder neu.
                _Offen.Add(f)
                AddHandler f.VisibleChanged, AddressOf verborgen
                ' Eine Meldung hält ihren Text in einem Feld, ein Dialog in seinen Steuerelementen.
                Dim texte = f.GetType.GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(f)))
                Gezeigt.Add(f.Text & ": " & String.Join(" ", texte.Concat(f.Controls.Cast(Of Control).Select(Function(c) c.Text))))
                ' Später ausgeführt: ein Timer tickt unter Mono nicht, solange sein Tick läuft, und
                ' die Aktion kann selbst eine Meldung öffnen.
                Dim aktion = _Aktionen.Dequeue()
                f.BeginInvoke(New MethodInvoker(Sub() aktion(f)))
                Exit For
            End If
        Next
    End Sub
End Class
