using System;
using System.Data;
using System.Drawing.Printing;
using System.Windows.Forms;

using Microsoft.Reporting.WinForms;

using Classes;

namespace ElveNia
{
    /// <summary>
    /// Zeigt und druckt die Zuwendungsquittung ("Quittung") und die Anlage mit den
    /// Einzelbuchungen ("Anlage") der Buchungsadresse person
    /// </summary>
    public class TelnoLixQuittungen : Form
    {
        public Client client;
        public BookingPerson person;

        public string report = "";
        public int MaID;
        public int Jahr;
        public string Gliederung = "";
        public string GliederungsNr = "";

        Global global = new Global();
        private ReportViewer rpvReport;

        public TelnoLixQuittungen()
        {
            InitializeComponent();
        }

        private void InitializeComponent()
        {
            this.rpvReport = new ReportViewer();
            this.SuspendLayout();
            // 
            // rpvReport
            // 
            this.rpvReport.Dock = DockStyle.Fill;
            this.rpvReport.Name = "rpvReport";
            this.rpvReport.TabIndex = 0;
            // 
            // TelnoLixQuittungen
            // 
            this.ClientSize = new System.Drawing.Size(844, 582);
            this.Controls.Add(this.rpvReport);
            this.Name = "TelnoLixQuittungen";
            this.Text = "Quittung";
            this.ResumeLayout(false);
        }

        /// <summary>
        /// Versieht den Report mit den Daten der Quittung bzw. der Anlage
        /// </summary>
        /// <param name="printable">wahr: Buchungen unter 5000 €, falsch: ab 5000 €</param>
        private void FillReport(bool printable)
        {
            DataSet ds;
            string name;
            if (report == "Quittung")
            {
                // eine Zeile: Summe, Anzahl und Zeitraum der Zuwendungen
                ds = person.GetReceiptDS(printable);
                name = "TelnoLixDataSet_Quittung";
            }
            else
            {
                // die einzelnen Zuwendungen der Quittung
                ds = person.GetEnclosureInformationDS(printable);
                name = "TelnoLixDataSet_Quittungen";
            }
            BindingSource bindingSource1 = new BindingSource();
            bindingSource1.DataSource = ds;
            bindingSource1.DataMember = "BuchungsAdressen";

            this.rpvReport.LocalReport.DataSources.Clear();
            this.rpvReport.LocalReport.DataSources.Add(new ReportDataSource(name, bindingSource1));
            this.rpvReport.LocalReport.ReportEmbeddedResource = "Kassenbuch.Reports." + report + ".rdlc";
            ReportParameter[] parameters = new ReportParameter[]
                {
                    new ReportParameter("Jahr", Jahr.ToString()),
                    new ReportParameter("Gliederung", Gliederung),
                    new ReportParameter("GliederungsNr", GliederungsNr),
                    new ReportParameter("Unterzeichner", client.Subscriber),
                    new ReportParameter("Probedruck", person.Test.ToString())
                };
            this.rpvReport.LocalReport.SetParameters(parameters);
            this.Text = report;
            rpvReport.RefreshReport();
        }

        /// <summary>
        /// Zeigt die Quittung bzw. Anlage an
        /// </summary>
        public void ShowReport(bool printable)
        {
            FillReport(printable);
            Show();
        }

        /// <summary>
        /// Druckt die Quittung bzw. Anlage auf dem Standarddrucker mit den eingestellten
        /// Seitenrändern (cm)
        /// </summary>
        public void PrintReport(bool printable)
        {
            FillReport(printable);
            global.GetReceiptGap();
            PrintReport.ReportPrintDocument p = new PrintReport.ReportPrintDocument(this.rpvReport.LocalReport);
            p.DefaultPageSettings.Margins = new Margins(Hundredths(global.left), Hundredths(global.right), Hundredths(global.top), Hundredths(global.bottom));
            p.Print();
        }

        // cm in 1/100 Zoll
        private static int Hundredths(double cm)
        {
            return (int)Math.Round(cm / 2.54 * 100);
        }
    }
}
