' Plain data row for one booking line whose two tax properties are not stored but derived from the
' amounts on each read.
Namespace KassenbuchII
Public Class Monatsübersicht
    Public Property Belegdatum As Date
    Public Property Kontonummer As Integer
    Public Property Bezeichnung As String
    Public Property BuchungskontoNr As String
    Public Property KStName As String
    ''' <summary>
    ''' Nullable, so a row may have no KBBelegnummer.
    ''' </summary>
    Public Property KBBelegnummer As Integer?
    Public Property Einnahme As Double
    Public Property Ausgabe As Double
    Public Property Steuersatz As Double
    ''' <summary>
    ''' Recomputed on every read via Buchung.GetSteuer, so later changes to Einnahme or Steuersatz
    ''' show at once.
    ''' </summary>
    Public ReadOnly Property UmsatzSt As Double
        Get
            Return Buchung.GetSteuer(Einnahme, Steuersatz)
        End Get
    End Property
    Public ReadOnly Property VorSt As Double
        Get
            Return Buchung.GetSteuer(Ausgabe, Steuersatz)
        End Get
    End Property
    Public Property Geloescht As Boolean
End Class
End Namespace
