/*
 * The tests start the real main window for a new 2024 client and reach its forms' private controls
 * and handlers by reflection through Dialogs. Dialogs also answers the modal windows a step opens.
 * Records are set up through the program's own classes (Person, Project, Booking), and results are
 * checked by querying the SQLite back end file directly. The cases cover taking an address into a
 * booking, switching on receipt printing, income sub-accounts, buying and writing off an asset,
 * cancelling a posted booking, editing split bookings, and active and inactive projects.
 */
using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Classes;
using Kassenbuch;
using Kassenbuch.Tests;
using Xunit;

// The forms that were missing, driven in the running main window: the address picked into a
// booking, receipt printing, income/expense accounts, assets and projects.
[Collection("Kassenbuch database")]
public class FormsTests
{
    /// <summary>
    /// The fixture is shared by every class in the "Kassenbuch database" collection; xUnit doesn't
    /// run tests of one collection in parallel, so they never use the database at the same time.
    /// </summary>
    readonly KassenbuchDb db;

    public FormsTests(KassenbuchDb db) { this.db = db; }

    static T Get<T>(object owner, string field) { return Dialogs.Get<T>(owner, field); }

    // A new client opened in the main window, with the form of a navigation entry
    Main Open(string entry, out Client client)
    {
        client = db.NewClient(2024);
        Main main = MainTests.Start(client);
        MainTests.Entry(main, entry);
        return main;
    }

    // Reads the back end directly, as SQLite
    DataTable Query(Client client, string sql)
    {
        // The back end file has an .mdb name but is opened with Mono.Data.Sqlite; the connection
        // is disposed once the table is filled.
        using (var c = new Mono.Data.Sqlite.SqliteConnection("Data Source=" + System.IO.Path.Combine(db.Folder, "MDB", "BackEnd.mdb")))
        {
            var da = new Mono.Data.Sqlite.SqliteDataAdapter(sql, c);
            // @maid is always bound to the client number, so each query given here sees only that
            // client's rows.
            da.SelectCommand.Parameters.AddWithValue("@maid", client.Client_number);
            var t = new DataTable();
            da.Fill(t);
            return t;
        }
    }

    /// <summary>
    /// The person is saved through the program's own Person class, and the test expects SetPerson
    /// to return false. The new id is read back as the client's highest AID, which is the record
    /// just written as long as AIDs grow.
    /// </summary>
    long NewPerson(Client client, string location, DateTime? birthday = null)
    {
        var person = new Person { client = client, Type = "natürliche Person", Title = "Frau", First_name = "Erika", Family_name = "Musterfrau", Birthday = birthday };
        person.Member = "Kein Mitglied";
        person.Street = "Lindenweg 5";
        person.Post_code = "54321";
        person.Location = location;
        person.Country_code = "D";
        Assert.False(person.SetPerson());
        return Convert.ToInt64(Query(client, "SELECT max(AID) as id FROM Adressen WHERE MaID = @maid").Rows[0]["id"]);
    }

    /// <summary>
    /// The row is found by AID and made current before the double-click handler runs. The address
    /// windows already open are remembered first, so Single returns exactly the window this call
    /// opened and throws if none or several appeared.
    /// </summary>
    static EditPerson OpenAddress(Main main, long aid)
    {
        DataGridView grid = Get<DataGridView>(main.adress, "dgvAdressen");
        int row = grid.Rows.Cast<DataGridViewRow>().First(r => Convert.ToInt64(r.Cells["AID"].Value) == aid).Index;
        grid.CurrentCell = grid.Rows[row].Cells["AID"];
        var open = main.MdiChildren.OfType<EditPerson>().ToList();
        Dialogs.Call(main.adress, "dgvAdressen_CellDoubleClick", grid, new DataGridViewCellEventArgs(1, row));
        return main.MdiChildren.OfType<EditPerson>().Except(open).Single();
    }

