/*
 * Collects a date range, up to three sort keys and an optional project, then opens a report window
 * with those settings. On load, the shared client is handed to the account and project helpers.
 * The project list is then filled with a blank first entry, and the dates are preset to the
 * booking year. Each time the form is activated, the project list is rebuilt and the current
 * choice is kept. Both date boxes share handlers: a double-click shows the calendar and records
 * the target box in boxDatum, and leaving a box turns typed input into dd.mm.yyyy and checks that
 * it parses. The button turns the choices into SQL-style sort and filter fragments for the report.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Drawing;

using Classes;

namespace Kassenbuch
{
    public class ReportProjectJournal : Form
    {
        private System.ComponentModel.IContainer components;
        private GroupBox groupBox1;
        private Label label9;
        private Label lblProjekt;
        private ComboBox cbxProjekt;
        private Label label7;
        private ComboBox cbxSort3;
        private Label label6;
        private ComboBox cbxSort2;
        private Label label5;
        private ComboBox cbxSort1;
        private Label label4;
        private MonthCalendar clKalender;
        private Label label3;
        private TextBox tbxDBis;
        private TextBox tbxDVon;
        private Label label2;
        private Label label1;
        private Button btnDruck;
        private Label label8;

        /// <summary>
        /// Frees the components container only when called from Dispose(), then lets the base form
        /// release its child controls.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Sort2 and Sort3 begin with a blank entry at index 0 meaning "no further key", which
        /// btnDruck_Click tests by index; Sort1 has no blank, so it always yields a key. The
        /// calendar starts hidden and appears only on double-click.
        /// </summary>
        private void InitializeComponent()
        {
            this.groupBox1 = new GroupBox();
            this.label9 = new Label();
            this.lblProjekt = new Label();
            this.cbxProjekt = new ComboBox();
            this.label7 = new Label();
            this.cbxSort3 = new ComboBox();
            this.label6 = new Label();
            this.cbxSort2 = new ComboBox();
            this.label5 = new Label();
            this.cbxSort1 = new ComboBox();
            this.label4 = new Label();
            this.clKalender = new MonthCalendar();
            this.label3 = new Label();
            this.tbxDBis = new TextBox();
            this.tbxDVon = new TextBox();
            this.label2 = new Label();
            this.label1 = new Label();
            this.btnDruck = new Button();
            this.label8 = new Label();
            this.groupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBox1
            // 
            this.groupBox1.BackColor = Color.White;
            this.groupBox1.Controls.Add(this.label9);
            this.groupBox1.Controls.Add(this.lblProjekt);
            this.groupBox1.Controls.Add(this.cbxProjekt);
            this.groupBox1.Controls.Add(this.label7);
            this.groupBox1.Controls.Add(this.cbxSort3);
            this.groupBox1.Controls.Add(this.label6);
            this.groupBox1.Controls.Add(this.cbxSort2);
            this.groupBox1.Controls.Add(this.label5);
            this.groupBox1.Controls.Add(this.cbxSort1);
            this.groupBox1.Controls.Add(this.clKalender);
            this.groupBox1.Controls.Add(this.label3);
            this.groupBox1.Controls.Add(this.tbxDBis);
            this.groupBox1.Controls.Add(this.tbxDVon);
            this.groupBox1.Controls.Add(this.label2);
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Controls.Add(this.btnDruck);
            this.groupBox1.Controls.Add(this.label4);
            this.groupBox1.Location = new Point(12, 52);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new Size(424, 277);
            this.groupBox1.TabIndex = 10;
            this.groupBox1.TabStop = false;
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Font = new Font("Microsoft Sans Serif", 10F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            this.label9.ForeColor = Color.Red;
            this.label9.Location = new Point(6, 16);
            this.label9.Name = "label9";
            this.label9.Size = new Size(332, 17);
            this.label9.TabIndex = 33;
            this.label9.Text = "Es werden nur gebuchte Datensätze berücksichtigt!";
            // 
            // lblProjekt
            // 
            this.lblProjekt.AutoSize = true;
            this.lblProjekt.Location = new Point(6, 107);
            this.lblProjekt.Name = "lblProjekt";
            this.lblProjekt.Size = new Size(43, 13);
            this.lblProjekt.TabIndex = 30;
            this.lblProjekt.Text = "Projekt:";
            // 
            // cbxProjekt
            // 
            this.cbxProjekt.AutoCompleteMode = AutoCompleteMode.Append;
            this.cbxProjekt.AutoCompleteSource = AutoCompleteSource.ListItems;
            this.cbxProjekt.DropDownHeight = 400;
            this.cbxProjekt.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cbxProjekt.DropDownWidth = 250;
            this.cbxProjekt.FormattingEnabled = true;
            this.cbxProjekt.IntegralHeight = false;
            this.cbxProjekt.Location = new Point(89, 104);
            this.cbxProjekt.Name = "cbxProjekt";
            this.cbxProjekt.Size = new Size(146, 21);
            this.cbxProjekt.TabIndex = 31;
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new Point(6, 200);
            this.label7.Name = "label7";
            this.label7.Size = new Size(67, 13);
            this.label7.TabIndex = 20;
            this.label7.Text = "Sortierung 3:";
            // 
            // cbxSort3
            // 
            this.cbxSort3.AutoCompleteMode = AutoCompleteMode.Append;
            this.cbxSort3.AutoCompleteSource = AutoCompleteSource.ListItems;
            this.cbxSort3.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cbxSort3.FormattingEnabled = true;
            this.cbxSort3.Items.AddRange(new object[] {
            "",
            "Datum",
            "Belegnummer",
            "Belegnummer2",
            "Konto1 (Bestandskonto)",
            "Konto2 (E/A-Konto)",
            "Projekt",
            "storniert",
            "Marker (Kontenart)"});
            this.cbxSort3.Location = new Point(89, 200);
            this.cbxSort3.Name = "cbxSort3";
            this.cbxSort3.Size = new Size(146, 21);
            this.cbxSort3.TabIndex = 19;
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new Point(6, 173);
            this.label6.Name = "label6";
            this.label6.Size = new Size(67, 13);
            this.label6.TabIndex = 18;
            this.label6.Text = "Sortierung 2:";
            // 
            // cbxSort2
            // 
            this.cbxSort2.AutoCompleteMode = AutoCompleteMode.Append;
            this.cbxSort2.AutoCompleteSource = AutoCompleteSource.ListItems;
            this.cbxSort2.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cbxSort2.FormattingEnabled = true;
            this.cbxSort2.Items.AddRange(new object[] {
            "",
            "Datum",
            "Belegnummer",
            "Belegnummer2",
            "Konto1 (Bestandskonto)",
            "Konto2 (E/A-Konto)",
            "Projekt",
            "storniert",
            "Marker (Kontenart)"});
            this.cbxSort2.Location = new Point(89, 173);
            this.cbxSort2.Name = "cbxSort2";
            this.cbxSort2.Size = new Size(146, 21);
            this.cbxSort2.TabIndex = 17;
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new Point(6, 146);
            this.label5.Name = "label5";
            this.label5.Size = new Size(67, 13);
            this.label5.TabIndex = 16;
            this.label5.Text = "Sortierung 1:";
            // 
            // cbxSort1
            // 
            this.cbxSort1.AutoCompleteMode = AutoCompleteMode.Append;
            this.cbxSort1.AutoCompleteSource = AutoCompleteSource.ListItems;
            this.cbxSort1.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cbxSort1.FormattingEnabled = true;
            this.cbxSort1.Items.AddRange(new object[] {
            "Datum",
            "Belegnummer",
            "Belegnummer2",
            "Konto1 (Bestandskonto)",
            "Konto2 (E/A-Konto)",
            "Projekt",
            "storniert",
            "Marker (Kontenart)"});
            this.cbxSort1.Location = new Point(89, 146);
            this.cbxSort1.Name = "cbxSort1";
            this.cbxSort1.Size = new Size(146, 21);
            this.cbxSort1.TabIndex = 15;
            // 
            // label4
            // 
            this.label4.Location = new Point(252, 126);
            this.label4.Name = "label4";
            this.label4.Size = new Size(163, 33);
            this.label4.TabIndex = 12;
            this.label4.Text = "Wählt man keine Konten aus, werden alle Konten ausgegeben.";
            // 
            // clKalender
            // 
            this.clKalender.Location = new Point(236, 55);
            this.clKalender.Name = "clKalender";
            this.clKalender.TabIndex = 10;
            this.clKalender.Visible = false;
            this.clKalender.DateSelected += new DateRangeEventHandler(this.clKalender_DateSelected);
            // 
            // label3
            // 
            this.label3.Location = new Point(252, 55);
            this.label3.Name = "label3";
            this.label3.Size = new Size(166, 68);
            this.label3.TabIndex = 11;
            this.label3.Text = "Hinweis: Lässt man die Datumsfelder leer, werden alle Buchungen des aktuellen und ggf. Vorjahres ausgegegeben.";
            // 
            // tbxDBis
            // 
            this.tbxDBis.Location = new Point(89, 78);
            this.tbxDBis.Name = "tbxDBis";
            this.tbxDBis.Size = new Size(146, 20);
            this.tbxDBis.TabIndex = 2;
            this.tbxDBis.DoubleClick += new EventHandler(this.Datum_DoubleClick);
            this.tbxDBis.Click += new EventHandler(this.Datum_Click);
            this.tbxDBis.KeyDown += new KeyEventHandler(this.Datum_KeyDown);
            this.tbxDBis.Leave += new EventHandler(this.Datum_Leave);
            // 
            // tbxDVon
            // 
            this.tbxDVon.Location = new Point(89, 55);
            this.tbxDVon.Name = "tbxDVon";
            this.tbxDVon.Size = new Size(146, 20);
            this.tbxDVon.TabIndex = 1;
            this.tbxDVon.DoubleClick += new EventHandler(this.Datum_DoubleClick);
            this.tbxDVon.Click += new EventHandler(this.Datum_Click);
            this.tbxDVon.KeyDown += new KeyEventHandler(this.Datum_KeyDown);
            this.tbxDVon.Leave += new EventHandler(this.Datum_Leave);
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new Point(6, 78);
            this.label2.Name = "label2";
            this.label2.Size = new Size(57, 13);
            this.label2.TabIndex = 7;
            this.label2.Text = "Datum bis:";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new Point(6, 51);
            this.label1.Name = "label1";
            this.label1.Size = new Size(62, 13);
            this.label1.TabIndex = 6;
            this.label1.Text = "Datum von:";
            // 
            // btnDruck
            // 
            this.btnDruck.Location = new Point(6, 231);
            this.btnDruck.Name = "btnDruck";
            this.btnDruck.Size = new Size(100, 40);
            this.btnDruck.TabIndex = 6;
            this.btnDruck.Text = "Übersicht anzeigen";
            this.btnDruck.UseVisualStyleBackColor = true;
            this.btnDruck.Click += new EventHandler(this.btnDruck_Click);
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Font = new Font("Microsoft Sans Serif", 16F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            this.label8.Location = new Point(7, 9);
            this.label8.Name = "label8";
            this.label8.Size = new Size(145, 26);
            this.label8.TabIndex = 11;
            this.label8.Text = "Projektjournal";
            // 
            // ReportProjectJournal
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(446, 338);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.label8);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ReportProjectJournal";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Projektjournal";
            this.Load += new EventHandler(this.BookingJournal_Load);
            this.Activated += new EventHandler(this.ReportBookingJournal_Activated);
            this.Leave += new EventHandler(this.ReportBookingJournal_Leave);
            this.FormClosing += new FormClosingEventHandler(this.ReportBookingJournal_FormClosing);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        /// <summary>
        /// The caller can replace client before the form loads; Load and CreateProject pass it on
        /// to account and project.
        /// </summary>
        public Client client = new Client();
        Global global = new Global();
        Account account = new Account();
        Project project = new Project();

        /// <summary>
        /// Starts as a separate, never-shown calendar; Datum_DoubleClick points it at clKalender,
        /// so until then hiding it in Datum_Click or Datum_KeyDown has no visible effect.
        /// </summary>
        MonthCalendar calendarKalender = new MonthCalendar();

        public ReportProjectJournal()
        {
            InitializeComponent();
        }
        private void BookingJournal_Load(object sender, EventArgs e)
        {
            account.client = client;
            project.client = client;

            // Because of the blank entries, index 0 of Sort1 is "Datum" and index 2 of Sort2 is
            // "Belegnummer", while Sort3 stays blank: the default order is date, then document
            // number.
            cbxSort1.SelectedIndex = cbxSort3.SelectedIndex = 0;
            cbxSort2.SelectedIndex = 2;

            // Must run before binding so that index 0 of the combo is the blank "no project"
            // entry.
            CreateProject();
            cbxProjekt.DataSource = project.liProject;

            tbxDVon.Focus();

            // With booking year 2024 this gives "01.01.2024" to "31.12.2024".
            tbxDVon.Text = "01.01." + client.Booking_year.ToString();
            tbxDBis.Text = "31.12." + client.Booking_year.ToString();
        }
        private void ReportBookingJournal_Activated(object sender, EventArgs e)
        {
            // The chosen project is kept.
            object selected = cbxProjekt.SelectedItem;
            // Rebinding the DataSource resets the selection, so the item saved above is put back
            // afterwards.
            CreateProject();
            cbxProjekt.DataSource = project.liProject;
            cbxProjekt.SelectedItem = selected;
        }

        /// <summary>
        /// Rebuilds the name and id lists side by side, starting with a blank name paired with a
        /// null id. Combo index i then maps to liProject_id[i], which btnDruck_Click relies on, so
        /// both lists must keep the same order and length.
        /// </summary>
        private void CreateProject()
        {
            project.client = client;

            project.liProject = new List<string>();
            project.liProject_id = new List<int?>();
            project.liProject.Add("");
            project.liProject_id.Add(null);
            
            project.FillProjekt();
            project.FillProjektId();
        }

        private void Datum_DoubleClick(object sender, EventArgs e)
        {
            // Remembers which box the picked date goes to and covers the hint labels with the
            // calendar.
            calendarKalender = clKalender;
            clKalender.Visible = true;
            label3.Visible = label4.Visible = false;

            boxDatum = (TextBox)sender;
        }

        /// <summary>
        /// Pads day and month to two digits: 5 March 2024 becomes "05.03.2024". The result goes
        /// into boxDatum, the last double-clicked or left date box.
        /// </summary>
        private void clKalender_DateSelected(object sender, DateRangeEventArgs e)
        {
            string tag, monat;
            monat = calendarKalender.SelectionStart.Month.ToString();
            if (monat.Length < 2) { monat = "0" + monat; }
            tag = calendarKalender.SelectionStart.Day.ToString();
            if (tag.Length < 2) { tag = "0" + tag; }
            boxDatum.Text = tag + "." + monat + "." + calendarKalender.SelectionStart.Year.ToString();

            label3.Visible = label4.Visible = true;
            calendarKalender.Visible = false;
        }
        /// <summary>
        /// A plain click or key press closes the calendar without changing the date.
        /// </summary>
        private void Datum_Click(object sender, EventArgs e)
        {
            calendarKalender.Visible = false;
            label3.Visible = label4.Visible = true;
        }
        /// <summary>
        /// Dotted input with three parts is padded, and a two-digit year takes its century from the
        /// booking year: "1.3.24" becomes "01.03.2024". Dotted input with any other part count
        /// becomes "..", which then fails the parse check.
        /// </summary>
        private void Datum_Leave(object sender, EventArgs e)
        {
            boxDatum = (TextBox)sender;
            string datum = boxDatum.Text;
            string tag = "", monat = "", jahr = "";

            if (datum.Contains('.'))
            {
                string[] split = datum.Split('.');
                if (split.Length == 3)
                {
                    tag = split[0];
                    monat = split[1];
                    jahr = split[2];

                    if (tag.Length == 1)
                        tag = "0" + tag;
                    if (monat.Length == 1)
                        monat = "0" + monat;
                    if (jahr.Length == 2)
                        jahr = client.Booking_year.ToString().Substring(0, 2) + jahr;
                }
                boxDatum.Text = tag + "." + monat + "." + jahr;
            }
            else
            {
                // Undotted input of 6 or 8 digits is split as ddmmyy or ddmmyyyy, so "010324" and
                // "01032024" both give "01.03.2024"; other lengths are left as typed.
                if (datum.Length == 6 || datum.Length == 8)
                {
                    tag = datum.Substring(0, 2) + ".";
                    monat = datum.Substring(2, 2) + ".";
                    if (datum.Length == 6)
                        jahr = client.Booking_year.ToString().Substring(0, 2) + datum.Substring(4, 2);
                    if (datum.Length == 8)
                        jahr = datum.Substring(4, 4);

                    boxDatum.Text = tag + monat + jahr;
                }
            }

            // An empty box is accepted. Otherwise the text must parse under the current culture,
            // or an error is shown and focus returns to the box.
            try
            {
                if (boxDatum.Text != "")
                    Convert.ToDateTime(boxDatum.Text);
            }
            catch (Exception)
            {
                MessageBox.Show("Das Datum hat ein falsches Format.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
                boxDatum.Focus();
            }
        }
        /// <summary>
        /// Set by Datum_DoubleClick and Datum_Leave; the calendar only becomes visible after a
        /// double-click has set it.
        /// </summary>
        TextBox boxDatum;
        private void Datum_KeyDown(object sender, KeyEventArgs e)
        {
            calendarKalender.Visible = false;
            label3.Visible = label4.Visible = true;
        }
        
        /// <summary>
        /// Example: Sort1 "Konto1 (Bestandskonto)", Sort2 "Datum" and a blank Sort3 give
        /// "LEFT(Konto1,4) , Konto1, Datum". Account and marker keys are sorted by their first four
        /// characters before the full value.
        /// </summary>
        private void btnDruck_Click(object sender, EventArgs e)
        {
            String dVon = tbxDVon.Text;
            String dBis = tbxDBis.Text;

            string[] split;

            //select-Abfrage: was soll im Report stehen - zuerst nach was sortiert wird:
            String datenquelle = "";
            string sort1 = cbxSort1.SelectedItem.ToString();
            split = sort1.Split(' ');
            datenquelle += split[0];
            //Gruppen sollten immer von oben nach unten nach 4-stellig Konto1/ Konto2
            if (datenquelle == "Konto1" || datenquelle == "Konto2" || split[0] == "Marker")
                datenquelle = "LEFT(" + datenquelle + ",4) , " + datenquelle;
            //danach folgen Sort2 und Sort3:
            if (cbxSort2.SelectedIndex != 0)
            {
                string sort2 = cbxSort2.SelectedItem.ToString();
                split = sort2.Split(' ');
                if (split[0] == "Konto1" || split[0] == "Konto2" || split[0] == "Marker")
                    datenquelle += ", LEFT(" + split[0] + ",4) , " + split[0];
                else
                    datenquelle += ", " + cbxSort2.SelectedItem.ToString();
                // Sort3 is read only when Sort2 is set; a Sort3 choice under a blank Sort2 is
                // ignored.
                if (cbxSort3.SelectedIndex != 0)
                {
                    string sort3 = cbxSort3.SelectedItem.ToString();
                    split = sort3.Split(' ');
                    if (split[0] == "Konto1" || split[0] == "Konto2" || split[0] == "Marker")
                        datenquelle += ", LEFT(" + split[0] + ",4) , " + split[0];
                    else
                        datenquelle += ", " + cbxSort3.SelectedItem.ToString();
                }
            }

            int maid = client.Client_number;
            int jahr = client.Booking_year;

            string strProjekt = "";
            // Index 0 means no project filter. Otherwise the id at the same index is used, for
            // example " AND Buchungen.PID = 7".
            if (cbxProjekt.SelectedIndex != 0)
                strProjekt = " AND Buchungen.PID = " + project.liProject_id[cbxProjekt.SelectedIndex].ToString();

            // Every setting is passed through fields before the report window is shown, without
            // blocking this form.
            ElveNia.TelnoLixReport newReport = new ElveNia.TelnoLixReport();

            newReport.Text = "Buchungsjournal";
            newReport.Gliederung = client.Client_ident + " " + client.Client_name;
            newReport.jahr = jahr;
            newReport.maid = maid;
            newReport.Datum_von = dVon;
            newReport.Datum_bis = dBis;
            newReport.order = datenquelle;
            newReport.strProjekt = strProjekt;
            newReport.report = "PJournal";
            if (!client.Closed)
                newReport.Duplikat = "nicht abgeschlossen";
            else
                newReport.Duplikat = "abgeschlossen";

            if (cbxProjekt.SelectedIndex != 0)
                newReport.tText = "Buchungsjournal Projekt " + cbxProjekt.SelectedItem.ToString();
            else
                newReport.tText = "Buchungsjournal";

            newReport.client = client;
            newReport.Show();
        }

        /// <summary>
        /// Refills the combo with active income, expense and inventory accounts after a blank
        /// entry, then restores the old selection by position, so both lists must put each account
        /// at the same index.
        /// </summary>
        private void Konto_DropDown(object sender, EventArgs e)
        {
            ComboBox cbox = (ComboBox)sender;

            int index = cbox.SelectedIndex;
            cbox.Items.Clear();

            account.accounts = new List<string>();
            account.accounts.Add("");

            account.GetAktiveIncome();
            account.GetAktiveExpense();
            account.GetAktiveInventory();

            for (int i = 0; i < account.accounts.Count; i++)
                cbox.Items.Add(account.accounts[i]);

            cbox.SelectedIndex = index;
        }

        /// <summary>
        /// Same refill as on drop-down, but using the account-number variants of the lookups.
        /// </summary>
        private void Konto_DropDownClosed(object sender, EventArgs e)
        {
            ComboBox cbox = (ComboBox)sender;

            int index = cbox.SelectedIndex;
            cbox.Items.Clear();

            account.accounts = new List<string>();
            account.accounts.Add("");

            account.GetAktiveIncomeNumber();
            account.GetAktiveExpenseNumber();
            account.GetAktiveInventoryNumber();

            for (int i = 0; i < account.accounts.Count; i++)
                cbox.Items.Add(account.accounts[i]);

            cbox.SelectedIndex = index;
        }

        private void ReportBookingJournal_Leave(object sender, EventArgs e)
        {
            // Hides the form rather than closing it.
            this.Visible = false;
        }

        private void ReportBookingJournal_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The form must be an MDI child of Main, which handles the closing.
            var frmMain = (Main)MdiParent;
            frmMain.CloseForm(this, e);
        }
    }
}
