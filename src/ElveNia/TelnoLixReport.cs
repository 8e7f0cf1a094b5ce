/*
 * Fills a ReportViewer with one of many local RDLC reports, chosen by the public report string,
 * and for some reports also writes tilde-separated export files. A caller sets the public fields
 * (client, report, maid, jahr, filters and flags) and then shows the form. The Load handler builds
 * the data sets through ElveNiaDB or Account, binds each one to a ReportDataSource under the name
 * the embedded report expects, sets the report parameters and records the page orientation in
 * landscape. PrintReport reads that flag afterwards, so it only matches a report once Load has
 * run. The helpers double quote characters for SQL fragments, replace date placeholders in booking
 * texts and split titles off names for the export lines.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;

using Microsoft.Reporting.WinForms;

using Classes;

namespace ElveNia
{
    public partial class TelnoLixReport : Form
    {
        /// <summary>
        /// Supplies the booking year and client ident for file and folder names, and is handed to
        /// the Account used by the two list reports. It must be set before the form loads, because
        /// the Load handler reads it first.
        /// </summary>
        public Client client;

        /// <summary>
        /// Single data access object shared by every case of the Load switch. Each Select call
        /// returns a fresh DataSet that is then bound to the viewer.
        /// </summary>
        ElveNiaDB dbReport = new ElveNiaDB();
        /// <summary>
        /// Provides the version text read in the constructor and the title lists used when
        /// splitting names for the donation exports.
        /// </summary>
        Global global = new Global();

        #region members
        /// <summary>
        /// Selects the case in the Load switch by exact, case-sensitive string comparison. A value
        /// that matches no case adds no data source and sets no report definition.
        /// </summary>
        public string report = "";
        public string inhaber = "";
        public string Gliederung = "";
        public string tText = "";
        /// <summary>
        /// Booking year passed to every database select and shown as the Jahr parameter. It also
        /// names the export folder, while the export file names use client.Booking_year instead.
        /// </summary>
        public int jahr;
        /// <summary>
        /// When null, the Zuwendungen report lists all donations of the chosen view. When it has a
        /// value, the per-person select is called instead.
        /// </summary>
        public long? person_id = null;
        /// <summary>
        /// Passed through as the vorlaufig parameter of the balance reports. EAEinzeln also checks
        /// it once when it turns Duplikat into a status text.
        /// </summary>
        public string vorlaufig = "";
        /// <summary>
        /// Passed as the first argument of every ElveNiaDB select.
        /// </summary>
        public int maid;
        /// <summary>
        /// Passed straight through as the Duplikat parameter in most reports. EAEinzeln overwrites
        /// it with a status text, so after that report loads the field no longer holds the caller's
        /// value.
        /// </summary>
        public string Duplikat = "";
        public string GlTyp = "";
        public string Ebene = "";
        public string gebucht = "";
        /// <summary>
        /// Lower account bound. Journal and BSalden convert it with Convert.ToInt32, so in those
        /// cases it must be integer text. EAEinzeln passes it on as a string, and BSalden uses it
        /// alone as the single account shown.
        /// </summary>
        public string konto_von = "";
        public string konto_bis = "";
        /// <summary>
        /// Date bounds as text, which this class builds in dd.MM.yyyy form where it sets them.
        /// Korrektur overwrites both with the full year, and BSalden parses Datum_von with
        /// Convert.ToDateTime to find the day before.
        /// </summary>
        public string Datum_von = "";
        public string Datum_bis = "";
        public string order = "";
        /// <summary>
        /// Chooses the EAEinzeln report definition with single bookings when true, and the one
        /// without them when false.
        /// </summary>
        public bool einzelBuchungen = true;
        public bool verdichtet;
        /// <summary>
        /// Optional account number. When it is non-empty, Journal and EAEinzeln add a filter clause
        /// for it and append it to the heading text.
        /// </summary>
        public string bkonto;
        /// <summary>
        /// Name of the donation view for the Zuwendungen report. It is passed to the select and
        /// also picks the Spendenart title; an unlisted name leaves the title empty.
        /// </summary>
        public string tabelle;
        /// <summary>
        /// Used only as the text of the Projekt parameter, True or False, in Journal and BSalden.
        /// </summary>
        public bool projekt;
        /// <summary>
        /// Project filter handed to the journal, balance and project selects.
        /// </summary>
        public string strProjekt = "";
        /// <summary>
        /// While true, the next export starts a fresh file: an existing file is deleted and a
        /// header line is written. Every export sets it to false after closing its writer. If a
        /// caller sets it false beforehand, rows are appended to the existing file without a second
        /// header.
        /// </summary>
        public bool deleteFiles = true;
        /// <summary>
        /// If either createFiles or uploadFiles is set, Load creates the export folder and the
        /// RBKonten, RBEA, donation and EAKonten cases write their tilde-separated files. The code
        /// here treats both flags the same way.
        /// </summary>
        public bool createFiles;
        public bool uploadFiles;
        /// <summary>
        /// Export folder on the desktop. Load fills it only when one of the two file flags is set;
        /// otherwise it stays empty.
        /// </summary>
        public string rbPath = "";
        /// <summary>
        /// Prefix of every export file name, built in Load as booking year, underscore, client
        /// ident. For example, year 2023 and ident 42 give 2023_42, so the account file is
        /// 2023_42_account.txt.
        /// </summary>
        public string preFileName = "";
        /// <summary>
        /// Text for the Version parameter, composed in the constructor from the Global version.
        /// </summary>
        public string version;
        /// <summary>
        /// Orientation chosen by the last loaded report and read by PrintReport. It stays false
        /// until Load sets it.
        /// </summary>
        private bool landscape;
        #endregion members

        /// <summary>
        /// Builds the designer controls first so the viewer exists before anything else uses it,
        /// then fixes the version text.
        /// </summary>
        public TelnoLixReport()
        {
            InitializeComponent();
            version = "TelnoLixnbuch: " + global.version;
        }

        /// <summary>
        /// Runs once when the form loads, so every public field the chosen report reads must be set
        /// before the form is shown. It prepares the file paths, then one switch case per report
        /// adds data sources, picks the embedded RDLC, sets parameters and orientation. At the end
        /// the viewer is refreshed so it renders with all of these.
        /// </summary>
        private void TelnoLixReport_Load(object sender, EventArgs e)
        {
            // Only the two member-management list reports use this account object, which needs the
            // client to know which data to load.
            Classes.Account account = new Classes.Account();
            account.client = client;
            // Built for every report, even when no file is written.
            preFileName = client.Booking_year + "_" + client.Client_ident;
            if (createFiles || uploadFiles)
            {
                // The folder name joins the client ident and jahr; with ident 42 and jahr 2023 it
                // is 42_RBDateien_2023 on the desktop. CreateDirectory is called only when the
                // folder is missing.
                string path = Environment.GetFolderPath(Environment.SpecialFolder.Desktop);
                if (!Directory.Exists(path + "/" + client.Client_ident + "_RBDateien_" + jahr))
                    Directory.CreateDirectory(path + "/" + client.Client_ident + "_RBDateien_" + jahr);
                rbPath = path + "/" + client.Client_ident + "_RBDateien_" + jahr;
            }
            // Report mit Daten versehen
            rpvReport.RefreshReport();

            // Each case creates its own DataSet, BindingSource and ReportDataSource. The data
            // source names and parameter names must match those defined in the chosen embedded
            // report.
            switch (report)
            {
                // Journal of bookings, filtered by account range, dates, order, project, the
                // gebucht value and an optional stock account.
                case "Journal":   //gebuchte Buchungen
                    {
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();
                        // konto_von and konto_bis go through Convert.ToInt32, so they must be
                        // integer text here. The last argument is an extra SQL fragment: with
                        // bkonto 1200 it reads AND (Konto1 = '1200' OR Konto2 = '1200'), which
                        // keeps bookings with that account on either side. With an empty bkonto
                        // nothing is added.
                        ds1 = dbReport.SelectBuchungen(this.maid, this.jahr, Convert.ToInt32(konto_von),
                            Convert.ToInt32(konto_bis), Datum_von, Datum_bis, order, strProjekt, gebucht,
                            bkonto != "" ? " AND (Konto1 = '" + escapeSql(bkonto) + "' OR Konto2 = '" + escapeSql(bkonto) + "') " : "");
                        // Replaces the date placeholders in each booking text before binding, so
                        // the printed texts show concrete month and year values.
                        ds1 = replaceWildcards(ds1);
                        bindingSource1.DataSource = ds1;
                        // Binds the Buchungen table of the returned set, so the select has to
                        // produce a table with that name.
                        bindingSource1.DataMember = "Buchungen";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Journal", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);
                        // The report definition must be assigned before SetParameters, because the
                        // parameter names are checked against the ones it defines.
                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.Buchungsjournal.rdlc";

                        // Row count of the bound table, printed as the Anzahl parameter.
                        int anzahl = ds1.Tables["Buchungen"].Rows.Count;
                        string anz = anzahl.ToString();

                        // Builds the account heading. With konto_von 2000, konto_bis 2999 and
                        // bkonto 1200 it becomes 2000 bis 2999, a line break and Bestandskonto:
                        // 1200. With all three empty it stays empty.
                        string ktAns = "";
                        if (konto_von != "" || konto_bis != "")
                            ktAns = konto_von + " bis " + konto_bis;
                        if (bkonto != "")
                            ktAns = ktAns + "\nBestandskonto: " + bkonto;

                        ReportParameter[] parameters = new ReportParameter[]  
                            {  
                                new ReportParameter("Jahr", jahr.ToString()),  
                                new ReportParameter("Inhaber", inhaber),
                                new ReportParameter("Gliederung", Gliederung),
                                new ReportParameter("Text", tText),
                                new ReportParameter("Projekt", projekt.ToString()),
                                new ReportParameter("Datum_von", Datum_von),
                                new ReportParameter("Datum_bis", Datum_bis),
                                new ReportParameter("Duplikat", Duplikat),
                                new ReportParameter("Version", version),
                                new ReportParameter("Anzahl", anz),
                                new ReportParameter("Kontenart", ktAns)
                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);
                        // The journal prints in portrait.
                        landscape = false;
                    }
                    break;
                // Opening balance corrections, printed with the journal layout.
                case "Korrektur":  // Fehlerkorrektur
                    {
                        // The fixed title overwrites any value the caller put into the field.
                        tText = "Anfangsbestandskorrekturen";
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        // Correction bookings are loaded for the whole year with no account or
                        // date filter. Their texts are bound as returned, without placeholder
                        // replacement.
                        ds1 = dbReport.SelectKorrektur(this.maid, this.jahr);

                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Buchungen";

                        // Uses the journal dataset name and report definition, so the correction
                        // list has the same layout as the journal.
                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Journal", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);
                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.Buchungsjournal.rdlc";

                        // The heading dates are forced to the full year; for jahr 2023 they read
                        // 01.01.2023 and 31.12.2023. The fields keep these values afterwards.
                        Datum_von = "01.01." + jahr;
                        Datum_bis = "31.12." + jahr;

                        int anzahl = ds1.Tables["Buchungen"].Rows.Count;
                        string anz = anzahl.ToString();

                        // Projekt and Kontenart are passed empty, because this list has no project
                        // or account filter.
                        ReportParameter[] parameters = new ReportParameter[]  
                            {  
                                new ReportParameter("Jahr", jahr.ToString()),  
                                new ReportParameter("Inhaber", inhaber),
                                new ReportParameter("Gliederung", Gliederung),
                                new ReportParameter("Text", tText),
                                new ReportParameter("Projekt", ""),
                                new ReportParameter("Datum_von", Datum_von),
                                new ReportParameter("Datum_bis", Datum_bis),
                                new ReportParameter("Duplikat", Duplikat),
                                new ReportParameter("Version", version),
                                new ReportParameter("Anzahl", anz),
                                new ReportParameter("Kontenart", "")
                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);
                        // Unlike the journal, this list prints in landscape.
                        landscape = true;
                    }
                    break;
                // Balance report of the stock accounts, fed by four data sets that the RBBestand
                // definition reads side by side.
                case "RBKonten":   // Bilanz Bestandskonten
                    {
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        // ds1 and ds2 are kept after binding because the export below reads their
                        // rows again.
                        ds1 = dbReport.SelectBestand(this.maid, this.jahr);

                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Buchungen";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_RBBestand", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);

                        DataSet ds2 = new DataSet();
                        BindingSource bindingSource2 = new BindingSource();
                        ReportDataSource reportDataSource2 = new ReportDataSource();

                        // Asset data for the balance, bound under its own name so the report can
                        // place it separately from the stock accounts.
                        ds2 = dbReport.SelectAnlage(this.maid, this.jahr);

                        bindingSource2.DataSource = ds2;
                        bindingSource2.DataMember = "Anlagen";

                        reportDataSource2 = new ReportDataSource("TelnoLixDataSet_RBAnlagen", bindingSource2);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource2);

                        DataSet ds3 = new DataSet();
                        BindingSource bindingSource3 = new BindingSource();
                        ReportDataSource reportDataSource3 = new ReportDataSource();

                        // Income and expense sets follow; RBEA binds the same two sets without the
                        // stock and asset data.
                        ds3 = dbReport.SelectEinnahme(this.maid, this.jahr);

                        bindingSource3.DataSource = ds3;
                        bindingSource3.DataMember = "Einnahme";

                        reportDataSource3 = new ReportDataSource("TelnoLixDataSet_Einnahmen", bindingSource3);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource3);

                        DataSet ds4 = new DataSet();
                        BindingSource bindingSource4 = new BindingSource();
                        ReportDataSource reportDataSource4 = new ReportDataSource();

                        ds4 = dbReport.SelectAusgabe(this.maid, this.jahr);

                        bindingSource4.DataSource = ds4;
                        bindingSource4.DataMember = "Ausgabe";

                        reportDataSource4 = new ReportDataSource("TelnoLixDataSet_Ausgaben", bindingSource4);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource4);

                        // All four data sources are added before the definition is assigned. Their
                        // distinct names let each region of the report find its own set.
                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.RBBestand.rdlc";

                        // The balance reports take vorlaufig and Typ in place of the journal's
                        // owner and text parameters.
                        ReportParameter[] parameters = new ReportParameter[] 
                                            {  
                                                new ReportParameter("Jahr", jahr.ToString()),  
                                                new ReportParameter("Gliederung", Gliederung),
                                                new ReportParameter("vorlaufig", vorlaufig),
                                                new ReportParameter("Duplikat", Duplikat),
                                                new ReportParameter("Version", version), 
                                                new ReportParameter("Typ", GlTyp) 
                                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = false;

                        // Writes the account export. With deleteFiles true, an existing file is
                        // removed and a header is written; otherwise lines are appended to
                        // whatever the file already holds.
                        if ((createFiles || uploadFiles))
                        {
                            // delete if the file exists
                            if (File.Exists(rbPath + "/" + preFileName + "_account.txt") && deleteFiles)
                                File.Delete(rbPath + "/" + preFileName + "_account.txt");

                            // The writer opens in append mode. After the delete above it starts an
                            // empty file; without the delete it extends the existing one.
                            StreamWriter sw = new StreamWriter(rbPath + "/" + preFileName + "_account.txt", true);
                            if (deleteFiles)
                                sw.WriteLine("Kontonummer~Anfangsbestand~Betrag~Bezeichnung");
                            // Asset rows come first, all under the fixed account 0100. Empty or 0
                            // values become 0,00 and commas become dots, so a row with Wert
                            // 1234,56 and an empty WertAlt is written as
                            // 0100~0.00~1234.56~Gegenstände des Anlagevermögens.
                            foreach (DataRow anlage in ds2.Tables["Anlagen"].Rows)
                            {
                                string wert = anlage["Wert"].ToString();
                                wert = wert == "" ? "0,00" : wert;
                                wert = wert == "0" ? "0,00" : wert;
                                string wertAlt = anlage["WertAlt"].ToString();
                                wertAlt = wertAlt == "" ? "0,00" : wertAlt;
                                wertAlt = wertAlt == "0" ? "0,00" : wertAlt;
                                string wr = "0100~" + Regex.Replace(wertAlt, ",", ".") + "~" + Regex.Replace(wert, ",", ".") + "~Gegenstände des Anlagevermögens";
                                sw.WriteLine(wr);
                            }
                            // Stock account rows follow, with number, opening balance, amount and
                            // name. Here only a value of exactly 0 is normalised; an empty value
                            // is written empty.
                            foreach (DataRow kz in ds1.Tables["Buchungen"].Rows)
                            {
                                string wert = kz["Summe"].ToString();
                                wert = wert == "0" ? "0,00" : wert;
                                string wertAlt = kz["Anfangsbestand"].ToString();
                                wertAlt = wertAlt == "0" ? "0,00" : wertAlt;
                                string wr = kz["Kontonummer"].ToString() + "~" + Regex.Replace(wertAlt, ",", ".") + "~" + Regex.Replace(wert, ",", ".") + "~" + kz["Konto"].ToString();
                                sw.WriteLine(wr);
                            }
                            sw.Close();
                            // Marks the file as started, so a later write with the flag still
                            // false appends without a second header.
                            deleteFiles = false;
                        }
                    }
                    break;
                // Income and expense balance, binding the same Einnahme and Ausgabe sets as
                // RBKonten.
                case "RBEA":  // Bilanz EA-Konten
                    {

                        DataSet ds3 = new DataSet();
                        BindingSource bindingSource3 = new BindingSource();
                        ReportDataSource reportDataSource3 = new ReportDataSource();

                        ds3 = dbReport.SelectEinnahme(this.maid, this.jahr);

                        bindingSource3.DataSource = ds3;
                        bindingSource3.DataMember = "Einnahme";

                        reportDataSource3 = new ReportDataSource("TelnoLixDataSet_Einnahmen", bindingSource3);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource3);

                        DataSet ds4 = new DataSet();
                        BindingSource bindingSource4 = new BindingSource();
                        ReportDataSource reportDataSource4 = new ReportDataSource();

                        ds4 = dbReport.SelectAusgabe(this.maid, this.jahr);

                        bindingSource4.DataSource = ds4;
                        bindingSource4.DataMember = "Ausgabe";

                        reportDataSource4 = new ReportDataSource("TelnoLixDataSet_Ausgaben", bindingSource4);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource4);

                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.RBEA.rdlc";

                        ReportParameter[] parameters = new ReportParameter[] 
                                            {  
                                                new ReportParameter("Jahr", jahr.ToString()),  
                                                new ReportParameter("Gliederung", Gliederung),
                                                new ReportParameter("vorlaufig", vorlaufig),
                                                new ReportParameter("Duplikat", Duplikat),
                                                new ReportParameter("Version", version), 
                                                new ReportParameter("Typ", GlTyp) 
                                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = false;

                        if ((createFiles || uploadFiles))
                        {
                            // delete if the file exists
                            if (File.Exists(rbPath + "/" + preFileName + "_account.txt") && deleteFiles)
                                File.Delete(rbPath + "/" + preFileName + "_account.txt");

                            // Uses the same _account.txt name as RBKonten. Running RBKonten first
                            // with deleteFiles true and then RBEA with deleteFiles false yields
                            // one file with one header.
                            StreamWriter sw = new StreamWriter(rbPath + "/" + preFileName + "_account.txt", true);
                            if (deleteFiles)
                                sw.WriteLine("Kontonummer~Anfangsbestand~Betrag~Bezeichnung");
                            // Income rows of accounts 2200 and 2900 are left out of the export.
                            // All other income rows are written with an opening balance of 0.
                            foreach (DataRow einnahme in ds3.Tables["Einnahme"].Rows)
                            {
                                string e_kontonummer = einnahme["eKontonummer"].ToString();
                                if (e_kontonummer != "2200" && e_kontonummer != "2900")
                                {
                                    // Takes UKSumme when it has text and HPKSumme otherwise. If
                                    // both are empty the amount becomes 0,00, written as 0.00.
                                    string wert = einnahme["UKSumme"].ToString() == "" ? einnahme["HPKSumme"].ToString() : einnahme["UKSumme"].ToString();
                                    wert = wert == "" ? "0,00" : wert;
                                    string wr = e_kontonummer + "~0~" + Regex.Replace(wert, ",", ".") + "~" + einnahme["eKonto"].ToString();
                                    sw.WriteLine(wr);
                                }
                            }
                            // Every expense row is written, and an empty Summe becomes 0,00.
                            // Unlike in RBKonten, a value of exactly 0 is written as 0.
                            foreach (DataRow ausgabe in ds4.Tables["Ausgabe"].Rows)
                            {
                                string wert = ausgabe["Summe"].ToString();
                                wert = wert == "" ? "0,00" : wert;
                                string wr = ausgabe["aKontonummer"].ToString() + "~0~" + Regex.Replace(wert, ",", ".") + "~" + ausgabe["aKonto"].ToString();
                                sw.WriteLine(wr);
                            }
                            sw.Close();
                            deleteFiles = false;
                        }
                    }
                    break;
                // Explanatory notes report built from stock, asset and client data. It takes the
                // Ebene parameter and no Version.
                case "RBAngaben":  // Erläuterungen
                    {
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        ds1 = dbReport.SelectBestand(this.maid, this.jahr);

                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Buchungen";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_RBBestand", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);

                        DataSet ds2 = new DataSet();
                        BindingSource bindingSource2 = new BindingSource();
                        ReportDataSource reportDataSource2 = new ReportDataSource();

                        ds2 = dbReport.SelectAnlage(this.maid, this.jahr);

                        bindingSource2.DataSource = ds2;
                        bindingSource2.DataMember = "Anlagen";

                        reportDataSource2 = new ReportDataSource("TelnoLixDataSet_RBAnlagen", bindingSource2);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource2);

                        DataSet ds3 = new DataSet();
                        BindingSource bindingSource3 = new BindingSource();
                        ReportDataSource reportDataSource3 = new ReportDataSource();

                        ds3 = dbReport.SelectMandant(this.maid, this.jahr);

                        bindingSource3.DataSource = ds3;
                        bindingSource3.DataMember = "Mandant";

                        reportDataSource3 = new ReportDataSource("TelnoLixDataSet_Mandant", bindingSource3);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource3);

                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.RBWeitereAngaben.rdlc";

                        ReportParameter[] parameters = new ReportParameter[] 
                                            {  
                                                new ReportParameter("Jahr", jahr.ToString()),  
                                                new ReportParameter("Gliederung", Gliederung),
                                                new ReportParameter("vorlaufig", vorlaufig),
                                                new ReportParameter("Duplikat", Duplikat),
                                                new ReportParameter("Typ", GlTyp),
                                                new ReportParameter("Ebene", Ebene) 
                                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = false;
                    }
                    break;
                // Audit sheet built only from the client data, with just the year and Gliederung
                // as parameters.
                case "PrüfBlatt":  // Prüfblatt
                    {

                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        ds1 = dbReport.SelectMandant(this.maid, this.jahr);

                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Mandant";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Mandant", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);

                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.RevisorenPrüfBlatt.rdlc";

                        ReportParameter[] parameters = new ReportParameter[]
                                            {  
                                                new ReportParameter("Jahr", jahr.ToString()),  
                                                new ReportParameter("Gliederung", Gliederung),
                                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = false;
                    }
                    break;
                // Donations of natural persons. The report shows them, and the export writes type
                // N lines into the shared _donate.txt file.
                case "NatPersonen":  // natürliche Personen: Statssängelder/Spenden
                    {
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        ds1 = dbReport.SelectNatPersonen(maid, jahr);

                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Spenden";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Personen", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);

                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.Spenden.rdlc";

                        string sTitle = "Namentliche Spenden natürlicher Personen";

                        ReportParameter[] parameters = new ReportParameter[] 
                                            {  
                                                new ReportParameter("Jahr", jahr.ToString()),  
                                                new ReportParameter("Gliederung", Gliederung),
                                                new ReportParameter("Duplikat", Duplikat),
                                                new ReportParameter("Spendenart", sTitle),
                                                new ReportParameter("Datum_Von", Datum_von),
                                                new ReportParameter("Version", version),
                                                new ReportParameter("Datum_Bis", Datum_bis),
                                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = true;

                        // The four donation cases share _donate.txt and its 13-column header. With
                        // deleteFiles false between them, their lines collect in one file, told
                        // apart by the type letter.
                        if ((createFiles || uploadFiles))
                        {
                            // delete if the file exists
                            if (File.Exists(rbPath + "/" + preFileName + "_donate.txt") && deleteFiles)
                                File.Delete(rbPath + "/" + preFileName + "_donate.txt");

                            StreamWriter sw = new StreamWriter(rbPath + "/" + preFileName + "_donate.txt", true);
                            if (deleteFiles)
                                sw.WriteLine("Typ~Mitglied~Mitgliedsnummer~Name~Nachtitel~Vorname~Titel~Betrag~Straße~PLZ~Ort~LKZ~Datum");
                            foreach (DataRow zuwendung in ds1.Tables["Spenden"].Rows)
                            {
                                // Datum is parsed from its text form with the current culture and
                                // rewritten as dd.MM.yyyy. A value that cannot be parsed throws
                                // here.
                                DateTime dat = DateTime.Parse(zuwendung["Datum"].ToString());
                                string datum = dat.ToString("dd.MM.yyyy");

                                // Fills the 13 columns: N, member, member number, then surname and
                                // suffix title from splitAdditionalTitleFromFamilyName, then first
                                // name and title from splitTitleFromFirstName. Each helper yields
                                // two fields joined by a tilde. A comma followed by a space is
                                // first removed from the first name, and the amount's comma
                                // becomes a dot, so 50,00 is written as 50.00.
                                string wr = "N~" + zuwendung["Mitglied"].ToString() + "~" + zuwendung["Mitgliedsnummer"].ToString() + "~" + splitAdditionalTitleFromFamilyName(zuwendung["Nachname"].ToString()) + "~"
                                    + splitTitleFromFirstName(Regex.Replace(zuwendung["Vorname"].ToString(), ", ", "")) + "~" + Regex.Replace(zuwendung["Betrag"].ToString(), ",", ".") + "~"
                                    + zuwendung["Strasse"].ToString() + "~" + zuwendung["PLZ"].ToString() + "~" + zuwendung["Ort"].ToString() + "~" + zuwendung["LKZ"].ToString() + "~" + datum;

                                sw.WriteLine(wr);
                            }
                            sw.Close();
                            deleteFiles = false;
                        }

                    }
                    break;
                // Donations of legal persons, exported as type J lines.
                case "JurPersonen":  // juristische Personen: Parteispenden/Spenden
                    {
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        ds1 = dbReport.SelectJurPersonen(this.maid, this.jahr);

                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Spenden";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Personen", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);

                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.Spenden.rdlc";

                        string sTitle = "Zuwendungen juristsicher Personen";

                        ReportParameter[] parameters = new ReportParameter[] 
                                            {  
                                                new ReportParameter("Jahr", jahr.ToString()),  
                                                new ReportParameter("Gliederung", Gliederung),
                                                new ReportParameter("Duplikat", Duplikat),
                                                new ReportParameter("Spendenart", sTitle),
                                                new ReportParameter("Datum_Von", Datum_von),
                                                new ReportParameter("Version", version),
                                                new ReportParameter("Datum_Bis", Datum_bis),
                                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = true;

                        if ((createFiles || uploadFiles))
                        {
                            // delete if the file exists
                            if (File.Exists(rbPath + "/" + preFileName + "_donate.txt") && deleteFiles)
                                File.Delete(rbPath + "/" + preFileName + "_donate.txt");

                            StreamWriter sw = new StreamWriter(rbPath + "/" + preFileName + "_donate.txt", true);
                            if (deleteFiles)
                                sw.WriteLine("Typ~Mitglied~Mitgliedsnummer~Name~Nachtitel~Vorname~Titel~Betrag~Straße~PLZ~Ort~LKZ~Datum");
                            foreach (DataRow zuwendung in ds1.Tables["Spenden"].Rows)
                            {
                                DateTime dat = DateTime.Parse(zuwendung["Datum"].ToString());
                                string datum = dat.ToString("dd.MM.yyyy");

                                // Legal persons have no member number, first name or titles, so
                                // those columns stay empty. The line still has 13 columns: J,
                                // Mitglied, an empty member number, Nachname unchanged, three
                                // empty name columns, then Betrag, the address and the date.
                                string wr = "J~" + zuwendung["Mitglied"].ToString() + "~~" + zuwendung["Nachname"].ToString() + "~~~~" + Regex.Replace(zuwendung["Betrag"].ToString(), ",", ".") + "~" +
                                    zuwendung["Strasse"].ToString() + "~" + zuwendung["PLZ"].ToString() + "~" + zuwendung["Ort"].ToString() + "~" + zuwendung["LKZ"].ToString() + "~" + datum;

                                sw.WriteLine(wr);
                            }
                            sw.Close();
                            deleteFiles = false;
                        }
                    }
                    break;
                // Collections carry only a name, an amount and a date.
                case "Sammlung":  // Spendensammlung
                    {
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        ds1 = dbReport.SelectSammlung(maid, jahr);

                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Spenden";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Personen", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);

                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.Spenden.rdlc";

                        string sTitle = "Spendensammlung";

                        ReportParameter[] parameters = new ReportParameter[] 
                                            {  
                                                new ReportParameter("Jahr", jahr.ToString()),  
                                                new ReportParameter("Gliederung", Gliederung),
                                                new ReportParameter("Duplikat", Duplikat),
                                                new ReportParameter("Spendenart", sTitle),
                                                new ReportParameter("Datum_Von", Datum_von),
                                                new ReportParameter("Version", version),
                                                new ReportParameter("Datum_Bis", Datum_bis),
                                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = true;

                        if ((createFiles || uploadFiles))
                        {
                            // delete if the file exists
                            if (File.Exists(rbPath + "/" + preFileName + "_donate.txt") && deleteFiles)
                                File.Delete(rbPath + "/" + preFileName + "_donate.txt");

                            StreamWriter sw = new StreamWriter(rbPath + "/" + preFileName + "_donate.txt", true);
                            if (deleteFiles)
                                sw.WriteLine("Typ~Mitglied~Mitgliedsnummer~Name~Nachtitel~Vorname~Titel~Betrag~Straße~PLZ~Ort~LKZ~Datum");
                            foreach (DataRow zuwendung in ds1.Tables["Spenden"].Rows)
                            {
                                DateTime dat = DateTime.Parse(zuwendung["Datum"].ToString());
                                string datum = dat.ToString("dd.MM.yyyy");

                                // S is followed by two empty member columns, the name, three empty
                                // name columns, the amount, four empty address columns and the
                                // date: 13 columns in total.
                                string wr = "S~~~" + zuwendung["Nachname"].ToString() + "~~~~" + Regex.Replace(zuwendung["Betrag"].ToString(), ",", ".") + "~~~~~" + datum;

                                sw.WriteLine(wr);
                            }
                            sw.Close();
                            deleteFiles = false;
                        }
                    }
                    break;
                // Contributions of mandate holders, exported as type M lines.
                case "Beitrag":  // Mandatsträgerbeiträge
                    {
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        ds1 = dbReport.SelectBeiträge(maid, jahr);

                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Spenden";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Personen", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);

                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.Spenden.rdlc";

                        string sTitle = "Mandatsträgerbeiträge";

                        ReportParameter[] parameters = new ReportParameter[] 
                                            {  
                                                new ReportParameter("Jahr", jahr.ToString()),  
                                                new ReportParameter("Gliederung", Gliederung),
                                                new ReportParameter("Duplikat", Duplikat),
                                                new ReportParameter("Spendenart", sTitle),
                                                new ReportParameter("Datum_Von", Datum_von),
                                                new ReportParameter("Version", version),
                                                new ReportParameter("Datum_Bis", Datum_bis),
                                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = true;

                        if ((createFiles || uploadFiles))
                        {
                            // delete if the file exists
                            if (File.Exists(rbPath + "/" + preFileName + "_donate.txt") && deleteFiles)
                                File.Delete(rbPath + "/" + preFileName + "_donate.txt");

                            StreamWriter sw = new StreamWriter(rbPath + "/" + preFileName + "_donate.txt", true);
                            if (deleteFiles)
                                sw.WriteLine("Typ~Mitglied~Mitgliedsnummer~Name~Nachtitel~Vorname~Titel~Betrag~Straße~PLZ~Ort~LKZ~Datum");
                            foreach (DataRow zuwendung in ds1.Tables["Spenden"].Rows)
                            {
                                DateTime dat = DateTime.Parse(zuwendung["Datum"].ToString());
                                string datum = dat.ToString("dd.MM.yyyy");

                                // Same column layout and name splitting as the N lines, only with
                                // the type letter M.
                                string wr = "M~" + zuwendung["Mitglied"].ToString() + "~" + zuwendung["Mitgliedsnummer"].ToString() + "~" + splitAdditionalTitleFromFamilyName(zuwendung["Nachname"].ToString()) + "~"
                                    + splitTitleFromFirstName(Regex.Replace(zuwendung["Vorname"].ToString(), ", ", "")) + "~" + Regex.Replace(zuwendung["Betrag"].ToString(), ",", ".") + "~"
                                    + zuwendung["Strasse"].ToString() + "~" + zuwendung["PLZ"].ToString() + "~" + zuwendung["Ort"].ToString() + "~" + zuwendung["LKZ"].ToString() + "~" + datum;

                                sw.WriteLine(wr);
                            }
                            sw.Close();
                            deleteFiles = false;
                        }
                    }
                    break;
                // Income and expense account detail. The report binds all rows, while the export
                // writes to _grant.txt only rows whose Konto2 starts with 2700 or 4700.
                case "EAKonten":   // Einnahmen-/Ausgabenkonten
                    {
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        ds1 = dbReport.SelectEAKonten(this.maid, this.jahr);
                        ds1 = replaceWildcards(ds1);
                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Konten";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Journal", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);

                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.AnlageEAKonten.rdlc";

                        string titleText = "Ausgewählte Einnahme-/ Ausgabekonten";

                        ReportParameter[] parameters = new ReportParameter[]  
                            {  
                                new ReportParameter("Jahr", jahr.ToString()),  
                                new ReportParameter("Gliederung", Gliederung),
                                new ReportParameter("Duplikat", Duplikat),
                                new ReportParameter("Version", version),
                                new ReportParameter("Kontenart", titleText) 
                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = true;

                        if ((createFiles || uploadFiles))
                        {
                            // delete if the file exists
                            if (File.Exists(rbPath + "/" + preFileName + "_grant.txt") && deleteFiles)
                                File.Delete(rbPath + "/" + preFileName + "_grant.txt");

                            StreamWriter sw = new StreamWriter(rbPath + "/" + preFileName + "_grant.txt", true);
                            if (deleteFiles)
                                sw.WriteLine("Typ~Betrag~Buchungstext~Belegnummer2~Datum");
                            foreach (DataRow einz in ds1.Tables["Konten"].Rows)
                            {
                                string konto = einz["Konto2"].ToString();
                                // Konto2 must have at least four characters, because Substring(0,
                                // 4) throws on shorter text. Rows starting with 2700 get type V,
                                // rows starting with 4700 get type A, and all others are skipped.
                                if (konto.Substring(0, 4) == "2700" || konto.Substring(0, 4) == "4700")
                                {

                                    string typ = konto.Substring(0, 4) == "2700" ? "V" : "A";
                                    // Einnahme is used unless it is exactly 0, in which case
                                    // Ausgabe is taken. A remaining 0 becomes 0,00 and then 0.00.
                                    string wert = einz["Einnahme"].ToString() == "0" ? einz["Ausgabe"].ToString() : einz["Einnahme"].ToString();
                                    wert = wert == "0" ? "0,00" : wert;

                                    // The date column takes the first ten characters of the Datum
                                    // text, so under a German culture 15.03.2023 00:00:00 becomes
                                    // 15.03.2023. The text must be at least ten characters long.
                                    string wr = typ + "~" + Regex.Replace(wert, ",", ".") + "~" + einz["BText"].ToString() + "~" + einz["Belegnummer2"].ToString() + "~" + (einz["Datum"].ToString()).Substring(0, 10);

                                    sw.WriteLine(wr);

                                }
                            }
                            sw.Close();
                            deleteFiles = false;
                        }
                    }
                    break;
                // Selected stock accounts in landscape, with placeholders replaced in the booking
                // texts.
                case "BKonten":  // Bestandskonten
                    {
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        ds1 = dbReport.SelectBKonten(this.maid, this.jahr);
                        ds1 = replaceWildcards(ds1);
                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Konten";


                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Journal", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);

                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.AnlageBKonten.rdlc";

                        string titleText = "Ausgewählte Bestandkonten";

                        ReportParameter[] parameters = new ReportParameter[]  
                            {  
                                new ReportParameter("Jahr", jahr.ToString()),  
                                new ReportParameter("Gliederung", Gliederung),
                                new ReportParameter("Duplikat", Duplikat),
                                new ReportParameter("Version", version),
                                new ReportParameter("Kontenart", titleText) 
                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = true;
                    }
                    break;
                // Asset schedule, bound without placeholder replacement.
                case "Anlagen": // Anlagevermögen
                    {
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        ds1 = dbReport.SelectAnlageVerm(this.maid, this.jahr);

                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Anlagen";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Anlagen", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);

                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.Anlagenspiegel.rdlc";

                        string titleText = "Anlagevermögen";

                        ReportParameter[] parameters = new ReportParameter[]  
                            {  
                                new ReportParameter("Jahr", jahr.ToString()),  
                                new ReportParameter("Gliederung", Gliederung),
                                new ReportParameter("Duplikat", Duplikat),
                                new ReportParameter("Version", version),
                                new ReportParameter("Kontenart", titleText) 
                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = true;
                    }
                    break;
                case "EAEinzeln":  // Einzeldaten der E-/A-Konten
                    {
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();
                        // Optional account filter passed to the select as a full WHERE clause.
                        // With bkonto 1200 it reads WHERE Konto1 = '1200', with any quotes doubled
                        // by escapeSql.
                        string kNr = "";
                        if (bkonto != "")
                            kNr = " WHERE Konto1 = '" + escapeSql(bkonto) + "'";

                        ds1 = dbReport.SelectEAEinzeln(this.maid, this.jahr, konto_von, konto_bis, Datum_von, Datum_bis, kNr);
                        ds1 = replaceWildcards(ds1);
                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Konten";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Journal", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);
                        // The two definitions share the same data source name, so only the
                        // resource path differs.
                        if (einzelBuchungen)
                            this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.EAKontenEinzeln.rdlc";
                        else
                            this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.EAKontenEinzelnOhne.rdlc";

                        // Turns Duplikat into a status text. Any non-empty value, including
                        // Duplikat, gives abgeschlossen, and an empty value gives nicht
                        // abgeschlossen. The field itself is overwritten.
                        if ((Duplikat == "Duplikat" && vorlaufig == "") || Duplikat != "")
                            Duplikat = "abgeschlossen";
                        else
                            Duplikat = "nicht abgeschlossen";

                        // With konto_von 4000 and konto_bis 4999 the heading reads Einzeldaten
                        // E/A-Konten von 4000 bis 4999. Without bounds it ends after von.
                        string titleText = "Einzeldaten E/A-Konten von ";
                        if (konto_von != "" || konto_bis != "")
                            titleText = titleText + konto_von + " bis " + konto_bis;
                        if (bkonto != "")
                            titleText = titleText + "\nBestandskonto: " + bkonto;

                        ReportParameter[] parameters = new ReportParameter[]  
                            {  
                                new ReportParameter("Jahr", jahr.ToString()),  
                                new ReportParameter("Gliederung", Gliederung),
                                new ReportParameter("Duplikat", Duplikat),
                                new ReportParameter("Kontenart", titleText),
                                new ReportParameter("Datum_von", Datum_von),
                                new ReportParameter("Version", version),
                                new ReportParameter("Datum_bis", Datum_bis)
                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = false;
                    }
                    break;
                // Donation list from the view named in tabelle. This report writes no export file.
                case "Zuwendungen":
                    {
                        // Zuwendungen
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();
                        // HasValue decides between the select for all donors and the one for a
                        // single person.
                        if (!person_id.HasValue)
                            ds1 = dbReport.SelectZuwendungen(maid, jahr, Datum_von, Datum_bis, tabelle);
                        else
                            ds1 = dbReport.SelectZuwendungenViaPerson(maid, jahr, Datum_von, Datum_bis, tabelle, person_id);

                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Spenden";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Personen", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);

                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.Spenden.rdlc";
                        string titel = "";
                        // Maps the view name to the printed title. Any name not listed leaves
                        // titel empty, while the select still runs with that name.
                        switch (tabelle)
                        {
                            case "vSpendenNatPersonen":
                                titel = "Spenden natürlicher Personen";
                                break;
                            case "vSpendenJurPersonen":
                                titel = "Spende juristischer Personen";
                                break;
                            case "vSpendensammlung":
                                titel = "Spendensammlung";
                                break;
                            case "vMandatsträgerbeiträge":
                                titel = "Mandatsträgerbeiträge";
                                break;
                            case "vZuwendungen":
                                titel = "Alle Zuwendungen";
                                break;
                        }

                        ReportParameter[] parameters = new ReportParameter[] 
                                            {
                                                new ReportParameter("Jahr", jahr.ToString()), 
                                                new ReportParameter("Gliederung", Gliederung),
                                                new ReportParameter("Duplikat", Duplikat),
                                                new ReportParameter("Spendenart", titel),
                                                new ReportParameter("Datum_Von", Datum_von),
                                                new ReportParameter("Version", version),
                                                new ReportParameter("Datum_Bis", Datum_bis),
                                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = true;
                    }
                    break;
                // Tax list. Its title is fixed in tText before the parameters are built.
                case "Steuer":  // Steuerliste 
                    {
                        tText = "Steuerliste";
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        ds1 = dbReport.SelectSteuer(maid, jahr, Datum_von, Datum_bis);
                        ds1 = replaceWildcards(ds1);
                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Buchungen";


                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Steuer", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);

                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.Steuerliste.rdlc";

                        ReportParameter[] parameters = new ReportParameter[]  
                            {  
                                new ReportParameter("Jahr", jahr.ToString()),  
                                new ReportParameter("Inhaber", inhaber),  
                                new ReportParameter("Gliederung", Gliederung),
                                new ReportParameter("Text", tText),
                                new ReportParameter("Datum_von", Datum_von),
                                new ReportParameter("Datum_bis", Datum_bis),
                                new ReportParameter("Version", version), 
                                new ReportParameter("Duplikat", Duplikat) 
                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = true;
                    }
                    break;
                // Stock account with balances: three data sets built from one account number and
                // the date range.
                case "BSalden":    // Bestandskonten mit Salden
                    {
                        tText = "Bestandskonten mit Salden";
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        // konto_von names the single account, and its opening balance forms the
                        // first data set.
                        ds1 = dbReport.SelectBestandAnfangSalden(maid, jahr, konto_von);

                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Buchungen";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_RBBestand", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);

                        // vorDat is the day before the start date, parsed with the current
                        // culture; Datum_von 01.04.2023 gives 31.03.2023. The second set runs from
                        // 01.01. of jahr to vorDat, before the shown range, and the third set
                        // covers the range itself.
                        DateTime dt = Convert.ToDateTime(Datum_von).AddDays(-1);
                        string vorDat = dt.ToString("dd.MM.yyyy");

                        DataSet ds2 = new DataSet();
                        BindingSource bindingSource2 = new BindingSource();
                        ReportDataSource reportDataSource2 = new ReportDataSource();

                        // konto_von goes through Convert.ToInt32 here, so it must be integer text.
                        // This set is bound without placeholder replacement, unlike the range set
                        // below.
                        ds2 = dbReport.SelectBuchungenSalden1(maid, jahr, Convert.ToInt32(konto_von), "01.01." + jahr, vorDat, order, strProjekt);

                        bindingSource2.DataSource = ds2;
                        bindingSource2.DataMember = "Buchungen";

                        reportDataSource2 = new ReportDataSource("TelnoLixDataSet_Journal1", bindingSource2);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource2);

                        DataSet ds3 = new DataSet();
                        BindingSource bindingSource3 = new BindingSource();
                        ReportDataSource reportDataSource3 = new ReportDataSource();

                        ds3 = dbReport.SelectBuchungenSalden(maid, jahr, Convert.ToInt32(konto_von), Datum_von, Datum_bis, order, strProjekt);
                        ds3 = replaceWildcards(ds3);
                        bindingSource3.DataSource = ds3;
                        bindingSource3.DataMember = "Buchungen";

                        reportDataSource3 = new ReportDataSource("TelnoLixDataSet_Journal", bindingSource3);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource3);

                        // Opening balances, earlier bookings and range bookings all feed one
                        // report definition.
                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.BKontenSalden.rdlc";

                        ReportParameter[] parameters = new ReportParameter[]  
                            {  
                                new ReportParameter("Jahr", jahr.ToString()),  
                                new ReportParameter("Inhaber", inhaber),  
                                new ReportParameter("Gliederung", Gliederung),
                                new ReportParameter("Text", tText),
                                new ReportParameter("Projekt", projekt.ToString()),
                                new ReportParameter("Konto", konto_von), 
                                new ReportParameter("Datum_von", Datum_von),
                                new ReportParameter("Datum_bis", Datum_bis),
                                new ReportParameter("Version", version),
                                new ReportParameter("Duplikat", Duplikat) 
                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = false;
                    }
                    break;
                // Overview of stock accounts, with only year, version and Gliederung as
                // parameters.
                case "BÜber":  // Bestandskonten Übersicht
                    {
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        ds1 = dbReport.SelectBKontenÜbersicht(this.maid, this.jahr);

                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Konten";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_RBBestand", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);

                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.BKontenÜbersicht.rdlc";

                        ReportParameter[] parameters = new ReportParameter[]  
                            {  
                                new ReportParameter("Jahr", jahr.ToString()), 
                                new ReportParameter("Version", version),
                                new ReportParameter("Gliederung", Gliederung)
                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = false;
                    }
                    break;
                // Stock account list for member management, loaded through Account instead of
                // ElveNiaDB.
                case "ListeBKonten":  // Liste der Bestandskonten (für Mitgliederverwaltung)
                    {
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        // Account reads the data through the client assigned to it at the top of
                        // Load.
                        ds1 = account.GetAllInventoryForManagement();

                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Bestandskonten";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Konten", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);
                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.ListeKonten.rdlc";
                        ReportParameter[] parameters = new ReportParameter[]  
                            {  
                                new ReportParameter("Jahr", jahr.ToString()), 
                                new ReportParameter("Version", version),
                                new ReportParameter("Gliederung", Gliederung)
                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = false;
                    }
                    break;
                case "ListeEAKonten":  // Liste der Einnahme_Ausgabe-Konten (für Mitgliederverwaltung)
                    {
                        DataSet ds1 = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();
                        // Same Account path as above, this time returning the income and expense
                        // accounts.
                        ds1 = account.GetAllIncomeExpenseForManagement();

                        bindingSource1.DataSource = ds1;
                        bindingSource1.DataMember = "Einnahme";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Konten", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);
                        // Both list reports share ListeKonten and the TelnoLixDataSet_Konten name.
                        // They differ only in the bound table: Bestandskonten above, Einnahme
                        // here.
                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.ListeKonten.rdlc";
                        ReportParameter[] parameters = new ReportParameter[]  
                            {  
                                new ReportParameter("Jahr", jahr.ToString()), 
                                new ReportParameter("Version", version),
                                new ReportParameter("Gliederung", Gliederung)
                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = false;
                    }
                    break;
                // Project journal, with placeholders replaced as in the journal.
                case "PJournal":   // Projektjournal
                    {
                        tText = "Projektjournal";
                        DataSet ds = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        // When either date is set, the dated overload of the select is used. Only
                        // when both are empty does the undated one run.
                        if (Datum_von != "" || Datum_bis != "")
                            ds = dbReport.SelectProjektBuchungen(maid, jahr, order, strProjekt, Datum_von, Datum_bis);
                        else
                            ds = dbReport.SelectProjektBuchungen(maid, jahr, order, strProjekt);

                        ds = replaceWildcards(ds);
                        bindingSource1.DataSource = ds;
                        bindingSource1.DataMember = "Buchungen";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Journal", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);
                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.Projektjournal.rdlc";


                        ReportParameter[] parameters = new ReportParameter[]  
                            {  
                                new ReportParameter("Jahr", jahr.ToString()),  
                                new ReportParameter("Inhaber", inhaber),
                                new ReportParameter("Gliederung", Gliederung),
                                new ReportParameter("Text", tText),
                                new ReportParameter("Datum_von", Datum_von),
                                new ReportParameter("Datum_bis", Datum_bis),
                                new ReportParameter("Version", version),
                                new ReportParameter("Duplikat", Duplikat)
                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = false;
                    }
                    break;
                case "PÜbersicht":
                    {
                        tText = "Projektjournal";
                        DataSet ds = new DataSet();
                        BindingSource bindingSource1 = new BindingSource();
                        ReportDataSource reportDataSource1 = new ReportDataSource();

                        // Uses the fixed sort order Datum, Belegnummer and an empty project
                        // argument. The texts are bound without placeholder replacement.
                        ds = dbReport.SelectProjektBuchungen(maid, jahr, "Datum, Belegnummer ", "");

                        bindingSource1.DataSource = ds;
                        bindingSource1.DataMember = "Buchungen";

                        reportDataSource1 = new ReportDataSource("TelnoLixDataSet_Journal", bindingSource1);
                        this.rpvReport.LocalReport.DataSources.Add(reportDataSource1);
                        this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports.ProjektÜbersicht.rdlc";


                        ReportParameter[] parameters = new ReportParameter[]  
                            {  
                                new ReportParameter("Jahr", jahr.ToString()), 
                                new ReportParameter("Version", version),
                                new ReportParameter("Gliederung", Gliederung)
                            };
                        this.rpvReport.LocalReport.SetParameters(parameters);

                        landscape = false;
                    }
                    break;

            }
            // Report mit Daten versehen
            rpvReport.RefreshReport();
        }

        /// <summary>
        /// Doubles every single quote so a value can sit inside a quoted SQL literal; O'Neil
        /// becomes O''Neil, and null becomes an empty string.
        /// </summary>
        private static string escapeSql(string value)
        {
            return (value ?? "").Replace("'", "''");
        }

        /// <summary>
        /// Returns two tilde-joined fields: first name, then title. Each entry of the Global title
        /// list is used as a regular expression. For every entry that matches, ignoring case, the
        /// name is split with that entry in a capture group, so the last matching entry decides.
        /// With an entry Dr and the name Dr Anna, the parts are empty, Dr and Anna, and the result
        /// is Anna~Dr.
        /// </summary>
        private string splitTitleFromFirstName(string first_name)
        {
            List<string> list = global.getTitle();

            string[] splits = null;
            foreach (string title in list)
            {
                string fName = first_name;
                string strRegex = "(" + title + ")";
                // Entries act as regex patterns, so a dot in an entry matches any character. The
                // split below is case-sensitive, so a match found only by ignoring case yields a
                // single part and falls back to the whole name.
                Match m1 = Regex.Match(first_name, title, RegexOptions.IgnoreCase);
                if (m1.Success)
                {
                    splits = Regex.Split(fName, strRegex);
                }
            }
            if (splits == null)
                return first_name.Trim() + "~";
            // Only an exact three-part split is accepted. If the title occurs twice, the split has
            // five parts and the trimmed name is returned with an empty title field.
            return splits.Count() == 3 ? splits[2].Trim() + "~" + splits[1].Trim() : first_name.Trim() + "~";
        }

        /// <summary>
        /// Same procedure for suffix titles on the surname, but the result keeps the part before
        /// the match. With an entry MBA and the name Meier MBA, the parts are Meier, MBA and an
        /// empty string, giving Meier~MBA.
        /// </summary>
        private string splitAdditionalTitleFromFamilyName(string family_name)
        {
            List<string> list = global.getAdditionalTitle();

            string[] splits = null;
            foreach (string title in list)
            {
                string fName = family_name;
                string strRegex = "(" + title + ")";
                Match m1 = Regex.Match(family_name, title, RegexOptions.IgnoreCase);
                if (m1.Success)
                {
                    splits = Regex.Split(fName, strRegex);
                }
            }
            if (splits == null)
                return family_name.Trim() + "~";
            // In the three-part case, any text after the title is dropped. Any other part count
            // returns the trimmed name and an empty title.
            return splits.Count() == 3 ? splits[0].Trim() + "~" + splits[1].Trim() : family_name.Trim() + "~";
        }

        /// <summary>
        /// Changes the first table of the set in place and returns the same set, whatever table the
        /// caller binds. Every row needs a BText and a Datum column, and Datum must convert to a
        /// DateTime.
        /// </summary>
        private DataSet replaceWildcards(DataSet ds)
        {
            Global global = new Global();
            // Each list entry is replaced in every booking text. Entries other than the three
            // known placeholders are replaced with an empty string, so they are removed.
            List<string> wl = global.liWildcards;

            DataTable dt = ds.Tables[0];
            foreach (DataRow row in dt.Rows)
            {
                string buchungstext = row["BText"].ToString();
                DateTime buDat = Convert.ToDateTime(row["Datum"]);
                // The previous month wraps from January to 12, so a booking on 15.01.2023 gives 12
                // for @BU_VORMONAT@. The year stays that of the booking, since only the month is
                // printed from this date.
                int vMon = buDat.Month - 1 == 0 ? 12 : buDat.Month - 1;
                // Day 1 exists in every month, so building this date cannot fail.
                DateTime monDat = new DateTime(buDat.Year, vMon, 1, 0, 0, 0);
                foreach (string s in wl)
                {
                    string sWArg = s;
                    string stWerte = "";
                    switch (sWArg)
                    {
                        case "@BU_MONAT@":  // Monat der Buchung
                            stWerte = buDat.ToString("MM");
                            break;
                        case "@BU_VORMONAT@":  // Monat VOR dem Monat der Buchung
                            stWerte = monDat.ToString("MM");
                            break;
                        case "@BU_JAHR@":  // Jahr der Buchung
                            stWerte = buDat.ToString("yyyy");
                            break;
                        default:
                            break;
                    }
                    // For a booking dated 15.03.2023, Miete @BU_VORMONAT@/@BU_JAHR@ becomes Miete
                    // 02/2023.
                    buchungstext = buchungstext.Replace(sWArg, stWerte);
                }
                // Writing back into the row changes the very DataSet the caller binds afterwards.
                row["BText"] = buchungstext;
            }

            return ds;
        }

        /// <summary>
        /// Prints the loaded report, choosing the print document class by the orientation recorded
        /// in Load. If called before Load, landscape is false and the portrait class is used.
        /// </summary>
        public void PrintReport()
        {
            if (landscape)
            {
                // Both branches hand over the same LocalReport and set the page orientation to the
                // flag's value: true here, false below.
                PrintReportLandscape.ReportPrintDocument p1 = new PrintReportLandscape.ReportPrintDocument(this.rpvReport.LocalReport);
                p1.DefaultPageSettings.Landscape = landscape;
                p1.Print();
            }
            else
            {
                PrintReport.ReportPrintDocument p2 = new PrintReport.ReportPrintDocument(this.rpvReport.LocalReport);
                p2.DefaultPageSettings.Landscape = landscape;
                p2.Print();
            }
        }
    }
}
