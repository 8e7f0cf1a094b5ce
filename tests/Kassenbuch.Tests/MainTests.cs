/*
 * Drives the main window and its dialogs against the shared test database, while Dialogs answers
 * message boxes and forms as they open. Start shows Main and waits with Pump until the navigation
 * window is visible. Pick answers the client dialog, and Entry opens navigation entries through
 * their double-click handler. Most facts make a client of their own. Facts that change shared
 * state (install path, password, chosen back end, desktop folder) restore it in a finally block,
 * so later facts of the collection find it as before.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Classes;
using Kassenbuch;
using Kassenbuch.Tests;
using Xunit;

// The main window as a user drives it: start, client dialogs, the menu's database jobs and the
// navigation. Message boxes and dialogs are answered by Dialogs in the order they come.
[Collection("Kassenbuch database")]
public class MainTests
{
    readonly KassenbuchDb db;

    public MainTests(KassenbuchDb db) { this.db = db; }

    /// <summary>
    /// Lets Windows Forms handle pending messages until the condition holds, for at most 300 rounds
    /// of 10 ms, about three seconds. It returns without failing when time runs out, so the
    /// assertion that follows reports the failure.
    /// </summary>
    internal static void Pump(Func<bool> done)
    {
        for (int i = 0; i < 300 && !done(); i++)
        {
            Application.DoEvents();
            Thread.Sleep(10);
        }
    }

    static void Text(Form form, string field, string text)
    {
        // Controls are found by their field name through Dialogs.Get, so renaming a field breaks
        // the test at run time.
        Dialogs.Get<Control>(form, field).Text = text;
    }

    static void Click(Form form, string button)
    {
        // PerformClick runs the button's Click handlers as a user's click would.
        Dialogs.Get<Button>(form, button).PerformClick();
    }

    // Shows Main the way Program does and opens the client in "Mandant öffnen".
    internal static Main Start(Client client, params Action<Form>[] more)
    {
        var main = new Main();
        // The client dialog handler comes first, then the extra handlers in the order given. The
        // Dialogs scope closes only after the navigation is shown.
        using (new Dialogs(new Action<Form>[] { Dialogs.On<SelectClient>(d => Pick(d, client)) }.Concat(more).ToArray()))
        {
            main.Show();
            Pump(() => main.navigation != null && main.navigation.Visible);
        }
        return main;
    }

    // Double-clicks the navigation entry, as the user does
    internal static void Entry(Main main, string name)
    {
        TreeView tree = Dialogs.Get<TreeView>(main.navigation, "tvNavi");
        // Find searches the whole tree by node name, and Single fails if the name is missing or
        // appears twice.
        tree.SelectedNode = tree.Nodes.Find(name, true).Single();
        // The handler is called by name with the tree as sender, after the selected node has been
        // set.
        Dialogs.Call(main.navigation, "tvNavi_DoubleClick", tree, EventArgs.Empty);
    }

    static void Pick(SelectClient dialog, Client client)
    {
        // The box for closed years is checked so that the client is listed even when its year is
        // closed.
        Dialogs.Get<CheckBox>(dialog, "chkAbgeschlossen").Checked = true;
        DataGridView grid = Dialogs.Get<DataGridView>(dialog, "dgvMandanten");
        // Making a cell of the matching row current selects the client before Öffnen is clicked.
        grid.CurrentCell = grid.Rows.Cast<DataGridViewRow>().First(r => Convert.ToInt64(r.Cells["MandantID"].Value) == client.client_id).Cells[1];
        Click(dialog, "btnOeffnen");
    }

    static void Fill(NewClient form, string number, string key)
    {
        // Index 4 of the level list is chosen. The number and key passed in decide which branch
        // NewClient takes.
        Dialogs.Get<ComboBox>(form, "cbxGltyp").SelectedIndex = 4;
        Text(form, "tbxGlname", "Test OV");
        Text(form, "tbxGlnummer", number);
        Text(form, "tbxGljahr", "2024");
        Text(form, "tbxStrasse", "Hauptstr. 1");
        Text(form, "tbxPLZ", "12345");
        Text(form, "tbxOrt", "Musterstadt");
        Text(form, "tbxKassierer", "Karla Kasse");
        Text(form, "tbxVorsitzender", "Veit Vorsitz");
        Text(form, "tbxKey", key);
        Click(form, "btnAnlegen");
    }

    [Fact]
    public void FirstStartMakesTheTestClientAndShowsItsNavigation()
    {
        // A second fixture sets DBConnect.InstallPath to a fresh folder with no clients yet, so
        // Main starts as it does on a first run.
        var own = new KassenbuchDb();
        try
        {
            var main = new Main();
            // The first start shows NewClient, which is filled with the test number and an empty
            // key, and then a question that is answered with Yes.
            using (var d = new Dialogs(Dialogs.On<NewClient>(f => Fill(f, "123456789123", "")), Dialogs.Click("Yes")))
            {
                main.Show();
                Pump(() => main.navigation != null && main.navigation.Visible);
            }
            // The test number puts the prefix Testmandant before the typed name, and the window
            // title adds the year.
            Assert.Equal("Testmandant Test OV", main.navigation.client.Client_name);
            Assert.Equal("Testmandant Test OV 2024", main.navigation.Text);
            Assert.NotEmpty(new Account { client = main.client }.GetAccountsForList().Tables["KtMa"].Rows);
            main.Close();
        }
        finally
        {
            // The install path is set back to the shared fixture before the own folder is deleted,
            // because the second fixture's constructor changed it.
            DBConnect.InstallPath = db.Folder;
            own.Dispose();
        }
    }

    [Fact]
    public void ARealNumberIsRefusedWhateverActivationCodeIsGiven()
    {
        int before = new Client().GetAllClients().Tables["Mandant"].Rows.Count;
        var form = new NewClient();
        // OK answers the refusal message, and Cancel answers the window that comes next.
        using (var d = new Dialogs(Dialogs.Click("OK"), Dialogs.Click("Cancel")))
        {
            form.Show();
            Fill(form, "999000000007", "1000-0000-0007");
            Assert.Contains("Freischaltcode ist ungültig", d.Seen.Single());
        }
        form.Dispose();
        // CheckKey gives false for the same number and code, and no client row has been added.
        Assert.False(new Global().CheckKey(999000000007, "1000-0000-0007"));
        Assert.Equal(before, new Client().GetAllClients().Tables["Mandant"].Rows.Count);
    }

    [Fact]
    public void OpenClientShowsClosedYearsOnlyOnRequest()
    {
        Client open = db.NewClient(2024), closed = db.NewClient(2023);
        // The 2023 client is closed, so the dialog hides it until chkAbgeschlossen is checked.
        closed.CloseClient();
        var dialog = new SelectClient();
        dialog.Show();
        DataGridView grid = Dialogs.Get<DataGridView>(dialog, "dgvMandanten");
        Func<long?, bool> listed = id => grid.Rows.Cast<DataGridViewRow>().Any(r => Convert.ToInt64(r.Cells["MandantID"].Value) == id);
        Assert.True(listed(open.client_id));
        Assert.False(listed(closed.client_id));
        Dialogs.Get<CheckBox>(dialog, "chkAbgeschlossen").Checked = true;
        Assert.True(listed(closed.client_id));
        dialog.Dispose();

        Main main = Start(closed);
        Assert.Equal(closed.client_id, main.client.client_id);
        // A closed year keeps only "Gebucht" of the booking functions and no management nodes.
        TreeView tree = Dialogs.Get<TreeView>(main.navigation, "tvNavi");
        Assert.Equal(new[] { "Gebucht" }, tree.Nodes[0].Nodes.Cast<TreeNode>().Select(n => n.Name));
        Assert.Equal(4, tree.Nodes.Count);
        main.Close();
    }

    [Fact]
    public void EveryNavigationEntryOpensItsForm()
    {
        Client client = db.NewClient(2024);
        Main main = Start(client);
        // Entries and form getters are paired by index, so both arrays must keep the same order
        // and the same length of 18.
        string[] entries = { "Buchung erfassen", "Adressen", "Standardbuchungen", "Gebucht", "Bestandskonten", "Einnahme-/Ausgabekonten",
            "Import", "Quittungsdruck", "Quittungsdruck aktivieren", "Projekte", "Vermögensgegenstände", "Buchungsjournal",
            "Projektjournal", "Zuwendungen", "Steuerliste", "Einnahme-/Ausgabekonten Einzeldaten", "Bestandskonten mit Salden", "Jahresabschlussbericht" };
        Func<Form>[] forms = { () => main.booking, () => main.adress, () => main.standard, () => main.booked, () => main.inventory, () => main.income,
            () => main.imp_person, () => main.receipt, () => main.act_receipt, () => main.project, () => main.asset, () => main.journal,
            () => main.project_journal, () => main.donation, () => main.taxes, () => main.incomeexpense, () => main.balance, () => main.statement };
        using (new Dialogs(Dialogs.Click("OK")))   // Quittungsdruck: no permission yet
            for (int i = 0; i < entries.Length; i++)
            {
                Entry(main, entries[i]);
                // The getter is called anew each time, because the form field may be filled only
                // when its entry opens.
                Pump(() => forms[i]().Visible);
                Assert.True(forms[i]().Visible && forms[i]().MdiParent == main, entries[i]);
            }
        // The year-end form disables the others until it closes; a reused form only hides.
        Assert.False(main.booking.Enabled);
        // Closing the year-end form enables the other forms again.
        main.statement.Close();
        Assert.True(main.booking.Enabled);
        main.booking.Close();
        Assert.False(main.booking.Visible || main.booking.IsDisposed);
        main.Close();
    }

    [Fact]
    public void EditClientListsWhatIsMissingThenSavesTheCorrectedChange()
    {
        Client client = db.NewClient(2024);
        // Using test_client as the ident sends the edit through the test branch, which keeps the
        // Testmandant prefix.
        client.Client_ident = client.test_client;
        client.Client_name = "Testmandant Alt";
        client.UpdateClient();
        Main main = Start(client);
        // An incomplete save lists its reason; the corrected one goes through in the same dialog,
        // and the test branch keeps the name typed, behind its prefix.
        using (var d = new Dialogs(Dialogs.On<EditClient>(f =>
        {
            Text(f, "tbxOrt", "Neustadt");
            // A four-digit PLZ makes the first save fail, and the second window Dialogs sees must
            // be that refusal.
            Text(f, "tbxPLZ", "1234");
            Click(f, "btnAnlegen");
            Text(f, "tbxPLZ", "12347");
            Text(f, "tbxGlname", "Kasse Süd");
            Click(f, "btnAnlegen");
            // The dialog is closed here only if the second save left it open.
            if (f.Visible) f.Close();
        }), Dialogs.Click("OK")))
        {
            Dialogs.Call(main, "EditClient");
            Assert.Contains("Es wurde keine korrekte PLZ angegeben.", d.Seen[1]);
        }
        Assert.Equal("12347", main.client.Post_code);
        Assert.Equal("Neustadt", main.client.Location);
        // Main's client and the navigation's client must both show the change.
        Assert.Equal("Neustadt", main.navigation.client.Location);
        Assert.Equal("Testmandant Kasse Süd", main.client.Client_name);
        main.Close();
    }

    [Fact]
    public void PasswordIsSetThenAskedAtStartAndChangedWithTheOldOne()
    {
        Client client = db.NewClient(2024);
        // Each call returns a handler that types the text into the password dialog and accepts it.
        // The handlers are used in the order listed.
        Action<Form> type(string text) => Dialogs.On<Kassenbuch.GUI.PasswordImport>(f => { f.tbxPassword.Text = text; f.AcceptButton.PerformClick(); });
        var main = new Main();
        try
        {
            // Setting a first password asks for it twice and then shows a message that is
            // confirmed.
            using (new Dialogs(type("geheim"), type("geheim"), Dialogs.Click("OK")))
                Dialogs.Call(main, "SetPassword");
            Assert.True(new Login().CheckPassword("geheim"));

            // At start, a wrong password is refused with a message, the second try passes, and
            // then the client dialog opens.
            using (var d = new Dialogs(type("falsch"), Dialogs.Click("OK"), type("geheim"), Dialogs.On<SelectClient>(f => Pick(f, client))))
            {
                main.Show();
                Pump(() => main.navigation != null && main.navigation.Visible);
                Assert.Contains("Das Passwort ist falsch.", d.Seen[1]);
            }
            // A change with a wrong old password is refused and leaves geheim in place.
            using (new Dialogs(type("falsch"), Dialogs.Click("OK")))
                Dialogs.Call(main, "SetPassword");
            Assert.True(new Login().CheckPassword("geheim"));
            // A change asks for the old password and then for the new one twice.
            using (new Dialogs(type("geheim"), type("neu"), type("neu"), Dialogs.Click("OK")))
                Dialogs.Call(main, "SetPassword");
            Assert.True(new Login().CheckPassword("neu"));
        }
        finally
        {
            // The login is set back to an empty password because the database is shared by the
            // collection.
            new Login().UpdateLogin("");
            main.Close();
        }
    }

    [Fact]
    public void BackupAndRestoreBringBackTheDataOfTheBackup()
    {
        Client client = db.NewClient(2024);
        string folder = Path.Combine(db.Folder, "Sicherung");
        Directory.CreateDirectory(folder);
        var connect = new DBConnect();
        using (new Dialogs(Dialogs.Click("OK")))
            Assert.True(connect.CreateBackup(folder));
        string backup = Directory.GetFiles(folder, "*BackEnd.backup").Single();
        // This client exists only after the backup was made, so restoring the backup must remove
        // it.
        Client later = db.NewClient(2025);
        // A backup that cannot be read leaves the database as it is
        using (new Dialogs(Dialogs.Click("OK")))
            Assert.False(connect.ResetBackup(Path.Combine(folder, "fehlt.backup")));
        Assert.Single(new Client().GetAllClients().Tables["Mandant"].Select("MandantID = " + later.client_id));
        using (new Dialogs(Dialogs.Click("OK")))
            Assert.True(connect.ResetBackup(backup));
        DataTable clients = new Client().GetAllClients().Tables["Mandant"];
        Assert.Single(clients.Select("MandantID = " + client.client_id));
        // Restoring brings back the state of the backup: the earlier client is still there and the
        // later one is gone.
        Assert.Empty(clients.Select("MandantID = " + later.client_id));
    }

    [Fact]
    public void ExportedClientIsImportedAsANewClientWithItsData()
    {
        Client client = db.NewClient(2024);
        var booking = new Classes.Booking { client = client, Booking_number = 1, Booking_date = new DateTime(2024, 5, 1), Booking_text = "Beitrag" };
        booking.Account1 = "1020";
        booking.Account2 = "2000";
        booking.Figure = 12;
        Assert.False(booking.SetBooking());
        string desktop = Path.Combine(db.Folder, "Desktop");
        Directory.CreateDirectory(desktop);
        // The exports are looked for in this folder, which is set as the desktop through
        // XDG_DESKTOP_DIR and cleared again in finally.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", desktop);
        try
        {
            using (new Dialogs(Dialogs.Click("OK"), Dialogs.Click("OK")))
                new DBConnect().ExportClient(client, false);
            string export = Directory.GetFiles(desktop, "*.export").Single();
            // This is the highest MandantID before the import; the imported client must get a
            // larger one.
            int maxMaID = new Client().GetAllClients().Tables["Mandant"].Rows.Cast<DataRow>().Max(r => Convert.ToInt32(r["MandantID"]));
            // The source client is deleted so that the import arrives as a new client.
            client.DeleteClient();
            // A file that is no export database is refused with its reason
            string other = Path.Combine(desktop, "Notiz.export");
            File.WriteAllText(other, "Notiz");
            using (var d = new Dialogs(Dialogs.File(other), Dialogs.Click("OK")))
            {
                new DBConnect().ImportClient();
                Assert.Equal(2, d.Seen.Count);
            }
            using (new Dialogs(Dialogs.File(export)))
                new DBConnect().ImportClient();
            // The imported client is found by its Gliederungsname, because its id is new.
            DataRow imported = new Client().GetAllClients().Tables["Mandant"].Select("Gliederungsname = '" + client.Client_name + "'").Single();
            Assert.True(Convert.ToInt32(imported["MandantID"]) > maxMaID);
            var copy = new Client { client_id = Convert.ToInt64(imported["MandantID"]) };
            copy.GetClient();
            // The one booking of the export comes along with the client.
            Assert.Single(new Classes.Booking { client = copy }.GetBookings().Tables["Buchungen"].Rows);

            using (new Dialogs(Dialogs.Click("OK"), Dialogs.Click("OK")))
                new DBConnect().ExportClient(copy, true);
            string donations = Directory.GetFiles(desktop, "*_Zuwendungen.export").Single();
            using (var c = new Mono.Data.Sqlite.SqliteConnection("Data Source=" + donations))
            {
                c.Open();
                var cmd = c.CreateCommand();
                // The two counts are summed, so that file may hold no bookings and no accounts of
                // any other client. ExecuteScalar returns the SQLite integer as a long, hence 0L.
                cmd.CommandText = "SELECT (SELECT count(*) FROM Buchungen) + (SELECT count(*) FROM KtMa WHERE MaID <> " + copy.Client_number + ")";
                Assert.Equal(0L, cmd.ExecuteScalar());
            }
        }
        finally
        {
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", null);
        }
    }

    [Fact]
    public void RepairedCountersGiveNewRowsIdsPastTheHighest()
    {
        Client client = db.NewClient(2024);
        // After the counters are repaired, a new client must get an id above the highest existing
        // MandantID.
        new DBConnect().repairAutoIncrement();
        long highest = Convert.ToInt64(new Client().GetAllClients().Tables["Mandant"].Compute("Max(MandantID)", ""));
        Assert.True(db.NewClient(2024).client_id > highest);
    }

    [Fact]
    public void ChosenBackEndIsSavedAndLinked()
    {
        Client client = db.NewClient(2024);
        string backEnd = Path.Combine(db.Folder, "MDB", "BackEnd.mdb"), copy = Path.Combine(db.Folder, "Anderer", "BackEnd.mdb");
        Directory.CreateDirectory(Path.GetDirectoryName(copy));
        // The copy is made before the next client is added, so both files start with the same
        // clients.
        File.Copy(backEnd, copy);
        var settings = new Kassenbuch.Properties.Settings();
        try
        {
            using (new Dialogs(Dialogs.File(copy)))
                Assert.True(new DBConnect().SetDatabase(true));
            Assert.Equal(copy, new Kassenbuch.Properties.Settings().BackEndConnect);
            db.NewClient(2025);
            // The new client lands only in the chosen copy, which gives one more Mandant row there
            // than in the original.
            Assert.Equal(CountIn(backEnd) + 1, CountIn(copy));
        }
        finally
        {
            // The setting is cleared and the tables are linked back to the fixture's back end, so
            // later facts use it again.
            settings.BackEndConnect = "";
            settings.Save();
            new DBConnect().UpdateLinkTables(backEnd);
        }
    }

    static int CountIn(string file)
    {
        // Opens the file directly with SQLite, bypassing the program's classes, and counts its
        // clients.
        using (var c = new Mono.Data.Sqlite.SqliteConnection("Data Source=" + file))
        {
            c.Open();
            var cmd = c.CreateCommand();
            cmd.CommandText = "SELECT count(*) FROM Mandant";
            return Convert.ToInt32(cmd.ExecuteScalar());
        }
    }
}
