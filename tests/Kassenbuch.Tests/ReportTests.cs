/*
 * Runs the Kassenbuch reports end to end. Each test fills a fresh client year through the booking
 * and person classes, opens a report through a Desk that hosts Main and its Navigation, and reads
 * the rows bound to the report viewer. Year books the same eight entries every time, so each
 * expected figure below follows from them plus the few bookings a test adds. New report windows
 * are found by comparing Application.OpenForms before and after an action, so Desk must be
 * disposed to close them before the next test.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Classes;
using ElveNia;
using Kassenbuch;
using Microsoft.Reporting.WinForms;
using Xunit;

// The reports as the program opens them: an entry of the Navigation (directly or through its
// report form's button) shows TelnoLixReport windows, whose data sources are read here.
[Collection("Kassenbuch database")]
public class ReportTests
{
    /// <summary>
    /// Shared fixture of the "Kassenbuch database" collection, which xUnit injects through the
    /// constructor; tests in one collection do not run in parallel.
    /// </summary>
    readonly KassenbuchDb db;

    public ReportTests(KassenbuchDb db) { this.db = db; }

    /// <summary>
    /// Saves one booking with Account1 as the first account, Account2 as the counter account and
    /// the defaults for everything the caller omits.
    /// </summary>
    internal static void Book(Client client, long number, string date, string konto1, string konto2, double figure, string text,
        long? person = null, string donation = "", string tax = "", bool booked = true)
    {
        var b = new Classes.Booking { client = client };
        b.Booking_number = number;
        b.Booking_date = DateTime.Parse(date);
        b.Booking_text = text;
        b.Account1 = konto1;
        b.Account2 = konto2;
        b.Figure = figure;
        b.person.Person_id = person;
        b.Donation = donation;
        b.Tax = tax;
        b.Booked = booked;
        // SetBooking's result works as an error flag: when it returns true, the assert fails and
        // shows the joined error_msg.
        Assert.False(b.SetBooking(), string.Join(" ", b.error_msg));
    }

    internal static long Person(Client client, string type, string first, string name)
    {
        var p = new Person { client = client, Type = type, Title = type == "natürliche Person" ? "Frau" : "", First_name = first, Family_name = name, Member = "Mitglied",
            Country_code = "D", Street = "Lindenweg 2", Post_code = "12345", Location = "Musterstadt", District = "" };
        Assert.False(p.SetPerson(), string.Join(" ", p.error_msg));
        // Returns the highest AID in the Adressen table, which the caller takes as the id of the
        // person just saved.
        return p.GetPersons().Tables["Adressen"].Rows.Cast<DataRow>().Max(r => Convert.ToInt64(r["AID"]));
    }

    // A year of a client: opening cash 500, a fee, postage, a grant paid and the four kinds of donations.
    internal static Client Year(KassenbuchDb db, int year)
    {
        // With booked entries 1 to 7 the cash account 1010 ends at 500 + 120 - 80.5 - 25 + 50 + 40
        // + 60 = 664.5; entry 8 (30) is left unbooked, and 1020 receives only the 300.
        Client client = db.NewClient(year);
        var cash = new Account { client = client, Account_number = "1010" };
        cash.GetAccount();
        cash.Start_figure = 500;
        // The start figure is written on its own call, after GetAccount has loaded the account.
        cash.UpdateStartFigure();
        string y = "." + year;
        // The journal test expects this text to appear as "Beitrag 02", the month of the booking
        // date.
        Book(client, 1, "05.02" + y, "1010", "2000", 120, "Beitrag @BU_MONAT@");
        Book(client, 2, "10.03" + y, "1010", "4200", 80.5, "Porto", tax: "19%");
        Book(client, 3, "11.03" + y, "1010", "4700", 25, "Zuschuss OV");
        Book(client, 4, "01.04" + y, "1010", "2210", 50, "Spende", Person(client, "natürliche Person", "Dr. Anna", "Müller"), "Geldzuwendung");
        Book(client, 5, "02.04" + y, "1020", "2300", 300, "Spende", Person(client, "juristische Person", "", "Bäckerei GmbH"), "Geldzuwendung");
        Book(client, 6, "03.04" + y, "1010", "2220", 40, "Sammlung Sommerfest", donation: "Geldzuwendung");
        Book(client, 7, "04.04" + y, "1010", "2100", 60, "Beitrag", Person(client, "natürliche Person", "Uwe", "Rat"), "Mandatsträgerbeitrag");
        Book(client, 8, "05.04" + y, "1010", "4500", 30, "Saalmiete", booked: false);
        return client;
    }

    internal static DataRowView[] Rows(TelnoLixReport report, string source)
    {
        // Expects exactly one ReportViewer on the form; a missing data source name makes the cast
        // below fail.
        ReportDataSource data = report.Controls.OfType<ReportViewer>().Single().LocalReport.DataSources[source];
        // The data source's value is a BindingSource, so its List gives the rows in the order the
        // report shows them.
        return ((BindingSource)data.Value).List.Cast<DataRowView>().ToArray();
    }

    static double[] Figures(IEnumerable<DataRowView> rows, string column)
    {
        return rows.Select(r => Convert.ToDouble(r[column])).ToArray();
    }

    // Main with the client's Navigation, as Main.ShowClient sets them up; message boxes get the
    // answers the test gives by caption (OK or No where none is given).
    internal sealed class Desk : IDisposable
    {
        public readonly Main Main = new Main();
        public readonly Navigation Navigation;
        public readonly List<string> Captions = new List<string>();
        /// <summary>
        /// Ticks every 100 ms; its handler answers dialogs that block the test thread, because
        /// modal loops keep running the timer.
        /// </summary>
        readonly Timer timer = new Timer { Interval = 100 };

        public Desk(Client client, Dictionary<string, DialogResult> answers = null)
        {
            timer.Tick += (s, e) =>
            {
                // Main's start asks for the client to open; the test has opened it already.
                foreach (SelectClient dialog in Application.OpenForms.OfType<SelectClient>().Where(f => f.Visible).ToList())
                    dialog.DialogResult = DialogResult.Cancel;
                // Boxes are recognised by the type name MessageBoxForm. Each caption is recorded
                // so a test can check which questions were asked.
                foreach (Form box in Application.OpenForms.Cast<Form>().Where(f => f.GetType().Name == "MessageBoxForm" && f.Visible).ToList())
                {
                    lock (Captions)
                        Captions.Add(box.Text);
                    DialogResult answer;
                    if (answers == null || !answers.TryGetValue(box.Text, out answer))
                        answer = box.Controls.OfType<Button>().Any(b => b.Text == "No") ? DialogResult.No : DialogResult.OK;
                    // Sets the result through the box's own message queue, after the tick handler
                    // has returned.
                    box.BeginInvoke((MethodInvoker)(() => box.DialogResult = answer));
                }
            };
            // Started before Main.Show, so any dialog that Main's start raises is answered rather
            // than left waiting.
            timer.Start();
            Main.Show();
            Main.client = client;
            // Wires the Navigation to Main both ways, the way the program connects them.
            Navigation = new Navigation { client = client, parent = Main, MdiParent = Main };
            Main.navigation = Navigation;
            Navigation.Show();
        }

        // Double-clicks the Navigation entry and returns the report windows it opened.
        public List<TelnoLixReport> Open(string node)
        {
            List<TelnoLixReport> before = Application.OpenForms.OfType<TelnoLixReport>().ToList();
            // The first control named tvNavi anywhere in the Navigation. Nodes.Find matches node
            // names (keys), and an unknown name throws on [0].
            TreeView tree = (TreeView)Navigation.Controls.Find("tvNavi", true)[0];
            tree.SelectedNode = tree.Nodes.Find(node, true)[0];
            // Calls the private double-click handler by reflection, so no real mouse input or
            // visible focus is needed.
            typeof(Navigation).GetMethod("tvNavi_DoubleClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(Navigation, new object[] { tree, EventArgs.Empty });
            return Application.OpenForms.OfType<TelnoLixReport>().Except(before).ToList();
        }

        // Opens the report form of the entry and presses its "Übersicht anzeigen".
        public TelnoLixReport Show(string node, Form form)
        {
            // Opening the entry creates or shows the report form passed in. The button press must
            // then add exactly one report window, or Single throws.
            Open(node);
            List<TelnoLixReport> before = Application.OpenForms.OfType<TelnoLixReport>().ToList();
            Click(form, "btnDruck");
            return Application.OpenForms.OfType<TelnoLixReport>().Except(before).Single();
        }

        // Raises the button's Click as a mouse click does (PerformClick needs a visible window).
        public static void Click(Form form, string button)
        {
            // OnClick raises Click as a mouse click would.
            typeof(Button).GetMethod("OnClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form.Controls.Find(button, true)[0], new object[] { EventArgs.Empty });
        }

        public void Dispose()
        {
            // The timer is stopped first. Report windows are disposed on their own because they
            // may not be children of Main.
            timer.Dispose();
            foreach (Form f in Application.OpenForms.OfType<TelnoLixReport>().ToList())
                f.Dispose();
            Main.Dispose();
        }
    }

    static T Control<T>(Form form, string name) where T : Control
    {
        // Searches all nested controls by name; the cast throws if the first match is of another
        // type.
        return (T)form.Controls.Find(name, true)[0];
    }

    [Fact]
    public void JournalsShowTheBookingsOfTheYear()
    {
        Client client = Year(db, 2024);
        var project = new Project { client = client, Project_name = "Sommerfest", Description = "", Active = true };
        project.SetProject();
        var b = new Classes.Booking { client = client, Booking_number = 9, Booking_date = new DateTime(2024, 6, 1), Booking_text = "Getränke",
            Account1 = "1010", Account2 = "4500", Figure = 45, Booked = true };
        b.project.client = client;
        // Project_id is the last index of the list FillProjektId fills, where the project just
        // saved is expected.
        b.project.FillProjektId();
        b.Project_id = b.project.liProject_id.Count - 1;
        Assert.False(b.SetBooking());
        using (var desk = new Desk(client))
        {
            DataRowView[] journal = Rows(desk.Show("Buchungsjournal", desk.Main.journal), "TelnoLixDataSet_Journal");
            Assert.Equal(new[] { "Beitrag 02", "Porto", "Zuschuss OV" }, journal.Take(3).Select(r => r["BText"]));
            // Booked entries 1 to 7 and the project booking (45) appear; the unbooked 30 does not.
            Assert.Equal(new[] { 120, 80.5, 25, 50, 300, 40, 60, 45 }, Figures(journal, "Betrag"));

            // Only the booking linked to a project shows in the project journal.
            Assert.Equal(new[] { 45.0 }, Figures(Rows(desk.Show("Projektjournal", desk.Main.project_journal), "TelnoLixDataSet_Journal"), "Betrag"));
            Assert.Equal("Sommerfest", Rows(desk.Open("Projekt Übersicht").Single(), "TelnoLixDataSet_Journal").Single()["Projekt"]);
            Assert.Empty(Rows(desk.Open("Anfangsbestandskorrekturen").Single(), "TelnoLixDataSet_Journal"));
        }
    }

    [Fact]
    public void AccountReportsShowBalancesAndTotals()
    {
        Client client = Year(db, 2024);
        using (var desk = new Desk(client))
        {
            DataRowView[] overview = Rows(desk.Open("Bestandskonten Übersicht").Single(), "TelnoLixDataSet_RBBestand");
            // One sum for each asset account: 1010 at 664.5 as traced in Year, 1020 at 300, and
            // the third at 0.
            Assert.Equal(new[] { 664.5, 300, 0 }, Figures(overview, "Summe"));
            // the list of the account management counts the unposted booking too
            Assert.Equal(new[] { 634.5, 300, 0 }, Figures(Rows(desk.Open("ListeBKonten").Single(), "TelnoLixDataSet_Konten"), "Summe"));
            // The income and expense account list has 80.5 on 4200, the single posting account.
            DataRowView[] ea = Rows(desk.Open("ListeEAKonten").Single(), "TelnoLixDataSet_Konten");
            Assert.Equal(80.5, Convert.ToDouble(ea.Single(r => (string)r["Kontonummer"] == "4200")["Summe"]));

            // The first Open creates desk.Main.balance so its account box can be set; Show then
            // opens the entry again and prints with that selection.
            desk.Open("Bestandskonten mit Salden");
            ComboBox account = Control<ComboBox>(desk.Main.balance, "cbxKVon");
            account.SelectedIndex = account.Items.IndexOf("1020");
            TelnoLixReport balance = desk.Show("Bestandskonten mit Salden", desk.Main.balance);
            // For 1020 the journal has a carry-forward row and the 300 donation, so the running
            // balance ends at 300.
            Assert.Equal(new[] { "Vorsaldo", "Spende" }, Rows(balance, "TelnoLixDataSet_Journal").Select(r => r["BText"]));
            Assert.Equal(300, Convert.ToDouble(Rows(balance, "TelnoLixDataSet_Journal").Last()["Saldo"]));

            DataRowView[] single = Rows(desk.Show("Einnahme-/Ausgabekonten Einzeldaten", desk.Main.incomeexpense), "TelnoLixDataSet_Journal");
            // This list includes the unbooked 30 but not the project booking.
            Assert.Equal(new[] { 120, 80.5, 25, 50, 300, 40, 60, 30 }, Figures(single, "Betrag"));
        }
    }

    [Fact]
    public void DonationAndTaxListsShowTheirBookings()
    {
        Client client = Year(db, 2024);
        using (var desk = new Desk(client))
        {
            DataRowView donation = Rows(desk.Show("Zuwendungen", desk.Main.donation), "TelnoLixDataSet_Personen").Single();
            Assert.Equal("Müller", donation["Nachname"]);
            // Only Müller's 50 is listed, the donation by a natural person. The company's 300 and
            // the person-less collection are left out.
            Assert.Equal(50.0, donation["Betrag"]);
            DataRowView tax = Rows(desk.Show("Steuerliste", desk.Main.taxes), "TelnoLixDataSet_Steuer").Single();
            // 80.5 gross at 19%: net 80.5 / 1.19 ≈ 67.65 and tax 80.5 − 67.65 = 12.85, compared
            // after rounding to two places.
            Assert.Equal(new[] { 80.5, 12.85, 67.65 }, new[] { "Betrag", "Steuerbetrag", "Netto" }.Select(c => Math.Round(Convert.ToDouble(tax[c]), 2)));
        }
    }

    [Fact]
    public void ProvisionalAnnualReportShowsEveryPartThatHasData()
    {
        Client client = Year(db, 2024);
        using (var desk = new Desk(client))
        {
            List<TelnoLixReport> reports = desk.Open("vorl. Jahresabschlussbericht");
            // Nine reports in this order, matched by each window's report field.
            Assert.Equal(new[] { "RBEA", "RBKonten", "RBAngaben", "Beitrag", "JurPersonen", "Sammlung", "NatPersonen", "EAKonten", "PrüfBlatt" },
                reports.Select(r => r.report));
            // Income from booked entries: 120 + 50 + 300 + 40 + 60 = 570. Expenses: 80.5 + 25 =
            // 105.5. The unbooked 30 is in neither.
            Assert.Equal(570, Figures(Rows(reports[0], "TelnoLixDataSet_Einnahmen"), "HPKSumme").Sum());
            Assert.Equal(105.5, Figures(Rows(reports[0], "TelnoLixDataSet_Ausgaben"), "Summe").Sum());
            // Closing balances 664.5 + 300 + 0 = 964.5.
            Assert.Equal(964.5, Figures(Rows(reports[1], "TelnoLixDataSet_RBBestand"), "Summe").Sum());
            // The contribution, legal person, collection and natural person reports each hold one
            // row. The collection row has no person, so its surname is empty.
            Assert.Equal(new[] { "Rat", "Bäckerei GmbH", "", "Müller" }, reports.Skip(3).Take(4).Select(r => Rows(r, "TelnoLixDataSet_Personen").Single()["Nachname"].ToString()));
            // The expense journal of this report holds only the 4700 entry.
            Assert.Equal("Zuschuss OV", Rows(reports[7], "TelnoLixDataSet_Journal").Single()["BText"]);
            Assert.Equal("Ortsverein", Rows(reports[8], "TelnoLixDataSet_Mandant").Single()["Ebene"]);
            Assert.Equal("", reports[0].rbPath);
        }
    }

    [Fact]
    public void ReceiptFormShowsTheEnclosureOfTheDonations()
    {
        Client client = Year(db, 2024);
        long anna = Person(client, "natürliche Person", "Eva", "Adler");
        Book(client, 10, "01.05.2024", "1010", "2210", 20, "Spende", anna, "Geldzuwendung");
        Book(client, 11, "01.06.2024", "1010", "2210", 30, "Spende", anna, "Geldzuwendung");
        // The "Fortfahren" question is answered Yes; every other box gets the Desk default.
        using (var desk = new Desk(client, new Dictionary<string, DialogResult> { { "Fortfahren", DialogResult.Yes } }))
        {
            desk.Open("Quittungsdruck");
            Receipt receipt = desk.Main.receipt;
            Control<RadioButton>(receipt, "rbtnNurAnlage").Checked = true;
            // With "Nur Anlage" chosen, printing one receipt opens a TelnoLixQuittungen window
            // instead of a TelnoLixReport.
            Desk.Click(receipt, "btnEinzelnDrucken");
            TelnoLixQuittungen enclosure = Application.OpenForms.OfType<TelnoLixQuittungen>().Single();
            ReportDataSource data = enclosure.Controls.OfType<ReportViewer>().Single().LocalReport.DataSources["TelnoLixDataSet_Quittungen"];
            // The enclosure lists the two donations of the newly added person, 20 and 30.
            Assert.Equal(new[] { 20.0, 30.0 }, Figures(((BindingSource)data.Value).List.Cast<DataRowView>(), "Betrag"));

            // Printed (to a PostScript file of the default printer), the page keeps its margins:
            // what is drawn, the footer at the bottom right included, lies inside them.
            var print = new PrintReport.ReportPrintDocument(enclosure.Controls.OfType<ReportViewer>().Single().LocalReport);
            print.PrinterSettings.PrintToFile = true;
            print.PrinterSettings.PrintFileName = System.IO.Path.Combine(db.Folder, "Anlage.ps");
            // Writes the job to Anlage.ps in the database folder, whose DSC BoundingBox line gives
            // the drawn area as llx lly urx ury in points.
            print.Print();
            float[] box = System.IO.File.ReadLines(print.PrinterSettings.PrintFileName).First(l => l.StartsWith("%%BoundingBox:"))
                .Split(' ').Skip(1).Select(float.Parse).ToArray();
            System.Drawing.Printing.PageSettings page = print.DefaultPageSettings;
            // Margins and paper size are in hundredths of an inch, and a point is 1/72 inch, so
            // multiplying by 0.72 gives points: a margin of 100 becomes 72.
            float points = 0.72f;
            // Left and bottom edges may lie 1 point outside the margin or up to 10 inside it.
            Assert.InRange(box[0], page.Margins.Left * points - 1, page.Margins.Left * points + 10);
            Assert.InRange(box[1], page.Margins.Bottom * points - 1, page.Margins.Bottom * points + 10);
            // The right edge, where the footer ends, must lie within 10 points inside the right
            // margin.
            Assert.InRange(box[2], (page.PaperSize.Width - page.Margins.Right) * points - 10, (page.PaperSize.Width - page.Margins.Right) * points + 1);
            Assert.True(box[3] <= (page.PaperSize.Height - page.Margins.Top) * points + 1);
            // Desk.Dispose closes only TelnoLixReport windows, so the enclosure is disposed here.
            enclosure.Dispose();
        }
    }
}
