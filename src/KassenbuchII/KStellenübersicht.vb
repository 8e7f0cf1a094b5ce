' Plain data row identified by Name and IDNummer, holding two Integer counts and four Double
' totals, with no validation or derived values.
Namespace KassenbuchII
Public Class KStellenübersicht
    Public Property Name As String
    Public Property IDNummer As String
    Public Property AnzahlBelege As Integer
    Public Property AnzahlBuchungen As Integer
    Public Property Einnahmen As Double
    Public Property Ausgaben As Double
    Public Property Umsatzsteuer As Double
    Public Property Vorsteuer As Double
End Class
End Namespace
