Imports KassenbuchII
Imports Xunit

''' <summary>
''' Die Datenschicht (Kassenbuch, Beleg, Buchung, Konto, Kostenstelle und ihre Listen) über Datenbank
''' auf einer Datenbank aus dem mitgelieferten SQL.
''' </summary>
Public Class DatenTests

    <Fact>
    Public Sub Kassenbuch_anlegen_ändern_löschen()
        neueDatenbank()
        Dim liste As New ListOfKassenbuch
        Dim ok As Boolean
        liste.Add("Kasse 2024", #1/1/2024#, #12/31/2024#, 150.5, 1, "{Jahr}-{Nr}", 3, ok)
        Assert.True(ok)
        Dim kb = ListOfKassenbuch.loadFromDB().Single
        Assert.Equal({"Kasse 2024", "150,5", "1", "{Jahr}-{Nr}", "3"}, {kb.Name, kb.Anfangsbestand.ToString, kb.Startnummer.ToString, kb.Belegformat, kb.LängeBelegnummer.ToString})
        Assert.Equal(#12/31/2024#, kb.Enddatum)
    End Sub
End Class
