/*
 * Runs the year-end close of the current client's booking year and produces the annual report
 * forms. On load, the form checks in turn that the year has bookings, that no records are still
 * unposted (offering to post them) and that no cash box is negative; the `ok` flag carries the
 * result from each check to the next. When the user confirms, the click handler closes the year,
 * clones the client into the following year and opens up to twelve report forms whose options come
 * from the two checkboxes. It then hands the first report to a delegate run through `BeginInvoke`
 * to upload or remove the generated files, and can print every report that was shown. Both the
 * load and closing handlers cast `MdiParent` to `Main`, so the form must be opened as an MDI child
 * of that window.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using Microsoft.Reporting.WinForms;
using System.IO;

namespace Kassenbuch
{
    public partial class ReportFinancialStatement : Form
    {
        /// <summary>
        /// Signature matches `uploadFiles`, so that method can be started through `BeginInvoke`
        /// with the first report and the main window.
        /// </summary>
        private delegate Form MyDelegate(ElveNia.TelnoLixReport report1, Form parent);
        /// <summary>
        /// Public so the caller can set the client before the form loads; the load handler and both
        /// report paths read its year, identifier and closed state.
        /// </summary>
        public Classes.Client client = new Classes.Client();

        private Classes.Global global = new Classes.Global();
        /// <summary>
        /// Gets the client assigned in the load handler and does the booking counts, the posting
        /// and the negative-balance check.
        /// </summary>
        private Classes.Booking booking = new Classes.Booking();

        /// <summary>
        /// Starts true and is cleared by whichever load check fails first; later checks run only
        /// while it is still true.
        /// </summary>
        private bool ok = true;

        private Dictionary<int, ElveNia.TelnoLixReport> reports = new Dictionary<int, ElveNia.TelnoLixReport>();

        private Form parent;
        private Main main;

        /// <summary>
        /// Static, so the last assignment in the click handler is what any later call would reuse.
        /// </summary>
        private static MyDelegate del;

        public ReportFinancialStatement()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Each check can set `ok` to false and rewrite the label and button texts, so the order of
        /// the blocks decides which message the user sees.
        /// </summary>
        private void ReportFinancialStatement_Load(object sender, EventArgs e)
        {
            // The cast throws if the form was not opened with a `Main` window as its MDI parent.
            parent = this.MdiParent;
            main = (Main)parent;

            // A year that is already closed starts with upload unticked; for an open year the
            // designer default (ticked) stays.
            if(client.Closed)
                chkUpload.Checked = false;

            booking.client = client;
            // Appends the year to the designer text, e.g. year N gives "Rechenschaftsbericht N".
            label1.Text += " " + client.Booking_year.ToString();

            // A count of zero or less ends the close here: only the close button stays and both
            // checkboxes are hidden.
            if (booking.CountBookings() <= 0)
            {
                lblText.Text = "Das Buchungjahr " + client.Booking_year.ToString() +
                " enthält keine Buchungen. " +
                "\r\n\r\nUm das Vorjahr zu öffnen im Menü 'Mandant öffnen' den Haken 'Abgeschlossene Buchungsjahre anzeigen' setzen.";
                btnAbschließen.Visible = false;
                btnAbbrechen.Text = "Schließen";
                lblHinweis.Text = "";
                chkFiles.Visible = false;
                chkUpload.Visible = false;
                ok = false;
            }

            // Prüfen, ob noch nicht gebuchte Datensätze existieren
            DataTable tableBookings = booking.GetBookings().Tables[0];
            // `GetBookings` runs even after a failed check, but the prompt only appears while `ok`
            // is true and its first table has at least one row.
            if(ok && tableBookings.Rows.Count != 0)
            {
                DialogResult rc = MessageBox.Show("Es existieren ungebuchte Datensätze, die vorher gebucht werden müssen. Datensätze jetzt buchen?",
                    "Buchen", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1);

                // Yes posts every open record and lets the close continue; No blocks it with an
                // explanatory label.
                if (rc == DialogResult.Yes)
                {
                    booking.BookAll();
                }
                else
                {
                    lblText.Text = "Der Jahresabschluss kann nicht durchgeführt werden.";
                    btnAbbrechen.Text = "Schließen";
                    lblHinweis.Text = "";
                    ok = false;
                }
            }

            if(ok)
            {
                // Reached only when bookings exist and none are left unposted.
                if (booking.CheckCashBoxesNegative())
                {
                    lblText.Text = "Ein oder mehrere Kassenbestände sind negativ. Der Jahresabschluss kann nicht durchgeführt werden.";
                    btnAbbrechen.Text = "Schließen";
                    lblHinweis.Text = "";
                    chkFiles.Visible = false;
                    ok = false;
                }
            }

            // When every check passed, the label shows what the close will do. Otherwise the close
            // button is hidden, leaving the renamed cancel button as the only action.
            if(ok)
                lblText.Text = "Der Jahresabschluss schließt das Buchungjahr " + client.Booking_year.ToString() +
                    " für den Mandant " + client.Client_ident + 
                    " ab. Nach dem Kassenabschluss " +
                    " können die Daten des aktuellen Buchungsjahres nicht mehr geändert werden.";
            else
                btnAbschließen.Visible = false;
        }

        /// <summary>
        /// Closing raises `FormClosing`, which enables the main window's child forms again.
        /// </summary>
        private void btnAbbrechen_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// The confirmation defaults to No (`Button2`), so pressing Enter does not close the year
        /// by accident.
        /// </summary>
        private void btnAbschließen_Click(object sender, EventArgs e)
        {
            DialogResult rc = MessageBox.Show("Wollen Sie das akutelle Buchungsjahr wirklich abschließen? " +
                    "Alle Bearbeitungfunktionen werden gesperrt.",
                    "Abschließen", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2);

            if (rc == DialogResult.Yes)
            {
                // The test client returns before anything is changed or any report is opened.
                if(client.Client_ident == client.test_client)
                {
                    MessageBox.Show("In dieser Testversion kann kein Jahresabschluss durchgeführt werden.", "Abschluss nicht möglich", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return;
                }

                Cursor.Current = Cursors.WaitCursor;

                string duplikat = "";
                String vorlaufig = "";

                Classes.ElveNiaDB db = new Classes.ElveNiaDB();

                Classes.Asset asset = new Classes.Asset();
                asset.client = client;
                // Runs before the closed check, so amortisation for the following year is booked
                // on a first close and also when the reports are produced again.
                asset.BookingAmortisation(client.Booking_year + 1);

                // Only a year that is still open is closed and rolled over. A year that is already
                // closed skips this and its reports carry the "(Duplikat)" mark.
                if (!client.CheckClosed())
                {
                    // Daten abschließen und speichern
                    client.CloseClient();

                    // Mandant clonen,
                    // Jahr hochsetzen
                    // Speichern nur, wenn ein neuer Datensatz entsteht
                    Classes.Client client1 = client.Clone();
                    // The clone is moved to the next year; year N becomes N + 1, while `client`
                    // itself stays on N for all reports below.
                    client1.Booking_year = client.Booking_year + 1;

                    // `CopyClient` is called only when `CheckYear` returns false for the cloned
                    // year.
                    if(!client1.CheckYear())
                        client1.CopyClient();

                    duplikat = "";
                    vorlaufig = "";
                }
                else
                {
                    duplikat = "(Duplikat)";
                }

                string gliederungstyp = "";
                string ebene = "";
                // Maps the client tier to the genitive and plain forms used in report headings; a
                // tier not listed leaves both empty.
                switch (client.Client_tier)
                {
                    case "LV/Bezirk":
                        gliederungstyp = "Landesverbandes";
                        ebene = "Landesverband";
                        break;
                    case "UB/KV":
                        gliederungstyp = "Unterbezirks";
                        ebene = "Unterbezirk";
                        break;
                    case "Ortsteil/Abteilung":
                        gliederungstyp = "Ortsteils";
                        ebene = "Ortsteil";
                        break;
                    case "Stadverband":
                        gliederungstyp = "Stadtverbands";
                        ebene = "Stadtverband";
                        break;
                    case "Ortsverein":
                        gliederungstyp = "Ortsvereins";
                        ebene = "Ortsverein";
                        break;
                    default:
                        break;
                }

                // Re-enables the main window's children and refreshes its navigation, so they
                // reflect the new closed state.
                main.EnableAllChilds();
                main.ReloadNavigation();

                // Report Rechenschaftsbericht öffnen
                bool bDlt1 = true, bDlt2 = true, bDlt3 = true;
                // Reports 1 to 3 and 12 are always created. Report 1 is also the one whose output
                // path and file prefix are later passed to `uploadFiles`.
                ElveNia.TelnoLixReport report1 = new ElveNia.TelnoLixReport();
                report1.client = client;
                report1.Text = "Einnahme-/Ausgabekonten";
                report1.Gliederung = client.Client_ident + " " + client.Client_name;
                report1.jahr = client.Booking_year;
                report1.maid = client.Client_number;
                report1.report = "RBEA";
                report1.vorlaufig = vorlaufig;
                report1.GlTyp = gliederungstyp;
                report1.Duplikat = duplikat;
                // Both checkbox states are read here, at report creation, so later changes to the
                // checkboxes do not reach the reports.
                report1.createFiles = chkFiles.Checked;
                report1.uploadFiles = chkUpload.Checked;
                report1.deleteFiles = bDlt2;
                report1.client = client;
                report1.MdiParent = MdiParent;
                report1.Show();
                report1.WindowState = FormWindowState.Normal;
                // Only report 1 is stored; the later print step uses the local variables instead.
                reports.Add(1, report1);
                // `deleteFiles` is read back after `Show`, so whatever the report set while
                // loading is handed on to the next report that takes this flag.
                bDlt2 = report1.deleteFiles;

                // Report Vermögensbestände
                ElveNia.TelnoLixReport report2 = new ElveNia.TelnoLixReport();
                report2.client = client;
                report2.Text = "Vermögensbestände";
                report2.Gliederung = client.Client_ident + " " + client.Client_name;
                report2.jahr = client.Booking_year;
                report2.maid = client.Client_number;
                report2.report = "RBKonten";
                report2.vorlaufig = vorlaufig;
                report2.GlTyp = gliederungstyp;
                report2.Duplikat = duplikat;
                report2.createFiles = chkFiles.Checked;
                report2.uploadFiles = chkUpload.Checked;
                report2.deleteFiles = bDlt2;
                report2.client = client;
                report2.MdiParent = MdiParent;
                report2.Show();
                report2.WindowState = FormWindowState.Normal;
                bDlt2 = report1.deleteFiles;

                // Report Weitere Angaben
                ElveNia.TelnoLixReport report3 = new ElveNia.TelnoLixReport();
                report3.client = client;
                report3.Text = "Weitere Angaben";
                report3.Gliederung = client.Client_ident + " " + client.Client_name;
                report3.jahr = client.Booking_year;
                report3.maid = client.Client_number;
                report3.report = "RBAngaben";
                report3.vorlaufig = vorlaufig;
                report3.GlTyp = gliederungstyp;
                // Only this report gets the tier in its plain form via `Ebene`; the others receive
                // only the genitive `GlTyp`.
                report3.Ebene = ebene;
                report3.Duplikat = duplikat;
                report3.client = client;
                report3.MdiParent = MdiParent;
                report3.Show();
                report3.WindowState = FormWindowState.Normal;

                // Report Mandatsträgerbeiträge
                ElveNia.TelnoLixReport report4 = new ElveNia.TelnoLixReport();
                report4.client = client;

                // Reports 4 to 11 are opened only when their count is non-zero or unknown; a null
                // count is treated like existing data, so the report is still shown.
                int? anz = db.CountBeiträge(client.Client_number, client.Booking_year);
                if (!anz.HasValue || anz != 0)
                {
                    //Beitrag-Datei schreiben, wenn Datensätze vorhanden
                    report4.Text = "Mandatsträgerbeiträge";
                    report4.Gliederung = client.Client_ident + " " + client.Client_name;
                    report4.jahr = client.Booking_year;
                    report4.maid = client.Client_number;
                    report4.report = "Beitrag";
                    report4.vorlaufig = vorlaufig;
                    report4.Duplikat = "abgeschlossen";
                    // Limits the report to the full calendar year, e.g. for year N it runs from
                    // "01.01.N" to "31.12.N".
                    report4.Datum_von = "01.01." + client.Booking_year;
                    report4.Datum_bis = "31.12." + client.Booking_year;
                    report4.createFiles = chkFiles.Checked;
                    report4.uploadFiles = chkUpload.Checked;
                    // `bDlt1` is threaded through reports 4 to 7: each one starts from the flag
                    // left by the previous one that was shown and writes its own value back.
                    report4.deleteFiles = bDlt1;
                    // With no MDI parent this report opens as a separate top-level window instead
                    // of inside the main window.
                    report4.MdiParent = (Form)null;
                    report4.Show();
                    report4.WindowState = FormWindowState.Normal;
                    bDlt1 = report4.deleteFiles;
                }

                // Report Spenden juristischer Personen
                ElveNia.TelnoLixReport report5 = new ElveNia.TelnoLixReport();
                report5.client = client;
                anz = db.CountSpendenJur(client.Client_number, client.Booking_year);
                if (!anz.HasValue || anz != 0)
                {
                    //Datei schreiben, wenn Datensätze vorhanden
                    report5.Text = "Spenden juristischer Personen";
                    report5.Gliederung = client.Client_ident + " " + client.Client_name;
                    report5.jahr = client.Booking_year;
                    report5.maid = client.Client_number;
                    report5.report = "JurPersonen";
                    report5.vorlaufig = vorlaufig;
                    report5.Duplikat = "abgeschlossen";
                    report5.Datum_von = "01.01." + client.Booking_year;
                    report5.Datum_bis = "31.12." + client.Booking_year;
                    report5.createFiles = chkFiles.Checked;
                    report5.uploadFiles = chkUpload.Checked;
                    report5.deleteFiles = bDlt1;
                    report5.MdiParent = (Form)null;
                    report5.Show();
                    report5.WindowState = FormWindowState.Normal;
                    bDlt1 = report5.deleteFiles;
                }

                // Spendensammlung
                ElveNia.TelnoLixReport report6 = new ElveNia.TelnoLixReport();
                report6.client = client;
                anz = db.CountSpendenSamm(client.Client_number, client.Booking_year);
                if (!anz.HasValue || anz != 0)
                {
                    //Datei schreiben, wenn Datensätze vorhanden
                    report6.Text = "Spendensammlung";
                    report6.Gliederung = client.Client_ident + " " + client.Client_name;
                    report6.jahr = client.Booking_year;
                    report6.maid = client.Client_number;
                    report6.report = "Sammlung";
                    report6.vorlaufig = vorlaufig;
                    report6.Duplikat = "abgeschlossen";
                    report6.Datum_von = "01.01." + client.Booking_year;
                    report6.Datum_bis = "31.12." + client.Booking_year;
                    report6.createFiles = chkFiles.Checked;
                    report6.uploadFiles = chkUpload.Checked;
                    report6.deleteFiles = bDlt1;
                    report6.MdiParent = (Form)null;
                    report6.Show();
                    report6.WindowState = FormWindowState.Normal;
                    bDlt1 = report6.deleteFiles;
                }

                // Spenden natürlicher Personen
                ElveNia.TelnoLixReport report7 = new ElveNia.TelnoLixReport();
                report7.client = client;
                anz = db.CountSpendenNat(client.Client_number, client.Booking_year);
                if (!anz.HasValue || anz != 0)
                {
                    //Datei schreiben, wenn Datensätze vorhanden
                    report7.Text = "Spenden natürlicher Personen";
                    report7.Gliederung = client.Client_ident + " " + client.Client_name;
                    report7.jahr = client.Booking_year;
                    report7.maid = client.Client_number;
                    report7.report = "NatPersonen";
                    report7.vorlaufig = vorlaufig;
                    report7.Duplikat = "abgeschlossen";
                    report7.Datum_von = "01.01." + client.Booking_year;
                    report7.Datum_bis = "31.12." + client.Booking_year;
                    report7.createFiles = chkFiles.Checked;
                    report7.uploadFiles = chkUpload.Checked;
                    report7.deleteFiles = bDlt1;
                    report7.client = client;
                    report7.MdiParent = MdiParent;
                    report7.Show();
                    report7.WindowState = FormWindowState.Normal;
                    bDlt1 = report7.deleteFiles;
                }

                // Report EA-Konten
                ElveNia.TelnoLixReport report8 = new ElveNia.TelnoLixReport();
                report8.client = client;
                anz = db.CountEA(client.Client_number, client.Booking_year);
                if (!anz.HasValue || anz != 0)
                {
                    //Datei schreiben, wenn Datensätze vorhanden
                    report8.Text = "Ausgewählte EA-Konten";
                    report8.Gliederung = client.Client_ident + " " + client.Client_name;
                    report8.jahr = client.Booking_year;
                    report8.maid = client.Client_number;
                    report8.report = "EAKonten";
                    report8.vorlaufig = vorlaufig;
                    report8.Duplikat = "abgeschlossen";
                    report8.createFiles = chkFiles.Checked;
                    report8.uploadFiles = chkUpload.Checked;
                    // This report uses its own flag `bDlt3`, separate from the chain through
                    // reports 4 to 7.
                    report8.deleteFiles = bDlt3;
                    report8.MdiParent = (Form)null;
                    report8.Show();
                    report8.WindowState = FormWindowState.Normal;
                    bDlt3 = report8.deleteFiles;
                }

                // Report B-Konten
                ElveNia.TelnoLixReport report9 = new ElveNia.TelnoLixReport();
                report9.client = client;
                anz = db.CountB(client.Client_number, client.Booking_year);
                if (!anz.HasValue || anz != 0)
                {
                    //Datei schreiben, wenn Datensätze vorhanden
                    report9.Text = "Ausgewählte Bestands-Konten";
                    report9.Gliederung = client.Client_ident + " " + client.Client_name;
                    report9.jahr = client.Booking_year;
                    report9.maid = client.Client_number;
                    report9.report = "BKonten";
                    report9.vorlaufig = vorlaufig;
                    report9.Duplikat = "abgeschlossen";
                    report9.client = client;
                    report9.MdiParent = MdiParent;
                    report9.Show();
                    report9.WindowState = FormWindowState.Normal;
                }

                // Report Anlagen
                ElveNia.TelnoLixReport report10 = new ElveNia.TelnoLixReport();
                report10.client = client;
                anz = db.CountAnlagen(client.Client_number, client.Booking_year);
                if (!anz.HasValue || anz != 0)
                {
                    //Datei schreiben, wenn Datensätze vorhanden
                    report10.Text = "Anlagenspiegel";
                    report10.Gliederung = client.Client_ident + " " + client.Client_name;
                    report10.jahr = client.Booking_year;
                    report10.maid = client.Client_number;
                    report10.report = "Anlagen";
                    report10.vorlaufig = vorlaufig;
                    report10.Duplikat = "abgeschlossen";
                    report10.MdiParent = (Form)null;
                    report10.Show();
                    report10.WindowState = FormWindowState.Normal;
                }

                // Report Korrekturen
                ElveNia.TelnoLixReport report11 = new ElveNia.TelnoLixReport();
                report11.client = client;
                anz = db.CountKorrekturen(client.Client_number, client.Booking_year);
                if (!anz.HasValue || anz != 0)
                {
                    //Datei schreiben, wenn Datensätze vorhanden
                    report11.Text = "Anfangsbestandskorrekturen";
                    report11.Gliederung = client.Client_ident + " " + client.Client_name;
                    report11.jahr = client.Booking_year;
                    report11.maid = client.Client_number;
                    report11.report = "Korrektur";
                    report11.vorlaufig = vorlaufig;
                    // Marks the corrections report by the client's closed state as read at this
                    // point, instead of using the fixed "abgeschlossen" of the other optional
                    // reports.
                    if (!client.Closed)
                        report11.Duplikat = "nicht abgeschlossen";
                    else
                        report11.Duplikat = "abgeschlossen";
                    report11.client = client;
                    report11.MdiParent = MdiParent;
                    report11.Show();
                    report11.WindowState = FormWindowState.Normal;
                }

                // Report Revisorenprüfblatt
                ElveNia.TelnoLixReport report12 = new ElveNia.TelnoLixReport();
                report12.client = client;
                report12.Text = "Revisorenprüfblatt";
                report12.Gliederung = client.Client_ident + " " + client.Client_name;
                report12.jahr = client.Booking_year;
                report12.maid = client.Client_number;
                report12.report = "PrüfBlatt";
                // Both marks are left empty, so this report carries no duplicate mark even when
                // the year was already closed.
                report12.vorlaufig = "";
                report12.Duplikat = "";
                report12.client = client;
                report12.MdiParent = MdiParent;
                report12.Show();
                report12.WindowState = FormWindowState.Normal;

                // Restored only after all reports are shown, since each `Show` loads its data
                // while the wait cursor is active.
                Cursor.Current = Cursors.Default;

                del = uploadFiles;
                AsyncCallback cb = CallbackMethod;
                // `uploadFiles` runs asynchronously with report 1 and the main window; the
                // callback does nothing and the returned form is never collected.
                del.BeginInvoke(report1, main, cb, null);

                // The folder name combines client identifier and year, e.g. identifier X and year
                // N give "X_RBDateien_N".
                if(chkFiles.Checked)
                    MessageBox.Show("Die Exportdateien für den LV wurden auf dem Desktop in dem Ordner " + client.Client_ident + "_RBDateien_" + client.Booking_year + 
                        " abgelegt", "Dateien angelegt", MessageBoxButtons.OK, MessageBoxIcon.Information);

                // Reports drucken
                DialogResult rcDrucken = MessageBox.Show("Alle Formulare gleich drucken? " +
                    "ACHTUNG Standardrucker muss VORHER richtig ausgewählt sein!",
                    "Drucken", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1);
                // Each count is queried again so that only reports which were filled above are
                // printed; reports 1 to 3 and 12 always print.
                if (rcDrucken == DialogResult.Yes)
                {
                    report1.PrintReport();
                    report2.PrintReport();
                    report3.PrintReport();

                    anz = db.CountBeiträge(client.Client_number, client.Booking_year);
                    if (!anz.HasValue || anz != 0)
                        report4.PrintReport();

                    anz = db.CountSpendenJur(client.Client_number, client.Booking_year);
                    if (!anz.HasValue || anz != 0)
                        report5.PrintReport();

                    anz = db.CountSpendenSamm(client.Client_number, client.Booking_year);
                    if (!anz.HasValue || anz != 0)
                        report6.PrintReport();

                    anz = db.CountSpendenNat(client.Client_number, client.Booking_year);
                    if (!anz.HasValue || anz != 0)
                        report7.PrintReport();

                    anz = db.CountEA(client.Client_number, client.Booking_year);
                    if (!anz.HasValue || anz != 0)
                        report8.PrintReport();

                    anz = db.CountB(client.Client_number, client.Booking_year);
                    if (!anz.HasValue || anz != 0)
                        report9.PrintReport();

                    anz = db.CountAnlagen(client.Client_number, client.Booking_year);
                    if (!anz.HasValue || anz != 0)
                        report10.PrintReport();

                    anz = db.CountKorrekturen(client.Client_number, client.Booking_year);
                    if (!anz.HasValue || anz != 0)
                        report11.PrintReport();

                    report12.PrintReport();
                }

                // Runs after printing whichever answer was given, so the form ends the close and
                // triggers the closing handler.
                Close();
            }
        }

        /// <summary>
        /// Passed as the completion callback of the asynchronous upload; it takes no action.
        /// </summary>
        private static void CallbackMethod(IAsyncResult ar)
        {

        }

        /// <summary>
        /// Upload comes first and folder removal second, so the files still exist when they are
        /// sent. The `parent` argument is only returned, to match the delegate's signature.
        /// </summary>
        private Form uploadFiles(ElveNia.TelnoLixReport report1, Form parent)
        {
            // Sends only the file named from report 1's prefix plus "_account.txt" in its output
            // folder, e.g. prefix P gives "P_account.txt". The test and training clients never
            // upload.
            if(chkUpload.Checked && client.Client_ident != client.test_client && client.Client_ident != client.training_client)
            {
                Classes.FTP ftp = new Classes.FTP();
                ftp.uploadFiles(report1.rbPath, report1.preFileName + "_account.txt");
            }

            // Ordner löschen, wenn von Benutzer nicht lokal gespeichert sein sollen
            if (!chkFiles.Checked)
            {
                // Removes the whole output folder with its contents when local files were not
                // requested, whether or not an upload took place.
                if (Directory.Exists(report1.rbPath))
                    Directory.Delete(report1.rbPath, true);
            }

            return parent;
        }

        /// <summary>
        /// Re-enables the main window's children whichever way the form is closed; like the load
        /// handler it needs a `Main` MDI parent.
        /// </summary>
        private void ReportFinancialStatement_FormClosing(object sender, FormClosingEventArgs e)
        {
            Form parent = this.MdiParent;
            Main main = (Main)parent;
            main.EnableAllChilds();
        }
    }
}