    [Fact]
    public void AddressPickedForABookingIsTakenOverByTheBookingForm()
    {
        Client client = db.NewClient(2024);
        long aid = NewPerson(client, "Beispielstadt");
        long other = NewPerson(client, "Altstadt");
        new Project { client = client, Project_name = "Sommerfest", Active = true }.SetProject();
        Main main = MainTests.Start(client);
        MainTests.Entry(main, "Buchung erfassen");
        // The project chosen first stays chosen after the address list, and in this box alone
        ComboBox projects = Get<ComboBox>(main.booking, "cbxProjekt");
        // Selecting by item text needs the project to be in the box, which the active project
        // saved above ensures.
        projects.SelectedItem = "Sommerfest";
        // The split-booking project box stays at its first entry: the choice only affects
        // cbxProjekt.
        Assert.Equal(0, Get<ComboBox>(main.booking, "cbxProjektSplitt").SelectedIndex);
        // The OK answers the message that opening the address list shows; disposing the Dialogs
        // stops its timer, so it answers nothing later.
        using (new Dialogs(Dialogs.Click("OK")))
            Dialogs.Call(main.booking, "OpenAdressManagement");
        // The booking form stays disabled while the address list is being used for it.
        Assert.False(main.booking.Enabled);
        EditPerson edit = OpenAddress(main, aid);
        // A second address opened over the first must not become the one the first hands on
        OpenAddress(main, other).Close();
        Assert.Equal("Beispielstadt", Get<TextBox>(edit, "tbxOrt").Text);
        Button takeOver = Get<Button>(edit, "btnTakeOver");
        Assert.True(takeOver.Visible);
        takeOver.PerformClick();
        // Taking an address over closes the edit window; pumping until it is disposed lets the
        // booking form pick up the person.
        MainTests.Pump(() => edit.IsDisposed);

        // After the takeover, the booking holds the first address's id and is enabled and shown
        // again, the address list is hidden and the project choice is unchanged. The address
        // list's form marker is reset to an empty string.
        Assert.Equal(aid, main.booking.person.Person_id);
        Assert.True(main.booking.Enabled && main.booking.Visible && !main.adress.Visible);
        Assert.EndsWith("Erika Musterfrau", Get<TextBox>(main.booking, "tbxText").Text);
        Assert.Equal("Sommerfest", projects.SelectedItem);
        Assert.Equal("", main.adress.form);
        main.Close();
    }

    [Fact]
    public void AddressOpenedFromTheListIsEdited()
    {
        Client client = db.NewClient(2024);
        long born = NewPerson(client, "Altstadt", new DateTime(1965, 4, 3));
        long aid = NewPerson(client, "Beispielstadt");
        Main main = MainTests.Start(client);
        MainTests.Entry(main, "Adressen");
        EditPerson first = OpenAddress(main, born);
        // The birthday is shown as dd.MM.yyyy, so 3 April 1965 appears as "03.04.1965".
        Assert.Equal("03.04.1965", Get<TextBox>(first, "tbxDatum").Text);
        first.Close();
        // The list's one Person object read before must not lend its birthday to the next address
        EditPerson edit = OpenAddress(main, aid);
        // The second address has no birthday, so its date box must be empty instead of keeping the
        // earlier one.
        Assert.Equal("", Get<TextBox>(edit, "tbxDatum").Text);
        // The takeover button is hidden when the address list wasn't opened from a booking.
        Assert.False(Get<Button>(edit, "btnTakeOver").Visible);
        Get<TextBox>(edit, "tbxOrt").Text = "Neustadt";
        Get<Button>(edit, "btnSave").PerformClick();
        // The filter runs on the DataTable in memory, picking the edited address out of the
        // client's rows.
        DataRow saved = Query(client, "SELECT AID, Ort, Geburtsdatum FROM Adressen WHERE MaID = @maid").Select("AID = " + aid)[0];
        Assert.Equal("Neustadt", saved["Ort"]);
        // The save keeps a missing birthday as NULL.
        Assert.Equal(DBNull.Value, saved["Geburtsdatum"]);
        Assert.True(main.adress.Visible);
        main.Close();
    }

    [Fact]
    public void ReceiptPrintingIsSwitchedOnForTheClient()
    {
        Client client;
        Main main = Open("Quittungsdruck aktivieren", out client);
        Form form = main.act_receipt;
        // Yes answers the confirmation that activating receipt printing asks for.
        using (var d = new Dialogs(Dialogs.Click("Yes")))
            Get<Button>(form, "btnAktivieren").PerformClick();
        // After activating, the button is disabled and the client's Quittungsdruck column holds
        // true.
        Assert.False(Get<Button>(form, "btnAktivieren").Enabled);
        Assert.Equal(true, Query(client, "SELECT Quittungsdruck FROM Mandant WHERE MaID = @maid").Rows[0]["Quittungsdruck"]);
        // A Dialogs with no steps cancels any window that turns up, but still records it in Seen.
        // Because the Pump condition is never true, pumping lasts as long as Pump allows, which
        // gives the timer time to see a window.
        using (var d = new Dialogs())
        {
            MainTests.Entry(main, "Quittungsdruck");
            MainTests.Pump(() => false);
            Assert.Empty(d.Seen);   // no "keine Berechtigung zum Quittungsdruck"
        }
        main.Close();
    }

