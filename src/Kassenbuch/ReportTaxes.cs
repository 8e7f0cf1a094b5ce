/*
 * A Windows Forms dialog that takes a from/to date range and opens a report window for the current
 * client with that range. Each date box tidies typed input into day.month.year form when focus
 * leaves it. Double-clicking a date box shows a calendar that writes its pick back into that same
 * box. The boxDatum field carries the target box from the double-click, or from the last box left,
 * to the calendar handler. The form must be an MDI child of Main to close.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Linq;
using Classes;

namespace Kassenbuch
{
    public class ReportTaxes : System.Windows.Forms.Form
    {
        /// <summary>
        /// The date box that the calendar writes into and that Datum_Leave last checked.
        /// </summary>
        private System.Windows.Forms.TextBox boxDatum;
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.MonthCalendar clKalender;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TextBox tbxDBis;
        private System.Windows.Forms.TextBox tbxDVon;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Button btnDruck;
        /// <summary>
        /// Load reads Booking_year from this, so the caller must replace it before the form is
        /// shown if the default instance is not wanted.
        /// </summary>
        public Client client = new Client();
        /// <summary>
        /// This is a separate, never-shown calendar until the first double-click points it at
        /// clKalender.
        /// </summary>
        private System.Windows.Forms.MonthCalendar calendarKalender = new MonthCalendar();


        public ReportTaxes()
        {
            InitializeComponent();

        }
        private void ReportTaxes_Load(object sender, EventArgs e)
        {
            tbxDVon.Focus();

            // Prefills the whole booking year, e.g. year 2024 gives 01.01.2024 to 31.12.2024.
            tbxDVon.Text = "01.01." + client.Booking_year.ToString();
            tbxDBis.Text = "31.12." + client.Booking_year.ToString();

        }
        private void btnDruck_Click(object sender, EventArgs e)
        {
            // A date that fails the date boxes' check is not printed, also when Enter prints.
            if (!new Classes.Global().DatesChecked(tbxDVon, tbxDBis, Datum_Leave)) return;
            string ab = tbxDVon.Text;
            string bis = tbxDBis.Text;
            // A box cleared after Load falls back to the same year bounds, as the label3 hint
            // promises.
            if (ab == "")
            {
                ab = "01.01." + client.Booking_year.ToString();
            }
            if (bis == "")
            {
                bis = "31.12." + client.Booking_year.ToString();
            }

            ElveNia.TelnoLixReport torneria = new ElveNia.TelnoLixReport();

            torneria.Text = "Steuerliste";
            torneria.Gliederung = client.Client_ident + " " + client.Client_name;
            torneria.jahr = client.Booking_year;
            torneria.maid = client.Client_number;
            torneria.Datum_von = ab;
            torneria.Datum_bis = bis;
            torneria.report = "Steuer";
            torneria.client = client;

            // Duplikat carries the client's closing state as text for the report.
            if (!client.Closed)
            {
                torneria.Duplikat = "nicht abgeschlossen";
            }
            else
            {
                torneria.Duplikat = "abgeschlossen";
            }
            torneria.Show();
        }
        private void Datum_DoubleClick(object sender, EventArgs e)
        {
            // The alias lets DateSelected and the hide calls reach the visible calendar. The
            // calendar stays hidden until this runs, so DateSelected never sees the unshown
            // instance.
            calendarKalender = clKalender;
            clKalender.Visible = true;
            // The hint labels share the calendar's area and are hidden while it shows.
            label3.Visible = label8.Visible = false;
            boxDatum = (TextBox)sender;
        }

        private void clKalender_DateSelected(object sender, DateRangeEventArgs e)
        {
            string mon, tag;
            // Day and month are padded to two digits, e.g. 5 March 2024 becomes 05.03.2024.
            string ix = calendarKalender.SelectionStart.Month.ToString();
            mon = ix;
            if (mon.Length < 2)
            {
                mon = "0" + mon;
            }
            string ixitag = calendarKalender.SelectionStart.Day.ToString();
            tag = ixitag;
            if (tag.Length < 2)
            {
                tag = "0" + tag;
            }
            this.boxDatum.Text = tag + "." + mon + "." + calendarKalender.SelectionStart.Year.ToString();
            label3.Visible = label8.Visible = true;
            calendarKalender.Visible = false;
        }
        private void Datum_Click(object sender, EventArgs e)
        {
            calendarKalender.Visible = false;
            label3.Visible = label8.Visible = true;
        }
        private void Datum_Leave(object sender, EventArgs e)
        {
            // Retargets boxDatum, so a later calendar pick goes to the box last left unless a
            // double-click follows.
            boxDatum = (TextBox)sender;
            string input = boxDatum.Text;
            string tag = "";
            string monat = "";
            string jahr = "";
            #region Eingabe eines deutschen Datums
            if (input.Contains('.'))
            {
                string[] datum = input.Split('.');
                // With other than three parts, all pieces stay empty and the box becomes two dots,
                // which fails the parse below.
                if (datum.Length == 3)
                {
                    tag = datum[0];
                    monat = datum[1];
                    jahr = datum[2];
                    if (tag.Length == 1)
                    {
                        tag = "0" + tag;
                    }
                    if (monat.Length == 1)
                    {
                        monat = "0" + monat;
                    }
                    if (jahr.Length == 2)
                    {
                        // A two-digit year takes the century from Booking_year, e.g. 5.3.24 with
                        // year 2024 gives 05.03.2024.
                        jahr = client.Booking_year.ToString().Substring(0, 2) + jahr;
                    }
                }
                boxDatum.Text = tag + "." + monat + "." + jahr;
            }
            #endregion
            #region Eingabe eines deutschen numerischen Datums
            else if ((input.Length == 6) || input.Length == 8)
            {
                tag = input.Substring(0, 2) + ".";
                monat = input.Substring(2, 2) + ".";
                if (input.Length == 6)
                {
                    jahr = client.Booking_year.ToString().Substring(0, 2) + input.Substring(4, 2);
                }
                if (input.Length == 8)
                {
                    jahr = input.Substring(4, 4);
                }

                boxDatum.Text = tag + monat + jahr;
            }
            #endregion

            try
            {
                if (boxDatum.Text != "")
                {
                    // The parse uses the current culture. On failure the error is shown and focus
                    // returns to the box, but the text stays.
                    System.Convert.ToDateTime(boxDatum.Text);
                }
            }
            catch (Exception)
            {
                MessageBox.Show("Das Datum hat ein falsches Format.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
                boxDatum.Focus();
            }
        }
        private void Datum_KeyDown(object sender, KeyEventArgs e)
        {
            calendarKalender.Visible = false;
            label3.Visible = label8.Visible = true;
        }

        private void ReportTaxes_FormClosing(object sender, FormClosingEventArgs e)
        {
            Main ma;
            // Throws if the form has no MdiParent or it is not a Main.
            ma = (Main)this.MdiParent;
            ma.CloseForm(this, e);

        }

        private void ReportTaxes_Leave(object sender, EventArgs e)
        {
            // The form hides rather than closes when focus leaves it.
            this.Visible = false;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Vom Designer generierter Code
        /// <summary>
        /// Both date boxes share the same four handlers. AcceptButton makes Enter run
        /// btnDruck_Click.
        /// </summary>
        private void InitializeComponent()
        {
            this.label1 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.clKalender = new System.Windows.Forms.MonthCalendar();
            this.label3 = new System.Windows.Forms.Label();
            this.tbxDBis = new System.Windows.Forms.TextBox();
            this.tbxDVon = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.btnDruck = new System.Windows.Forms.Button();
            this.groupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.Location = new System.Drawing.Point(7, 9);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(115, 26);
            this.label1.TabIndex = 0;
            this.label1.Text = "Steuerliste";
            // 
            // label8
            // 
            this.label8.ForeColor = System.Drawing.Color.Red;
            this.label8.Location = new System.Drawing.Point(252, 20);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(154, 46);
            this.label8.TabIndex = 29;
            this.label8.Text = "Hinweis: Es werden nur gebuchte Datensätze ausgegeben.";
            // 
            // groupBox1
            // 
            this.groupBox1.BackColor = System.Drawing.Color.White;
            this.groupBox1.Controls.Add(this.label8);
            this.groupBox1.Controls.Add(this.clKalender);
            this.groupBox1.Controls.Add(this.label3);
            this.groupBox1.Controls.Add(this.tbxDBis);
            this.groupBox1.Controls.Add(this.tbxDVon);
            this.groupBox1.Controls.Add(this.label2);
            this.groupBox1.Controls.Add(this.label4);
            this.groupBox1.Controls.Add(this.btnDruck);
            this.groupBox1.Location = new System.Drawing.Point(12, 48);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(424, 190);
            this.groupBox1.TabIndex = 9;
            this.groupBox1.TabStop = false;
            // 
            // clKalender
            // 
            this.clKalender.Location = new System.Drawing.Point(234, 16);
            this.clKalender.Name = "clKalender";
            this.clKalender.TabIndex = 10;
            this.clKalender.Visible = false;
            this.clKalender.DateSelected += new System.Windows.Forms.DateRangeEventHandler(this.clKalender_DateSelected);
            // 
            // label3
            // 
            this.label3.Location = new System.Drawing.Point(252, 66);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(166, 68);
            this.label3.TabIndex = 11;
            this.label3.Text = "Hinweis: Lässt man die Datumsfelder leer, werden alle Buchungen des aktuellen Jahr" +
    "es ausgegegeben.";
            // 
            // tbxDBis
            // 
            this.tbxDBis.Location = new System.Drawing.Point(89, 43);
            this.tbxDBis.Name = "tbxDBis";
            this.tbxDBis.Size = new System.Drawing.Size(146, 20);
            this.tbxDBis.TabIndex = 2;
            this.tbxDBis.DoubleClick += new System.EventHandler(this.Datum_DoubleClick);
            this.tbxDBis.Click += new System.EventHandler(this.Datum_Click);
            this.tbxDBis.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Datum_KeyDown);
            this.tbxDBis.Leave += new System.EventHandler(this.Datum_Leave);
            // 
            // tbxDVon
            // 
            this.tbxDVon.Location = new System.Drawing.Point(89, 20);
            this.tbxDVon.Name = "tbxDVon";
            this.tbxDVon.Size = new System.Drawing.Size(146, 20);
            this.tbxDVon.TabIndex = 1;
            this.tbxDVon.DoubleClick += new System.EventHandler(this.Datum_DoubleClick);
            this.tbxDVon.Click += new System.EventHandler(this.Datum_Click);
            this.tbxDVon.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Datum_KeyDown);
            this.tbxDVon.Leave += new System.EventHandler(this.Datum_Leave);
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(6, 43);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(57, 13);
            this.label2.TabIndex = 7;
            this.label2.Text = "Datum bis:";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(6, 16);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(62, 13);
            this.label4.TabIndex = 6;
            this.label4.Text = "Datum von:";
            // 
            // btnDruck
            // 
            this.btnDruck.Location = new System.Drawing.Point(135, 69);
            this.btnDruck.Name = "btnDruck";
            this.btnDruck.Size = new System.Drawing.Size(100, 40);
            this.btnDruck.TabIndex = 6;
            this.btnDruck.Text = "Übersicht anzeigen";
            this.btnDruck.UseVisualStyleBackColor = true;
            this.btnDruck.Click += new System.EventHandler(this.btnDruck_Click);
            // 
            // ReportTaxes
            // 
            this.AcceptButton = this.btnDruck;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(448, 250);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.label1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ReportTaxes";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Steuerliste";
            this.Load += new System.EventHandler(this.ReportTaxes_Load);
            this.Leave += new System.EventHandler(this.ReportTaxes_Leave);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.ReportTaxes_FormClosing);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion

    }
}
