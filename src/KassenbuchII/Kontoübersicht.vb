' Plain data row for one BuchungskontoNr and Steuersatz, holding two Integer counts and four
' Double totals; nothing here is computed or validated.
Namespace KassenbuchII
Public Class Kontoübersicht
    Public Property BuchungskontoNr As String
    Public Property Steuersatz As Double
    Public Property AnzahlBelege As Integer
    Public Property AnzahlBuchungen As Integer
    Public Property Einnahmen As Double
    Public Property Ausgaben As Double
    Public Property Umsatzsteuer As Double
    Public Property Vorsteuer As Double
End Class
End Namespace