    [Fact]
    public void IncomeSubAccountIsMadeRenamedAndDeleted()
    {
        Client client;
        Main main = Open("Einnahme-/Ausgabekonten", out client);
        ComboBox mains = Get<ComboBox>(main.income, "cbxHaupt");
        TextBox number = Get<TextBox>(main.income, "tbxNr"), name = Get<TextBox>(main.income, "tbxBezeichnung");
        Button save = Get<Button>(main.income, "btnSpeichern");
        // A sub-account's number is its main account followed by the typed number: main 2000 and
        // number "1" give 20001.
        Func<DataTable> account = () => Query(client, "SELECT Konto, Marker FROM KtMa WHERE MaID = @maid AND Kontonummer = '20001'");

        mains.SelectedIndex = mains.FindString("2000 ");
        number.Text = "1";
        name.Text = "Beiträge Nord";
        save.PerformClick();
        // The new account is marked "E" in KtMa.
        Assert.Equal("E", account().Rows[0]["Marker"]);

        // Saving the same number again must show exactly one message, and the table still holds a
        // single 20001 row.
        mains.SelectedIndex = mains.FindString("2000 ");
        number.Text = "1";
        name.Text = "Doppelt";
        using (var d = new Dialogs(Dialogs.Click("OK")))
        {
            save.PerformClick();
            Assert.Contains("Die Kontonummer existiert bereits.", d.Seen.Single());
        }
        Assert.Single(account().Rows);

        DataGridView grid = Get<DataGridView>(main.income, "dgvKonten");
        // Double-clicking the grid row loads the account into the same fields, so the next save
        // renames it instead of adding one.
        int row = grid.Rows.Cast<DataGridViewRow>().First(r => (string)r.Cells["Kontonummer"].Value == "20001").Index;
        Dialogs.Call(main.income, "dgvKonten_CellDoubleClick", grid, new DataGridViewCellEventArgs(0, row));
        name.Text = "Beiträge Ortsteil Nord";
        save.PerformClick();
        Assert.Equal("Beiträge Ortsteil Nord", account().Rows[0]["Konto"]);

        // The row is looked up again because its index may have changed after the grid was
        // reloaded by the save.
        row = grid.Rows.Cast<DataGridViewRow>().First(r => (string)r.Cells["Kontonummer"].Value == "20001").Index;
        Dialogs.Call(main.income, "dgvKonten_CellDoubleClick", grid, new DataGridViewCellEventArgs(0, row));
        // Deleting asks for confirmation (Yes) and then shows a notice (OK).
        using (new Dialogs(Dialogs.Click("Yes"), Dialogs.Click("OK")))
            Get<Button>(main.income, "btnLöschen").PerformClick();
        Assert.Empty(account().Rows);
        main.Close();
    }

    [Fact]
    public void AssetIsBoughtAndWrittenOffWithItsBookings()
    {
        Client client;
        Main main = Open("Vermögensgegenstände", out client);
        Form form = main.asset;
        ComboBox mains = Get<ComboBox>(form, "cbxHaupt");
        // With main account 0200 the form proposes number 1, so the asset account becomes 02001.
        mains.SelectedIndex = mains.FindString("0200 ");
        Assert.Equal("1", Get<TextBox>(form, "tbxNr").Text);
        Get<TextBox>(form, "tbxBezeichnung").Text = "Laptop";
        Get<TextBox>(form, "tbxDatum").Text = "15.03.2024";
        Get<TextBox>(form, "tbxWert").Text = "1200";
        Get<TextBox>(form, "tbxJahre").Text = "3";
        ComboBox paid = Get<ComboBox>(form, "cbxBestand");
        // 1020 is the account chosen as the one that pays for the purchase.
        paid.SelectedIndex = paid.FindString("1020 ");
        Get<Button>(form, "btnSpeichern").PerformClick();

        Func<DataTable> bookings = () => Query(client, "SELECT BText, Betrag, Konto1, Konto2 FROM Buchungen WHERE MaID = @maid ORDER BY BID");
        DataRow bought = bookings().Rows.Cast<DataRow>().Single();
        // ItemArray follows the SELECT's column order: text, amount, Konto1, Konto2. The amount
        // compares as the double 1200.0.
        Assert.Equal(new object[] { "Kauf Laptop", 1200.0, "1020", "02001" }, bought.ItemArray);

        DataGridView grid = Get<DataGridView>(form, "dgvAnlagen");
        // Double-clicking the first row loads the asset so it can be written off.
        Dialogs.Call(form, "dgvAnlagen_CellDoubleClick", grid, new DataGridViewCellEventArgs(0, 0));
        Get<TextBox>(form, "tbxAbDatum").Text = "15.12.2024";
        Get<TextBox>(form, "tbxErlös").Text = "200";
        ComboBox to = Get<ComboBox>(form, "cbxErlösKonto");
        to.SelectedIndex = to.FindString("1010 ");
        using (new Dialogs(Dialogs.Click("Yes")))
            Get<Button>(form, "btnAbschreiben").PerformClick();

        // Ordered by BID, the rows are the purchase, the write-off and the sale.
        DataRow[] rows = bookings().Rows.Cast<DataRow>().ToArray();
        // Book value at the start of the year (1200) less the sale price: written off as amortisation.
        Assert.Equal(new object[] { "Abschreibung Laptop", 1000.0, "02001", "4100" }, rows[1].ItemArray);
        // The sale price of 200 is booked from the asset account to 1010, the account chosen for
        // the proceeds.
        Assert.Equal(new object[] { "Verkauf Laptop", 200.0, "02001", "1010" }, rows[2].ItemArray);
        // After the write-off the asset is flagged as written off.
        Assert.Equal(true, Query(client, "SELECT abgeschrieben FROM Anlagen WHERE MaID = @maid").Rows[0]["abgeschrieben"]);
        main.Close();
    }

