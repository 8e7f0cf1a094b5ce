/*
 * Runs the program's data classes against the shared test database: each fact makes its own
 * client, writes opening figures and bookings through the helpers, and then checks what the report
 * queries, balances, receipts and database jobs give back. StartFigure and Book write through
 * Account and Booking. Book, Donate and NewPerson fail the test with the class's error_msg when
 * SetBooking or SetPerson returns true. Ledger gives a fixed set of four bookings that several
 * facts reuse, so their expected sums are worked out from it.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using Classes;
using Xunit;

// The databases made from the shipped SQL, read and written through the program's data classes
// on the replacement of Jet/OleDb: one test per query family, then the jobs of DBConnect.
[Collection("Kassenbuch database")]
public class JetDatabaseTests
{
    /// <summary>
    /// The collection fixture has already built the databases and linked the tables. It is shared
    /// by every class of the collection, so facts add new clients instead of clearing the data.
    /// </summary>
    readonly KassenbuchDb db;

    public JetDatabaseTests(KassenbuchDb db) { this.db = db; }

    static void StartFigure(Client client, string konto, double figure)
    {
        // GetAccount reads the account first, so that only the start figure is changed before
        // UpdateStartFigure saves it.
        var account = new Account { client = client, Account_number = konto };
        account.GetAccount();
        account.Start_figure = figure;
        account.UpdateStartFigure();
    }

    static Booking Book(Client client, long number, string date, string konto1, string konto2, double figure, string text, bool booked = true)
    {
        // Booked is true unless a caller passes false, so only an explicit false leaves a booking
        // unposted.
        var b = new Booking { client = client };
        b.Booking_number = number;
        b.Booking_date = DateTime.Parse(date);
        b.Booking_text = text;
        b.Account1 = konto1;
        b.Account2 = konto2;
        b.Figure = figure;
        b.Booked = booked;
        // SetBooking returns false on success; on an error the failed assertion shows error_msg
        // joined with spaces.
        Assert.False(b.SetBooking(), string.Join(" ", b.error_msg));
        return b;
    }

    // A client of 2024 with 500 in the cash box, posted income, transfer to the bank and expense,
    // and one unposted expense.
    Client Ledger()
    {
        Client client = db.NewClient(2024);
        StartFigure(client, "1010", 500);
        // The placeholder @BU_MONAT@ stays in the text; the saldo list below expects it back
        // unchanged.
        Book(client, 1, "05.02.2024", "1010", "2000", 120.25, "Beitrag @BU_MONAT@");
        Book(client, 2, "10.03.2024", "1010", "1020", 100, "Einzahlung");
        Book(client, 3, "11.03.2024", "1010", "4200", 80.5, "Porto");
        // This is the only unposted booking, and its 30 is what separates the posted-only totals
        // from the totals over all bookings.
        Book(client, 4, "12.03.2024", "1010", "4500", 30, "Saalmiete", false);
        return client;
    }

    [Fact]
    public void JournalListsTheYearsPostedBookingsWithTheKindOfTheCounterAccount()
    {
        Client client = Ledger();
        // The query covers accounts 1000 to 4999 over the whole year, ordered by date. The filter
        // text keeps posted bookings only, so the Saalmiete of booking 4 is absent.
        DataTable journal = new ElveNiaDB().SelectBuchungen(client.Client_number, 2024, 1000, 4999, "01.01.2024", "31.12.2024",
            "Datum", "", "AND gebucht = true", "").Tables["Buchungen"];

        Assert.Equal(new[] { "2000", "1020", "4200" }, journal.Rows.Cast<DataRow>().Select(r => (string)r["Konto2"]));
        // Marker holds a letter for the kind of the counter account, one for each row, in the
        // order 2000, 1020, 4200.
        Assert.Equal(new[] { "E", "B", "A" }, journal.Rows.Cast<DataRow>().Select(r => (string)r["Marker"]));
        Assert.Equal(new DateTime(2024, 3, 11), journal.Rows[2]["Datum"]);
        Assert.Equal(80.5, journal.Rows[2]["Betrag"]);
        // Over the same four bookings, GetBookings is expected to give a single row.
        Assert.Single(new Booking { client = client }.GetBookings().Tables["Buchungen"].Rows);
    }

    [Fact]
    public void BalancesCarryTheOpeningFigureThroughTheYearsBookings()
    {
        Client client = Ledger();
        var account = new Account { client = client, Account_number = "1010" };
        // Posted only: 500 + 120.25 − 100 − 80.5 = 439.75. Over all bookings the unposted 30 also
        // goes out, which gives 409.75.
        Assert.Equal(439.75, account.GetTotalPerAccount());
        Assert.Equal(409.75, account.GetTotalAllPerAccount());

        DataTable salden = new ElveNiaDB().SelectBuchungenSalden(client.Client_number, 2024, 1010, "01.01.2024", "31.12.2024", "", "").Tables["Buchungen"];
        // The list opens with a Vorsaldo row and also takes in the unposted Saalmiete, so the
        // running Saldo of its fifth row is 409.75.
        Assert.Equal(new[] { "Vorsaldo", "Beitrag @BU_MONAT@", "Einzahlung", "Porto", "Saalmiete" }, salden.Rows.Cast<DataRow>().Select(r => (string)r["BText"]));
        Assert.Equal(409.75, Convert.ToDouble(salden.Rows[4]["Saldo"]));

        DataTable management = account.GetAllInventoryForManagement().Tables["Bestandskonten"];
        DataRow bank = management.Rows.Cast<DataRow>().Single(r => (string)r["Kontonummer"] == "1020");
        // Summe comes back as text here, and deaktiviert is read through a string. The bank
        // account 1020 holds the 100 of the transfer.
        Assert.Equal("100", bank["Summe"]);
        Assert.False(Convert.ToBoolean(Convert.ToString(bank["deaktiviert"])));

        client.Booking_year = 2025;
        DataTable next = new ElveNiaDB().SelectBestandAnfangSalden(client.Client_number, 2025, "1010").Tables[0];
        // The closing balance of 2024 over all bookings becomes the opening balance of 2025.
        Assert.Equal(409.75, next.Rows[0]["Anfangsbestand"]);
    }

    static long NewPerson(Client client, string type, string name)
    {
        var person = new Person { client = client };
        person.Type = type;
        person.Title = "Frau";
        person.First_name = "Käthe";
        person.Family_name = name;
        person.Member = "Kein Mitglied";
        person.Country_code = "D";
        person.Street = "Lindenweg 2";
        person.Post_code = "12345";
        person.Location = "Musterstadt";
        person.District = "";
        Assert.False(person.SetPerson(), string.Join(" ", person.error_msg));
        // The new person's id is taken as the highest AID among the client's addresses, which is
        // right only while new rows get ascending ids.
        return person.GetPersons().Tables["Adressen"].Rows.Cast<DataRow>().Max(r => Convert.ToInt64(r["AID"]));
    }

    static Booking Donate(Client client, long number, long person, string konto2, double figure)
    {
        var b = new Booking { client = client };
        b.Booking_number = number;
        // The booking number is used as the day of April, so it must lie between 1 and 30.
        b.Booking_date = new DateTime(2024, 4, (int)number);
        b.Booking_text = "Spende";
        b.Account1 = "1010";
        b.Account2 = konto2;
        b.Figure = figure;
        b.person.Person_id = person;
        b.Donation = "Geldzuwendung";
        b.Booked = true;
        Assert.False(b.SetBooking(), string.Join(" ", b.error_msg));
        // The id is read back after saving because AnnulBooking, called on the returned booking,
        // works on it.
        b.Booking_id = b.GetLastBookingId();
        return b;
    }

    [Fact]
    public void DonationsGetOneReceiptNumberAndCancelledOnesDropOut()
    {
        Client client = db.NewClient(2024);
        long kaethe = NewPerson(client, "natürliche Person", "Müller");
        Donate(client, 1, kaethe, "2210", 50);
        Donate(client, 2, kaethe, "2210", 70);
        // The 25 is annulled, so it is left out of the receipt sum and out of the lists below.
        Donate(client, 3, kaethe, "2210", 25).AnnulBooking();
        Donate(client, 4, NewPerson(client, "juristische Person", "Bäckerei GmbH"), "2300", 300);

        var receipt = new BookingPerson { client = client, Donation_type = "Geldzuwendung", Type = "natürliche Person" };
        // Only the natural person is listed for Geldzuwendung, with 50 + 70 = 120.
        DataRow donor = receipt.GetBookingPersonsDS().Tables["BuchungsAdressen"].Rows.Cast<DataRow>().Single();
        Assert.Equal(120.0, donor["Summe"]);
        receipt.Booking_person_id = kaethe;
        // SetReceiptNumber fills Receipt_number, and the printed receipt must carry the same value
        // as QuittungsNr.
        receipt.SetReceiptNumber(true);
        DataRow printed = receipt.GetReceiptDS(true).Tables[0].Rows.Cast<DataRow>().Single();
        Assert.Equal(receipt.Receipt_number, Convert.ToInt64(printed["QuittungsNr"]));
        Assert.Equal(120.0, printed["SumBetrag"]);

        var report = new ElveNiaDB();
        DataTable nat = report.SelectNatPersonen(client.Client_number, 2024).Tables[0];
        Assert.Equal(new[] { 50.0, 70.0 }, nat.Rows.Cast<DataRow>().Select(r => (double)r["Betrag"]));
        Assert.Equal("Müller", nat.Rows[0]["Nachname"]);
        Assert.Equal(300.0, report.SelectJurPersonen(client.Client_number, 2024).Tables[0].Rows[0]["Betrag"]);
        // Of the four donations, the annulled one is not counted, which leaves three rows.
        Assert.Equal(3, report.SelectZuwendungen(client.Client_number, 2024, "01.01.2024", "31.12.2024", "vZuwendungen").Tables[0].Rows.Count);
    }

    static DataRow Row(DataSet ds, string column, string value)
    {
        // Values are compared as text, and Single fails the test unless exactly one row matches.
        return ds.Tables[0].Rows.Cast<DataRow>().Single(r => Convert.ToString(r[column]) == value);
    }

    [Fact]
    public void AnnualReportFiguresSumPostedIncomeExpensesAndAssets()
    {
        Client client = Ledger();
        // The purchase of 72 leaves the cash box for 02001, the account that getAmortisationSum
        // reads below. So 1010 ends at 439.75 − 72 = 367.75.
        Book(client, 5, "01.03.2024", "1010", "02001", 72, "Kauf Beamer");
        var asset = new Asset { client = client, Asset_name = "Beamer", Asset_number = "0200" };
        asset.Asset_nr = 1;
        asset.Purchase_date = new DateTime(2024, 3, 1);
        asset.Purchase_figure = 72;
        asset.Amotisation_years = 3;
        asset.SetAsset();
        asset.BookingAmortisation(2025);

        var report = new ElveNiaDB();
        int maid = client.Client_number;
        Assert.Equal(120.25, Row(report.SelectEinnahme(maid, 2024), "eKontonummer", "2000")["HPKSumme"]);
        Assert.Equal(80.5, Row(report.SelectAusgabe(maid, 2024), "aKontonummer", "4200")["Summe"]);
        // 4500 shows 0 because the Saalmiete booking is unposted.
        Assert.Equal(0.0, Row(report.SelectAusgabe(maid, 2024), "aKontonummer", "4500")["Summe"]);
        Assert.Equal(20.0, Row(report.SelectAusgabe(maid, 2024), "aKontonummer", "4100")["Summe"]);
        Assert.Equal(367.75, Row(report.SelectBestand(maid, 2024), "Kontonummer", "1010")["Summe"]);
        DataRow assets = report.SelectAnlage(maid, 2024).Tables[0].Rows[0];
        // The asset's value is its purchase figure of 72 less the 20 of amortisation, the same 20
        // expected as the Summe of 4100.
        Assert.Equal(52.0, assets["Wert"]);
        Assert.Equal(20.0, assets["Abschreibungen"]);
        Assert.Equal(20.0, asset.getAmortisationSum("02001"));
        Assert.Equal("Ortsverein", report.SelectMandant(maid, 2024).Tables[0].Rows[0]["Ebene"]);
    }

    [Fact]
    public void CompactingKeepsTheData()
    {
        Client client = db.NewClient(2024);
        StartFigure(client, "1010", 10);
        Book(client, 1, "05.02.2024", "1010", "2000", 5, "Beitrag");
        // The totals are read back after compacting, and they must still give 10 + 5 = 15.
        new DBConnect().CompactAccess(false);
        var account = new Account { client = client, Account_number = "1010" };
        Assert.Equal(15.0, account.GetTotalPerAccount());
    }

    [Fact]
    public void SplitBookingsTakeTheirDateAndTotalAndCancellingCopiesThemNegated()
    {
        Client client = db.NewClient(2024);
        StartFigure(client, "1010", 100);
        // Parent_id 7 makes this booking part of a split. The template further down uses the same
        // parent id.
        var split = new Booking { client = client, Parent_id = 7 };
        split.Booking_number = 1;
        split.Booking_date = new DateTime(2024, 2, 5);
        split.Booking_text = "Teil A";
        split.Account1 = "1010";
        split.Account2 = "4200";
        split.Figure = 10.5;
        Assert.False(split.SetBooking());
        split.Booking_id = split.GetLastBookingId();
        // Date and total are changed after saving, each through its own update call, and the
        // booking read again must show both.
        split.Booking_date = new DateTime(2024, 3, 4);
        split.UpdateDate();
        split.Total = 12.75;
        split.UpdateTotal();
        split.AnnulBooking();

        var read = new Booking { client = client, Booking_id = split.Booking_id };
        read.GetBooking();
        Assert.Equal(new DateTime(2024, 3, 4), read.Booking_date);
        Assert.Equal(12.75, read.Total);
        Assert.True(read.CheckAnnulation());
        Assert.Equal(3, read.GetAnnulationNumber());
        // Annulling adds a row with storniert 2 that copies the part, with "Storno " before its
        // text and the amount negated to −10.5.
        DataRow storno = read.GetBookings().Tables["Buchungen"].Rows.Cast<DataRow>().Single(r => Convert.ToInt32(r["storniert"]) == 2);
        Assert.Equal("Storno Teil A", storno["Buchungstext"]);
        Assert.Equal(-10.5, storno["Betrag"]);

        // The second voucher number of a standard split goes to its parts, not to the bookings
        // that have the same parent id
        var template = new StandardBooking { client = client, Parent_id = 7, Booking_text = "Vorlage" };
        template.Account1 = "1010";
        template.Account2 = "4200";
        template.Figure = 5;
        Assert.False(template.SetBooking());
        // The second voucher number is set on the template only, so the split part read again must
        // keep an empty one.
        template.Booking_number2 = "K-7";
        template.UpdateBookingNumber2();
        Assert.Equal("K-7", template.Filter("").Tables["Buchungen"].Rows[0]["Belegnummer2"]);
        read.GetBooking();
        Assert.Equal("", read.Booking_number2);
    }
}
