/*
 * Routes double-clicks in the navigation tree to the forms and reports for the current client and
 * booking year. Each node's Name, set in the designer part, is compared with fixed strings in
 * tvNavi_DoubleClick. Most matches hand the shared client object to a form kept by the Main window
 * and open it through Main.OpenForm. Report nodes build TelnoLixReport windows inside the same MDI
 * container. When the client's year is closed, CheckClosed removes the editing and management
 * nodes, and NewBookingYear stores a copy of the client for the following year unless that year
 * already exists.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using ElveNia;

namespace Kassenbuch
{
    public partial class Navigation : Form
    {
        /// <summary>
        /// Client whose name and year Load puts in the title and whose Closed flag CheckClosed
        /// reads; every form and report opened from this window receives this same object.
        /// </summary>
        public Classes.Client client = new Classes.Client();
        /// <summary>
        /// Must hold the Main window before any double-click, because tvNavi_DoubleClick casts it
        /// to Main and uses Main's form fields.
        /// </summary>
        public Form parent = new Form();

        public Navigation()
        {
            InitializeComponent();
            // Expands the first two top-level groups, Kassenbuchfunktionen and Berichte, so their
            // entries are visible from the start; the other six groups stay collapsed.
            tvNavi.Nodes[0].Expand();
            tvNavi.Nodes[1].Expand();
        }

        private void Navigation_Load(object sender, EventArgs e)
        {
            // The title is the client name and the booking year joined by a single space.
            this.Text  = client.Client_name + " " + client.Booking_year.ToString();
            // Load runs before the form is first displayed, so a closed year never shows the
            // editing nodes.
            CheckClosed();
        }

        private void Navigation_Activated(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// For a closed booking year, removes the four management groups at indices 4 to 7 and,
        /// under Kassenbuchfunktionen, Standardbuchungen and Buchung erfassen, which leaves Gebucht
        /// as that group's only entry. The Count &gt; 5 test means it only acts on the full tree of
        /// eight groups; afterwards four remain, so further calls change nothing.
        /// </summary>
        public void CheckClosed()
        {
            if (client.Closed && tvNavi.Nodes.Count > 5)
            {
                // Removal runs from the highest index down, because removing a node shifts the
                // indices of the nodes after it; removing index 4 first would leave index 7 out of
                // range.
                tvNavi.Nodes.Remove(tvNavi.Nodes[7]);   // Anlagenverwaltung
                tvNavi.Nodes.Remove(tvNavi.Nodes[6]);   // Projektverwaltung
                tvNavi.Nodes.Remove(tvNavi.Nodes[5]);   // Adressverwaltung
                tvNavi.Nodes.Remove(tvNavi.Nodes[4]);   // Kontenverwaltung
                // LastNode and FirstNode are read again at each step: Standardbuchungen goes
                // first, then Buchung erfassen is the first child.
                tvNavi.Nodes[0].Nodes.Remove(tvNavi.Nodes[0].LastNode); // Standardbuchungen
                tvNavi.Nodes[0].Nodes.Remove(tvNavi.Nodes[0].FirstNode);   // Buchung erfassen
            }
        }

        /// <summary>
        /// Compares the selected node's Name, not its displayed Text; the names are unique, so at
        /// most one branch runs. Group nodes such as Berichte match no branch. Where Name and Text
        /// differ, the branch uses the Name, e.g. "Liste Bestandskonten" is handled as
        /// "ListeBKonten".
        /// </summary>
        private void tvNavi_DoubleClick(object sender, EventArgs e)
        {
            // Throws InvalidCastException if parent still holds the default Form instead of the
            // Main window.
            Main calling = (Main)parent;

            // Branches like this reuse a form instance kept by Main: the client is assigned and
            // Main.OpenForm shows that existing form.
            if (tvNavi.SelectedNode.Name == "Buchung erfassen")
            {
                calling.booking.client = client;
                calling.OpenForm(calling.booking);
            }
            if (tvNavi.SelectedNode.Name == "Adressen")
            {
                calling.adress.client = client;
                calling.OpenForm(calling.adress);
            }
            if (tvNavi.SelectedNode.Name == "Standardbuchungen")
            {
                calling.standard.client = client;
                calling.OpenForm(calling.standard);
            }
            if (tvNavi.SelectedNode.Name == "Gebucht")
            {
                calling.booked.client = client;
                calling.OpenForm(calling.booked);
            }
            if (tvNavi.SelectedNode.Name == "Bestandskonten")
            {
                calling.inventory.client = client;
                calling.OpenForm(calling.inventory);
            }
            if (tvNavi.SelectedNode.Name == "Einnahme-/Ausgabekonten")
            {
                calling.income.client = client;
                calling.OpenForm(calling.income);
            }
            // Import gets a new ImportPersons on every double-click, replacing the instance Main
            // held, before the client is set.
            if (tvNavi.SelectedNode.Name == "Import")
            {
                calling.imp_person = new ImportPersons();
                calling.imp_person.client = client;
                calling.OpenForm(calling.imp_person);
            }
            if (tvNavi.SelectedNode.Name == "Quittungsdruck")
            {
                calling.receipt.client = client;
                calling.OpenForm(calling.receipt);
            }
            // Same pattern as Import: a fresh ManagementReceipt replaces Main's instance each
            // time.
            if (tvNavi.SelectedNode.Name == "Quittungsdruck aktivieren")
            {
                calling.act_receipt = new ManagementReceipt();
                calling.act_receipt.client = client;
                calling.OpenForm(calling.act_receipt);
            }
            if (tvNavi.SelectedNode.Name == "Projekte")
            {
                calling.project.client = client;
                calling.OpenForm(calling.project);
            }
            if (tvNavi.SelectedNode.Name == "Vermögensgegenstände")
            {
                calling.asset.client = client;
                calling.OpenForm(calling.asset);
            }
            // Not delegated to Main; the year is created by NewBookingYear below.
            if (tvNavi.SelectedNode.Name == "Neues Buchungsjahr")
            {
                NewBookingYear();
            }
            if (tvNavi.SelectedNode.Name == "Buchungsjournal")
            {
                calling.journal.client = client;
                calling.OpenForm(calling.journal);
            }
            if (tvNavi.SelectedNode.Name == "Projektjournal")
            {
                calling.project_journal.client = client;
                calling.OpenForm(calling.project_journal);
            }
            if (tvNavi.SelectedNode.Name == "Zuwendungen")
            {
                calling.donation.client = client;
                calling.OpenForm(calling.donation);
            }
            if (tvNavi.SelectedNode.Name == "Steuerliste")
            {
                calling.taxes.client = client;
                calling.OpenForm(calling.taxes);
            }
            if (tvNavi.SelectedNode.Name == "Einnahme-/Ausgabekonten Einzeldaten")
            {
                calling.incomeexpense.client = client;
                calling.OpenForm(calling.incomeexpense);
            }
            if (tvNavi.SelectedNode.Name == "Bestandskonten mit Salden")
            {
                calling.balance.client = client;
                calling.OpenForm(calling.balance);
            }
            // Matches the node shown as "Rechenschaftsbericht" under Jahresabschluss. A new
            // ReportFinancialStatement is built each time, and Main disables its other child
            // windows before showing it.
            if (tvNavi.SelectedNode.Name == "Jahresabschlussbericht")
            {
                calling.statement = new ReportFinancialStatement();
                calling.statement.client = client;
                calling.DisableAllChilds();
                calling.OpenForm(calling.statement);
            }

            // Created on every double-click, whatever node is selected; only the provisional
            // statement branch uses it for its record counts.
            Classes.ElveNiaDB days = new Classes.ElveNiaDB();
            // Fixed-asset schedule with the key "Anlagen" and no provisional mark; Duplikat
            // carries the closed state as text, "abgeschlossen" or "nicht abgeschlossen". Setting
            // MdiParent to this window's MdiParent opens the report in the same container as the
            // navigation.
            if (tvNavi.SelectedNode.Name == "Anlagenspiegel")
            {
                ElveNia.TelnoLixReport report = new ElveNia.TelnoLixReport();
                report.Text = "Anlagenspiegel";
                report.Gliederung = client.Client_ident + " " + client.Client_name;
                report.jahr = client.Booking_year;
                report.maid = client.Client_number;
                report.report = "Anlagen";
                report.vorlaufig = "";
                if (!client.Closed) report.Duplikat = "nicht abgeschlossen";
                else report.Duplikat = "abgeschlossen";
                report.client = client;
                report.MdiParent = this.MdiParent;
                report.Show();
            }
            // Flags handed to reports and read back after Show: deleteInventory is threaded
            // through reports 1 and 2, deleteFiles through reports 4 to 7, and deleteBalance goes
            // to report 8, so each report in a chain starts with the value the previous one left.
            // createFiles goes to reports 1, 2 and 4 to 8 and also decides the closing info box.
            bool deleteFiles = true;
            bool deleteInventory = true;
            bool deleteBalance = true;
            bool createFiles = false;
            // Node shown as "vorl. Rechenschaftsbericht". Reports 1 to 3 and 10 always open; 4 to
            // 9, 11 and 12 open only when their ElveNiaDB count for this client number and year is
            // non-zero. The windows appear in the order 1 to 9, 11, 12, then 10.
            if (tvNavi.SelectedNode.Name == "vorl. Jahresabschlussbericht")
            {
                // Shown once, before any report window opens.
                MessageBox.Show("Es werden nur gebuchte Datensätze aufgeführt",
                    "Achtung", MessageBoxButtons.OK, MessageBoxIcon.Information);
                string ender1 = "";
                string typ = "";
                // Maps the client's tier to a plain name (typ, used as report 3's Ebene) and a
                // genitive form (ender1, used as GlTyp for reports 1 to 3); e.g. "UB/KV" gives
                // "Unterbezirk" and "Unterbezirks". Labels are compared as exact strings, and a
                // tier matching no case leaves both values empty.
                switch (client.Client_tier)
                {
                    case "LV/Bezirk":
                        {
                            typ = "Landesverband";
                            ender1 = "Landesverbandes";
                            break;
                        }
                    case "UB/KV":
                        {
                            typ = "Unterbezirk";
                            ender1 = "Unterbezirks";
                            break;
                        }
                    case "Stadverband":
                        {
                            typ = "Stadtverband";
                            ender1 = "Stadtverbands";
                            break;
                        }
                    case "Ortsverein":
                        {
                            typ = "Ortsverein";
                            ender1 = "Ortsvereins";
                            break;
                        }
                    case "Ortsteil/Abteilung":
                        {
                            typ = "Ortsteil";
                            ender1 = "Ortsteils";
                            break;
                        }
                }
                // Reports 1 to 3 get an empty Duplikat and the "Vorläufiger" status instead of the
                // closed-state text used by the later reports.
                string duplikat = "";
                string status = "Vorläufiger";
                ElveNia.TelnoLixReport report1 = new ElveNia.TelnoLixReport();
                report1.client = client;
                report1.Text = "Einnahme-/Ausgabekonten";
                report1.Gliederung = client.Client_ident + " " + client.Client_name;
                report1.jahr = client.Booking_year;
                report1.maid = client.Client_number;
                // Each report in this set gets its own key string in report, while Text sets its
                // window caption.
                report1.report = "RBEA";
                report1.vorlaufig = status;
                report1.Duplikat = duplikat;
                report1.GlTyp = ender1;
                // Report 1 is the only one in this set with verdichtet set to true.
                report1.verdichtet = true;
                report1.createFiles = createFiles;
                report1.deleteFiles = deleteInventory;
                report1.client = client;
                report1.MdiParent = this.MdiParent;
                report1.Show();
                // Read back straight after Show, which returns without waiting for the window to
                // close; whatever report 1 holds at that moment becomes report 2's deleteFiles.
                deleteInventory = report1.deleteFiles;
                
                ElveNia.TelnoLixReport report2 = new ElveNia.TelnoLixReport();
                report2.client = client;
                report2.Text = "Vermögensbestände";
                report2.Gliederung = client.Client_ident + " " + client.Client_name;
                report2.jahr = client.Booking_year;
                report2.maid = client.Client_number;
                report2.report = "RBKonten";
                report2.vorlaufig = status;
                report2.Duplikat = duplikat;
                report2.GlTyp = ender1;
                report2.createFiles = createFiles;
                report2.deleteFiles = deleteInventory;
                report2.client = client;
                report2.MdiParent = this.MdiParent;
                report2.Show();
                deleteInventory = report2.deleteFiles;

                ElveNia.TelnoLixReport report3 = new ElveNia.TelnoLixReport();
                report3.client = client;
                report3.Text = "Weitere Angaben";
                report3.Gliederung = client.Client_ident + " " + client.Client_name;
                report3.jahr = client.Booking_year;
                report3.maid = client.Client_number;
                report3.report = "RBAngaben";
                report3.vorlaufig = status;
                report3.Duplikat = duplikat;
                report3.GlTyp = ender1;
                // Report 3 is the only one given the plain tier name through Ebene.
                report3.Ebene = typ;
                report3.client = client;
                report3.MdiParent = this.MdiParent;
                report3.Show();

                // Constructed and given the client even when its count is zero; the print step
                // below calls PrintReport on it only under the same count test.
                ElveNia.TelnoLixReport report4 = new ElveNia.TelnoLixReport();
                report4.client = client;
                if (days.CountBeiträge(client.Client_number, client.Booking_year) != 0)
                {
                    report4.Text = "Mandatsträgerbeiträge";
                    report4.Gliederung = client.Client_ident + " " + client.Client_name;
                    report4.jahr = client.Booking_year;
                    report4.maid = client.Client_number;
                    report4.report = "Beitrag";
                    if (!client.Closed) report4.Duplikat = "nicht abgeschlossen";
                    else report4.Duplikat = "abgeschlossen";
                    // The range starts at 1 January of the booking year and ends on the current
                    // day in dd.MM.yyyy form, e.g. booking year 2023 gives "01.01.2023" as
                    // Datum_von; reports 5 to 7 build the same range.
                    report4.Datum_von = "01.01." + client.Booking_year.ToString();
                    report4.Datum_bis = DateTime.Now.ToString("dd.MM.yyyy");
                    report4.createFiles = createFiles;
                    report4.deleteFiles = deleteFiles;
                    report4.client = client;
                    report4.MdiParent = this.MdiParent;
                    report4.Show();
                    // The value left by report 4 becomes report 5's starting flag, and so on
                    // through report 7; a report skipped for a zero count leaves deleteFiles
                    // unchanged.
                    deleteFiles = report4.deleteFiles;
                }

                ElveNia.TelnoLixReport report5 = new ElveNia.TelnoLixReport();
                report5.client = client;
                if (days.CountSpendenJur(client.Client_number, client.Booking_year) != 0)
                {
                    report5.Text = "Spenden juristischer Personen";
                    report5.Gliederung = client.Client_ident + " " + client.Client_name;
                    report5.jahr = client.Booking_year;
                    report5.maid = client.Client_number;
                    report5.report = "JurPersonen";
                    if (!client.Closed) report5.Duplikat = "nicht abgeschlossen";
                    else report5.Duplikat = "abgeschlossen";
                    report5.Datum_von = "01.01." + client.Booking_year.ToString();
                    report5.Datum_bis = DateTime.Now.ToString("dd.MM.yyyy");
                    report5.createFiles = createFiles;
                    report5.deleteFiles = deleteFiles;
                    report5.client = client;
                    report5.MdiParent = this.MdiParent;
                    report5.Show();
                    deleteFiles = report5.deleteFiles;
                }

                ElveNia.TelnoLixReport report6 = new ElveNia.TelnoLixReport();
                report6.client = client;
                if (days.CountSpendenSamm(client.Client_number, client.Booking_year) != 0)
                {
                    report6.Text = "Spendensammlung";
                    report6.Gliederung = client.Client_ident + " " + client.Client_name;
                    report6.jahr = client.Booking_year;
                    report6.maid = client.Client_number;
                    report6.report = "Sammlung";
                    if (!client.Closed) report6.Duplikat = "nicht abgeschlossen";
                    else report6.Duplikat = "abgeschlossen";
                    report6.Datum_von = "01.01." + client.Booking_year.ToString();
                    report6.Datum_bis = DateTime.Now.ToString("dd.MM.yyyy");
                    report6.createFiles = createFiles;
                    report6.deleteFiles = deleteFiles;
                    report6.client = client;
                    report6.MdiParent = this.MdiParent;
                    report6.Show();
                    deleteFiles = report6.deleteFiles;
                }

                ElveNia.TelnoLixReport report7 = new ElveNia.TelnoLixReport();
                report7.client = client;
                if (days.CountSpendenNat(client.Client_number, client.Booking_year) != 0)
                {
                    report7.Text = "Spenden natürlicher Personen";
                    report7.Gliederung = client.Client_ident + " " + client.Client_name;
                    report7.jahr = client.Booking_year;
                    report7.maid = client.Client_number;
                    report7.report = "NatPersonen";
                    if (!client.Closed) report7.Duplikat = "nicht abgeschlossen";
                    else report7.Duplikat = "abgeschlossen";
                    report7.Datum_von = "01.01." + client.Booking_year.ToString();
                    report7.Datum_bis = DateTime.Now.ToString("dd.MM.yyyy");
                    report7.createFiles = createFiles;
                    report7.deleteFiles = deleteFiles;
                    report7.client = client;
                    report7.MdiParent = this.MdiParent;
                    report7.Show();
                    deleteFiles = report7.deleteFiles;
                }

                ElveNia.TelnoLixReport report8 = new ElveNia.TelnoLixReport();
                report8.client = client;
                if (days.CountEA(client.Client_number, client.Booking_year) != 0)
                {
                    report8.Text = "Ausgewählte EA-Konten";
                    report8.Gliederung = client.Client_ident + " " + client.Client_name;
                    report8.jahr = client.Booking_year;
                    report8.maid = client.Client_number;
                    report8.report = "EAKonten";
                    report8.vorlaufig = status;
                    if (!client.Closed) report8.Duplikat = "nicht abgeschlossen";
                    else report8.Duplikat = "abgeschlossen";
                    report8.createFiles = createFiles;
                    // Report 8 has its own flag, deleteBalance, independent of the other two
                    // chains.
                    report8.deleteFiles = deleteBalance;
                    report8.client = client;
                    report8.MdiParent = this.MdiParent;
                    report8.Show();
                    deleteBalance = report8.deleteFiles;
                }

                // Reports 9, 11 and 12 receive neither createFiles nor deleteFiles.
                ElveNia.TelnoLixReport report9 = new ElveNia.TelnoLixReport();
                report9.client = client;
                if (days.CountB(client.Client_number, client.Booking_year) != 0)
                {
                    report9.Text = "Ausgewählte Bestands-Konten";
                    report9.Gliederung = client.Client_ident + " " + client.Client_name;
                    report9.jahr = client.Booking_year;
                    report9.maid = client.Client_number;
                    report9.report = "BKonten";
                    report9.vorlaufig = status;
                    if (!client.Closed) report9.Duplikat = "nicht abgeschlossen";
                    else report9.Duplikat = "abgeschlossen";
                    report9.client = client;
                    report9.MdiParent = this.MdiParent;
                    report9.Show();
                }

                ElveNia.TelnoLixReport report11 = new ElveNia.TelnoLixReport();
                report11.client = client;
                if (days.CountAnlagen(client.Client_number, client.Booking_year) != 0)
                {
                    report11.Text = "Anlagenspiegel";
                    report11.Gliederung = client.Client_ident + " " + client.Client_name;
                    report11.jahr = client.Booking_year;
                    report11.maid = client.Client_number;
                    report11.report = "Anlagen";
                    report11.vorlaufig = status;
                    if (!client.Closed) report11.Duplikat = "nicht abgeschlossen";
                    else report11.Duplikat = "abgeschlossen";
                    report11.client = client;
                    report11.MdiParent = this.MdiParent;
                    report11.Show();
                }

                ElveNia.TelnoLixReport report12 = new ElveNia.TelnoLixReport();
                report12.client = client;
                if (days.CountKorrekturen(client.Client_number, client.Booking_year) != 0)
                {
                    report12.Text = "Anfangsbestandskorrekturen";
                    report12.Gliederung = client.Client_ident + " " + client.Client_name;
                    report12.jahr = client.Booking_year;
                    report12.maid = client.Client_number;
                    report12.report = "Korrektur";
                    report12.vorlaufig = status;
                    if (!client.Closed) report12.Duplikat = "nicht abgeschlossen";
                    else report12.Duplikat = "abgeschlossen";
                    report12.client = client;
                    report12.MdiParent = this.MdiParent;
                    report12.Show();
                }

                // The auditors' check sheet always opens last and has neither a provisional mark
                // nor closed-state text.
                ElveNia.TelnoLixReport report10 = new ElveNia.TelnoLixReport();
                report10.client = client;
                report10.Text = "Revisorenprüfblatt";
                report10.Gliederung = client.Client_ident + " " + client.Client_name;
                report10.jahr = client.Booking_year;
                report10.maid = client.Client_number;
                report10.report = "PrüfBlatt";
                report10.vorlaufig = "";
                report10.Duplikat = "";
                report10.client = client;
                report10.MdiParent = this.MdiParent;
                report10.Show();

                // The folder name joins the client ident, "_RBDateien_" and the year, e.g. ident
                // "123" with year 2023 gives "123_RBDateien_2023".
                if (createFiles) MessageBox.Show("Die Exportdateien wurden auf dem Desktop in dem Ordner " 
                    + client.Client_ident + "_RBDateien_" + client.Booking_year + " abgelegt",
                    "Dateien angelegt", MessageBoxButtons.OK, MessageBoxIcon.Information);
                // Printing goes to the default printer without a printer dialog; Yes is the
                // default button.
                DialogResult printall = MessageBox.Show("Alle Formulare gleich drucken? ACHTUNG Standardrucker muss VORHER richtig ausgewählt sein!"
                    , "Drucken", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1);
                if (printall == DialogResult.Yes)
                {
                    report1.PrintReport();
                    report2.PrintReport();
                    report3.PrintReport();
                    // Each conditional report prints only if its count is non-zero; the counts are
                    // queried from the database again here rather than reused from the display
                    // step.
                    if (days.CountBeiträge(client.Client_number, client.Booking_year) != 0)
                        report4.PrintReport();
                    if (days.CountSpendenJur(client.Client_number, client.Booking_year) != 0)
                        report5.PrintReport();
                    if (days.CountSpendenSamm(client.Client_number, client.Booking_year) != 0)
                        report6.PrintReport();
                    if (days.CountSpendenNat(client.Client_number, client.Booking_year) != 0)
                        report7.PrintReport();
                    if (days.CountEA(client.Client_number, client.Booking_year) != 0)
                        report8.PrintReport();
                    if (days.CountB(client.Client_number, client.Booking_year) != 0)
                        report9.PrintReport();
                    if (days.CountAnlagen(client.Client_number, client.Booking_year) != 0)
                        report11.PrintReport();
                    if (days.CountKorrekturen(client.Client_number, client.Booking_year) != 0)
                        report12.PrintReport();
                    // The check sheet prints last, matching the order the windows were opened in.
                    report10.PrintReport();
                }
            }
            // Opens a single report with the key "BÜber" after the same booked-records warning; no
            // Duplikat or provisional mark is set.
            if (tvNavi.SelectedNode.Name == "Bestandskonten Übersicht")
            {
                MessageBox.Show("Es werden nur gebuchte Datensätze aufgeführt",
                    "Achtung", MessageBoxButtons.OK, MessageBoxIcon.Information);
                ElveNia.TelnoLixReport report = new ElveNia.TelnoLixReport();
                report.Text = "Bestandskontenübersicht";
                report.Gliederung = client.Client_ident + " " + client.Client_name;
                report.jahr = client.Booking_year;
                report.maid = client.Client_number;
                report.report = "BÜber";
                report.client = client;
                report.MdiParent = this.MdiParent;
                report.Show();
            }
            // Shows the closed state through Duplikat like Anlagenspiegel, but opens without a
            // warning box.
            if (tvNavi.SelectedNode.Name == "Anfangsbestandskorrekturen")
            {
                ElveNia.TelnoLixReport report = new ElveNia.TelnoLixReport();
                report.Text = "Anfangsbestandskorrekturen";
                report.Gliederung = client.Client_ident + " " + client.Client_name;
                report.jahr = client.Booking_year;
                report.maid = client.Client_number;
                report.report = "Korrektur";
                if (!client.Closed) report.Duplikat = "nicht abgeschlossen";
                else report.Duplikat = "abgeschlossen";
                report.client = client;
                report.MdiParent = this.MdiParent;
                report.Show();
            }
            // Like the overview of asset accounts, but with the key "PÜbersicht" and the closed
            // state in Duplikat.
            if (tvNavi.SelectedNode.Name == "Projekt Übersicht")
            {
                MessageBox.Show("Es werden nur gebuchte Datensätze aufgeführt",
                    "Achtung", MessageBoxButtons.OK, MessageBoxIcon.Information);
                ElveNia.TelnoLixReport report = new ElveNia.TelnoLixReport();
                report.Text = "Projektübersicht";
                report.Gliederung = client.Client_ident + " " + client.Client_name;
                report.jahr = client.Booking_year;
                report.maid = client.Client_number;
                report.report = "PÜbersicht";
                if (!client.Closed) report.Duplikat = "nicht abgeschlossen";
                else report.Duplikat = "abgeschlossen";
                report.client = client;
                report.MdiParent = this.MdiParent;
                report.Show();
            }
            // Node shown as "Liste Bestandskonten"; this list and the one below set neither
            // Duplikat nor vorlaufig.
            if (tvNavi.SelectedNode.Name == "ListeBKonten")
            {
                ElveNia.TelnoLixReport report = new ElveNia.TelnoLixReport();
                report.client = client;
                report.Text = "Liste aller Bestandskonten";
                report.Gliederung = client.Client_ident + " " + client.Client_name;
                report.jahr = client.Booking_year;
                report.maid = client.Client_number;
                report.report = "ListeBKonten";
                report.client = client;
                report.MdiParent = this.MdiParent;
                report.Show();
            }
            // Node shown as "Liste Einnahme-/Ausgabekonten", whose Name is the short key used
            // here.
            if (tvNavi.SelectedNode.Name == "ListeEAKonten")
            {
                ElveNia.TelnoLixReport report = new ElveNia.TelnoLixReport();
                report.client = client;
                report.Text = "Liste aller Einnahme-/Ausgabekonten";
                report.Gliederung = client.Client_ident + " " + client.Client_name;
                report.jahr = client.Booking_year;
                report.maid = client.Client_number;
                report.report = "ListeEAKonten";
                report.client = client;
                report.MdiParent = this.MdiParent;
                report.Show();
            }

        }

        /// <summary>
        /// Creates the following booking year for the current client after confirmation. This
        /// window's client keeps its year; only the clone with the raised year is checked and
        /// stored.
        /// </summary>
        private void NewBookingYear()
        {
            // Offers Booking_year + 1, e.g. a client in 2023 is asked about 2024.
            DialogResult result = MessageBox.Show("Soll für den aktuellen Mandanten " +
                client.Client_name + " das Jahr " + (client.Booking_year + 1).ToString() + " angelegt werden?",
                "Neues Buchungsjahr", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
            if (result == DialogResult.Yes)
            {
                // The client whose ident equals test_client is refused before anything is cloned
                // or checked.
                if (client.Client_ident == client.test_client)
                {
                    MessageBox.Show("In dieser Testversion kann kein neues Buchungsjahr angelegt werden.",
                        "Abschluss nicht möglich", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return;
                }
                // The new Client is replaced at once by the clone, and the raised year on that
                // clone is what CheckYear and SetClient see.
                Classes.Client new_client = new Classes.Client();
                new_client = client.Clone();
                new_client.Booking_year = new_client.Booking_year + 1;
                // CheckYear returning true means the year already exists; the method warns and
                // returns without storing anything.
                if (new_client.CheckYear())
                {
                    MessageBox.Show("Das Buchungsjahr " + new_client.Booking_year + " existiert bereits.",
                        "Neues Buchungsjahr", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }
                // Stores the new year through SetClient; the success message follows directly.
                new_client.SetClient();
                MessageBox.Show("Das Buchungsjahr " + new_client.Booking_year + " wurde erfolgreich angelegt.",
                "Neues Buchungsjahr", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }

        }
    }
}