    [Fact]
    public void CancellingAPostedBookingOffersACorrectionBooking()
    {
        Client client = db.NewClient(2024);
        // A posted booking of 8 from 1020 to 4200 is the one the test cancels.
        var booking = new Classes.Booking { client = client, Booking_number = 1, Booking_date = new DateTime(2024, 5, 1), Booking_text = "Porto", Booked = true };
        booking.Account1 = "1020";
        booking.Account2 = "4200";
        booking.Figure = 8;
        Assert.False(booking.SetBooking());
        Main main = MainTests.Start(client);
        MainTests.Entry(main, "Gebucht");
        DataGridView grid = Get<DataGridView>(main.booked, "dgvGebucht");
        grid.CurrentCell = grid.Rows[0].Cells["BID"];
        // The double-click handler is called with a left-button event of two clicks, which opens
        // the booking in main.edit_booking.
        Dialogs.Call(main.booked, "dgvGebucht_CellMouseDoubleClick", grid, new DataGridViewCellMouseEventArgs(0, 0, 0, 0, new MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)));
        EditBooking edit = main.edit_booking;
        ComboBox account = Get<ComboBox>(edit, "cbxEASplitt");
        account.SelectedIndex = account.FindStringExact("2000");
        // Yes confirms the deletion, and the second button of the program's OrInformationDialog
        // then chooses the correction option.
        using (var d = new Dialogs(Dialogs.Click("Yes"), Dialogs.On<Kassenbuch.GUI.OrInformationDialog>(f => f.btnOr2.PerformClick())))
            Get<Button>(edit, "btnDelete").PerformClick();
        Assert.True(edit.IsDisposed);
        // The cancellation leaves the original row and adds a second one, and the two storniert
        // values differ. Convert.ToString makes the comparison independent of how the column is
        // typed.
        Assert.Equal(new object[] { "1", "2" }, Query(client, "SELECT storniert FROM Buchungen WHERE MaID = @maid ORDER BY BID").Rows.Cast<DataRow>().Select(r => (object)Convert.ToString(r[0])));
        main.Close();
    }

    [Fact]
    public void SplitBookingOpensForEditingWithItsParts()
    {
        Client client = db.NewClient(2024);
        var part = new Classes.Booking { client = client };
        // Both parts get the same parent id, which joins them into one split booking with a total
        // of 100.
        long parent = part.GetNewParentId();
        foreach (double figure in new[] { 70.0, 30.0 })
        {
            part = new Classes.Booking { client = client, Parent_id = parent, Booking_number = 1, Booking_date = new DateTime(2024, 5, 1), Booking_text = "Teil" };
            part.Account1 = "1010";
            part.Account2 = "2000";
            part.Figure = figure;
            part.Total = 100;
            // On failure, the assertion message shows the booking's own error messages.
            Assert.False(part.SetBooking(), string.Join(" ", part.error_msg));
        }
        Main main = MainTests.Start(client);
        MainTests.Entry(main, "Buchung erfassen");
        DataGridView list = Get<DataGridView>(main.booking, "dgvBuchen");
        list.CurrentCell = list.Rows[0].Cells["BID"];
        Dialogs.Call(main.booking, "dgvBuchen_CellMouseDoubleClick", list, new DataGridViewCellMouseEventArgs(0, 0, 0, 0, new MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)));
        DataGridView parts = Get<DataGridView>(main.edit_booking, "dgvBuchen");
        // Both parts are listed in the edit form, and their EA column begins with account 2000.
        Assert.Equal(new[] { "2000", "2000" }, parts.Rows.Cast<DataGridViewRow>().Select(r => Convert.ToString(r.Cells["EA"].Value).Substring(0, 4)));

        // "Hinzufügen" without an amount adds nothing; a part added and then closed unsaved ("No")
        // is removed again, and the parts saved before stay.
        EditBooking edit = main.edit_booking;
        // An address taken over goes into the text once, however often the form is activated again
        long aid = NewPerson(client, "Beispielstadt");
        // OK answers the message shown when the address list opens; the takeover then fills the
        // split text.
        using (new Dialogs(Dialogs.Click("OK")))
            Dialogs.Call(edit, "OpenAdressManagement");
        Get<Button>(OpenAddress(main, aid), "btnTakeOver").PerformClick();
        // Switching to the booking form and back activates the edit form again, and the name must
        // still appear only once.
        main.OpenForm(main.booking);
        main.OpenForm(edit);
        Assert.Equal("Erika Musterfrau", Get<TextBox>(edit, "tbxTextSplitt").Text);
        ComboBox account = Get<ComboBox>(edit, "cbxEASplitt");
        account.SelectedIndex = account.FindStringExact("2000");
        using (var d = new Dialogs(Dialogs.Click("OK")))
        {
            // Adding with no amount shows one message containing "unvollständig".
            Dialogs.Call(edit, "btnHinzufügen_Click", null, EventArgs.Empty);
            Assert.Contains("unvollständig", d.Seen.Single());
        }
        Get<TextBox>(edit, "tbxTextSplitt").Text = "Teil";
        Get<TextBox>(edit, "tbxBetragSplitt").Text = "10";
        // The parts already total 100, so adding 10 makes 110 and exceeds the total. The message
        // is answered, and the grid then shows three parts.
        using (new Dialogs(Dialogs.Click("OK")))   // the total is exceeded
            Dialogs.Call(edit, "btnHinzufügen_Click", null, EventArgs.Empty);
        Assert.Equal(3, parts.Rows.Count);
        // Posting with the blank cash account lists what is missing
        Get<ComboBox>(edit, "cbxBestandSplitt").SelectedIndex = 0;
        using (var d = new Dialogs(Dialogs.Click("OK")))
        {
            Get<Button>(edit, "btnBuchen").PerformClick();
            Assert.Contains("Es wurde kein Bestandskonto ausgewählt.", d.Seen.Single());
        }
        // Cancelling with "No" discards the unsaved part, so the database still holds only the
        // amounts 70 and 30.
        using (new Dialogs(Dialogs.Click("No")))
            Dialogs.Call(edit, "btnAbbrechen_Click", null, EventArgs.Empty);
        Assert.Equal(new object[] { 70.0, 30.0 }, Query(client, "SELECT Betrag FROM Buchungen WHERE MaID = @maid ORDER BY BID").Rows.Cast<DataRow>().Select(r => r[0]));
        main.Close();
    }

    [Fact]
    public void ProjectsAreOfferedForBookingOnlyWhileActive()
    {
        Client client = db.NewClient(2024);
        var project = new Project { client = client, Project_name = "Sommerfest", Description = "Juli", Active = true };
        project.SetProject();
        // Single asserts that the client has exactly the one project just saved.
        DataRow row = project.GetProjects().Tables["Projekt"].Rows.Cast<DataRow>().Single();
        var listed = new Project { client = client };
        listed.FillProjekt();
        listed.FillProjektId();
        Assert.Equal(new[] { "Sommerfest" }, listed.liProject);
        Assert.Equal(new int?[] { Convert.ToInt32(row["PID"]) }, listed.liProject_id);
        // In the list view each project is shown as its name followed by "#" and its PID.
        Assert.Equal("Sommerfest #" + row["PID"], project.GetProjectsForList().Tables["Projekt"].Rows[0]["Project"]);

        var edit = new Project { client = client, Project_id = Convert.ToInt32(row["PID"]) };
        edit.GetProject();
        Assert.Equal("Juli", edit.Description);
        // Once set inactive, the project drops out of FillProjekt's names but stays in
        // GetProjectsForList.
        edit.Active = false;
        edit.UpdateProject();
        var none = new Project { client = client };
        none.FillProjekt();
        Assert.Empty(none.liProject);
        Assert.Single(project.GetProjectsForList().Tables["Projekt"].Rows);
        // Deleting removes the project's row from GetProjects.
        edit.DeleteProject();
        Assert.Empty(project.GetProjects().Tables["Projekt"].Rows);
        Assert.True(new Project { Project_name = "" }.error);
    }
}
