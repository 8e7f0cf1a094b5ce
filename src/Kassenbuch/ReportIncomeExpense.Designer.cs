using System;
using System.Linq;
using System.Windows.Forms;

namespace Kassenbuch {
    public class ReportIncomeExpense : Form {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            this.label5 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.clKalender = new System.Windows.Forms.MonthCalendar();
            this.label3 = new System.Windows.Forms.Label();
            this.tbxDBis = new System.Windows.Forms.TextBox();
            this.tbxDVon = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.lblVon = new System.Windows.Forms.Label();
            this.lblBis = new System.Windows.Forms.Label();
            this.btnDruck = new System.Windows.Forms.Button();
            this.cbxKVon = new System.Windows.Forms.ComboBox();
            this.cbxKBis = new System.Windows.Forms.ComboBox();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.ckbEinzeln = new System.Windows.Forms.CheckBox();
            this.label9 = new System.Windows.Forms.Label();
            this.cbxBKonto = new System.Windows.Forms.ComboBox();
            this.lblHeader = new System.Windows.Forms.Label();
            this.groupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Font = new System.Drawing.Font("Microsoft Sans Serif", 10F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label5.ForeColor = System.Drawing.Color.Red;
            this.label5.Location = new System.Drawing.Point(6, 16);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(332, 17);
            this.label5.TabIndex = 13;
            this.label5.Text = "Es werden nur gebuchte Datensätze berücksichtigt!";
            // 
            // label4
            // 
            this.label4.Location = new System.Drawing.Point(252, 112);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(163, 49);
            this.label4.TabIndex = 12;
            this.label4.Text = "Wählt man keine Konten aus, werden alle Einnahme- und Ausgabekonten ausgegeben.";
            // 
            // clKalender
            // 
            this.clKalender.Location = new System.Drawing.Point(237, 53);
            this.clKalender.Name = "clKalender";
            this.clKalender.TabIndex = 10;
            this.clKalender.Visible = false;
            this.clKalender.VisibleChanged += new System.EventHandler(this.clKalender_VisibleChanged);
            this.clKalender.DateSelected += new System.Windows.Forms.DateRangeEventHandler(this.clKalender_DateSelected);
            // 
            // label3
            // 
            this.label3.Location = new System.Drawing.Point(252, 53);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(166, 68);
            this.label3.TabIndex = 11;
            this.label3.Text = "Hinweis: Lässt man die Datumsfelder leer, werden alle Buchungen des aktuellen Jahr" +
                "es ausgegegeben.";
            // 
            // tbxDBis
            // 
            this.tbxDBis.Location = new System.Drawing.Point(89, 76);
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
            this.tbxDVon.Location = new System.Drawing.Point(89, 53);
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
            this.label2.Location = new System.Drawing.Point(6, 76);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(57, 13);
            this.label2.TabIndex = 7;
            this.label2.Text = "Datum bis:";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(6, 49);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(62, 13);
            this.label1.TabIndex = 6;
            this.label1.Text = "Datum von:";
            // 
            // lblVon
            // 
            this.lblVon.AutoSize = true;
            this.lblVon.Location = new System.Drawing.Point(6, 148);
            this.lblVon.Name = "lblVon";
            this.lblVon.Size = new System.Drawing.Size(59, 13);
            this.lblVon.TabIndex = 0;
            this.lblVon.Text = "Konto von:";
            // 
            // lblBis
            // 
            this.lblBis.AutoSize = true;
            this.lblBis.Location = new System.Drawing.Point(6, 175);
            this.lblBis.Name = "lblBis";
            this.lblBis.Size = new System.Drawing.Size(54, 13);
            this.lblBis.TabIndex = 1;
            this.lblBis.Text = "Konto bis:";
            // 
            // btnDruck
            // 
            this.btnDruck.Location = new System.Drawing.Point(9, 237);
            this.btnDruck.Name = "btnDruck";
            this.btnDruck.Size = new System.Drawing.Size(100, 40);
            this.btnDruck.TabIndex = 6;
            this.btnDruck.Text = "Übersicht anzeigen";
            this.btnDruck.UseVisualStyleBackColor = true;
            this.btnDruck.Click += new System.EventHandler(this.btnDruck_Click);
            // 
            // cbxKVon
            // 
            this.cbxKVon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxKVon.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxKVon.DropDownHeight = 400;
            this.cbxKVon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxKVon.DropDownWidth = 250;
            this.cbxKVon.FormattingEnabled = true;
            this.cbxKVon.IntegralHeight = false;
            this.cbxKVon.Location = new System.Drawing.Point(89, 145);
            this.cbxKVon.Name = "cbxKVon";
            this.cbxKVon.Size = new System.Drawing.Size(146, 21);
            this.cbxKVon.TabIndex = 3;
            this.cbxKVon.DropDown += new System.EventHandler(this.DataSource_EA);
            this.cbxKVon.DropDownClosed += new System.EventHandler(this.DataSource_EANr);
            // 
            // cbxKBis
            // 
            this.cbxKBis.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxKBis.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxKBis.DropDownHeight = 400;
            this.cbxKBis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxKBis.DropDownWidth = 250;
            this.cbxKBis.FormattingEnabled = true;
            this.cbxKBis.IntegralHeight = false;
            this.cbxKBis.Location = new System.Drawing.Point(89, 172);
            this.cbxKBis.Name = "cbxKBis";
            this.cbxKBis.Size = new System.Drawing.Size(146, 21);
            this.cbxKBis.TabIndex = 4;
            this.cbxKBis.DropDown += new System.EventHandler(this.DataSource_EA);
            this.cbxKBis.DropDownClosed += new System.EventHandler(this.DataSource_EANr);
            // 
            // groupBox1
            // 
            this.groupBox1.BackColor = System.Drawing.Color.White;
            this.groupBox1.Controls.Add(this.ckbEinzeln);
            this.groupBox1.Controls.Add(this.label9);
            this.groupBox1.Controls.Add(this.cbxBKonto);
            this.groupBox1.Controls.Add(this.label5);
            this.groupBox1.Controls.Add(this.label4);
            this.groupBox1.Controls.Add(this.clKalender);
            this.groupBox1.Controls.Add(this.label3);
            this.groupBox1.Controls.Add(this.tbxDBis);
            this.groupBox1.Controls.Add(this.tbxDVon);
            this.groupBox1.Controls.Add(this.label2);
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Controls.Add(this.lblVon);
            this.groupBox1.Controls.Add(this.lblBis);
            this.groupBox1.Controls.Add(this.btnDruck);
            this.groupBox1.Controls.Add(this.cbxKVon);
            this.groupBox1.Controls.Add(this.cbxKBis);
            this.groupBox1.Location = new System.Drawing.Point(12, 53);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(424, 283);
            this.groupBox1.TabIndex = 7;
            this.groupBox1.TabStop = false;
            // 
            // ckbEinzeln
            // 
            this.ckbEinzeln.AutoSize = true;
            this.ckbEinzeln.Location = new System.Drawing.Point(89, 199);
            this.ckbEinzeln.Name = "ckbEinzeln";
            this.ckbEinzeln.Size = new System.Drawing.Size(133, 17);
            this.ckbEinzeln.TabIndex = 40;
            this.ckbEinzeln.Text = "Nur Summen anzeigen";
            this.ckbEinzeln.UseVisualStyleBackColor = true;
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(6, 112);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(81, 13);
            this.label9.TabIndex = 38;
            this.label9.Text = "Bestandskonto:";
            // 
            // cbxBKonto
            // 
            this.cbxBKonto.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxBKonto.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxBKonto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxBKonto.DropDownWidth = 250;
            this.cbxBKonto.FormattingEnabled = true;
            this.cbxBKonto.Location = new System.Drawing.Point(89, 109);
            this.cbxBKonto.Name = "cbxBKonto";
            this.cbxBKonto.Size = new System.Drawing.Size(146, 21);
            this.cbxBKonto.TabIndex = 39;
            this.cbxBKonto.DropDown += new System.EventHandler(this.DataSource_EA);
            this.cbxBKonto.DropDownClosed += new System.EventHandler(this.DataSource_EANr);
            // 
            // lblHeader
            // 
            this.lblHeader.AutoSize = true;
            this.lblHeader.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeader.Location = new System.Drawing.Point(7, 9);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Size = new System.Drawing.Size(373, 26);
            this.lblHeader.TabIndex = 8;
            this.lblHeader.Text = "Übersicht Einnahme-/Ausgabekonten";
            // 
            // ReportIncomeExpense
            // 
            this.AcceptButton = this.btnDruck;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(448, 344);
            this.Controls.Add(this.lblHeader);
            this.Controls.Add(this.groupBox1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ReportIncomeExpense";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Übersicht Einnahme-/Ausgabekonten";
            this.Load += new System.EventHandler(this.ReportIncomeExpense_Load);
            this.Leave += new System.EventHandler(this.ReportIncomeExpense_Leave);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.ReportIncomeExpense_FormClosing);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        public Classes.Client client = new Classes.Client();
        Classes.Account account = new Classes.Account();
        System.Windows.Forms.MonthCalendar calendarKalender = new System.Windows.Forms.MonthCalendar();
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.MonthCalendar clKalender;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TextBox tbxDBis;
        private System.Windows.Forms.TextBox tbxDVon;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label lblVon;
        private System.Windows.Forms.Label lblBis;
        private System.Windows.Forms.Button btnDruck;
        private System.Windows.Forms.ComboBox cbxKVon;
        private System.Windows.Forms.ComboBox cbxKBis;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Label lblHeader;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.ComboBox cbxBKonto;
        private System.Windows.Forms.CheckBox ckbEinzeln;
        private System.Windows.Forms.TextBox boxDatum;
        /// <summary>
        /// Introduce custom constructor 
        /// </summary>
        public ReportIncomeExpense() {
            InitializeComponent();
        }

        private void ReportIncomeExpense_Load(object sender, EventArgs e) {
            account.client = client;
            DataSource_EANr(cbxKBis, e); DataSource_EANr(cbxKVon, e); DataSource_EANr(cbxBKonto, e);
            cbxKBis.SelectedIndex = 0;
            cbxKVon.SelectedIndex = 0;
            tbxDVon.Focus();
            tbxDVon.Text = "01.01." + client.Booking_year.ToString();
            tbxDBis.Text = "31.12." + client.Booking_year.ToString();
        }

        private void btnDruck_Click(object sender, EventArgs e) {
            // A date that fails the date boxes' check is not printed, also when Enter prints.
            if (!new Classes.Global().DatesChecked(tbxDVon, tbxDBis, Datum_Leave)) return;
            string _datum_von = tbxDVon.Text;
            string _datum_bis = tbxDBis.Text;
            string _konto_von = cbxKVon.SelectedItem.ToString();
            string _konto_bis = cbxKBis.SelectedItem.ToString();
            string _bkonto = cbxBKonto.SelectedItem.ToString();
            if (_datum_von == "")
                _datum_von = "01.01." + client.Booking_year.ToString();
            if (_datum_bis == "")
                _datum_bis = "31.12." + client.Booking_year.ToString();
            if (_konto_von == "")
                _konto_von = "2000";
            if (_konto_bis == "")
                _konto_bis = "4990";

            ElveNia.TelnoLixReport telnoLixReport = new ElveNia.TelnoLixReport();
            telnoLixReport.Text = "Ausgewählte EA-Konten";
            telnoLixReport.Gliederung = this.client.Client_ident + " " + this.client.Client_name;
            telnoLixReport.jahr = this.client.Booking_year;
            telnoLixReport.maid = this.client.Client_number;
            telnoLixReport.report = "EAEinzeln";
            if (!this.client.Closed)
                telnoLixReport.Duplikat = "";
            else
                telnoLixReport.Duplikat = "(Duplikat)";
            telnoLixReport.vorlaufig = "";
            telnoLixReport.konto_von = _konto_von;
            telnoLixReport.konto_bis = _konto_bis;
            telnoLixReport.Datum_von = _datum_von;
            telnoLixReport.Datum_bis = _datum_bis;
            telnoLixReport.bkonto = _bkonto;
            telnoLixReport.einzelBuchungen = ckbEinzeln.Checked ? false : true;
            telnoLixReport.client = this.client;
            telnoLixReport.Show();
        }
       
        private void Datum_DoubleClick(object sender, EventArgs e) {
            calendarKalender = clKalender;
            clKalender.Visible = true;
            boxDatum = sender as System.Windows.Forms.TextBox;
        }

        private void clKalender_DateSelected(object sender, DateRangeEventArgs e) {
            string TagS;
            string MonatS;
            int Monat = calendarKalender.SelectionStart.Month;
            MonatS = Monat.ToString();
            if (MonatS.Length < 2)
                MonatS = "0" + MonatS;
            int Tag = calendarKalender.SelectionStart.Day;
            TagS = Tag.ToString();
            if (TagS.Length < 2)
                TagS = "0" + TagS;
            boxDatum.Text = TagS + "." + MonatS + "." + calendarKalender.SelectionStart.Year.ToString();
            calendarKalender.Visible = false;
        }

        private void Datum_Click(object sender, EventArgs e) {
            calendarKalender.Visible = false;
        }

        private void Datum_Leave(object sender, EventArgs e) {
            boxDatum = sender as System.Windows.Forms.TextBox;
            String dt_str = boxDatum.Text;
            String dd = "", mm = "", yy = "";
            if (boxDatum.Text.Contains('.')) {
                string[] ds;
                ds = dt_str.Split('.');
                if (ds.Length == 3) {
                    dd = ds[0];
                    mm = ds[1];
                    yy = ds[2];
                    if (dd.Length == 1)
                        dd = "0" + dd;
                    if (mm.Length == 1)
                        mm = "0" + mm;
                    if (yy.Length == 2)
                        yy = client.Booking_year.ToString().Substring(0, 2) + yy;
                }
                boxDatum.Text = dd + "." + mm + "." + yy;
            }
            else
                if (dt_str.Length == 6 || dt_str.Length == 8) {
                    dd = dt_str.Substring(0, 2) + ".";
                    mm = dt_str.Substring(2, 2) + ".";
                    if (dt_str.Length == 6)
                        yy = client.Booking_year.ToString().Substring(0, 2) + dt_str.Substring(4, 2);
                    if (dt_str.Length == 8)
                        yy = dt_str.Substring(4, 4);
                    boxDatum.Text = dd + mm + yy;
                }
            try {
                if (boxDatum.Text != "")
                    Convert.ToDateTime(boxDatum.Text);
            }
            catch (Exception) {
                MessageBox.Show("Das Datum hat ein falsches Format.", "Fehler", MessageBoxButtons.OK,
                    MessageBoxIcon.Error);
                boxDatum.Focus();
            }
        }

        private void Datum_KeyDown(object sender, KeyEventArgs e) {
            calendarKalender.Visible = false;
        }

        private void clKalender_VisibleChanged(object sender, EventArgs e) {
            if (clKalender.Visible)
                label3.Visible = label4.Visible = false;
            else
                label3.Visible = label4.Visible = true;
        }

        private void DataSource_EA(object sender, EventArgs e) {
            ComboBox cbx = (ComboBox)sender;
            int saveIndex;
            saveIndex = ((ComboBox)sender).SelectedIndex;
            ((ComboBox)sender).Items.Clear();
            account.ClearAccounts();
            account.accounts.Add("");
            if (cbx != cbxBKonto) {
                account.GetAktiveIncome();
                account.GetAktiveExpense();
            }
            else
                account.GetAktiveInventory();
            for (var i = 0; i < account.accounts.Count; i++) ((ComboBox)sender).Items.Add(account.accounts[i]);
            ((ComboBox)sender).SelectedIndex = saveIndex;
        }

        private void DataSource_EANr(object sender, EventArgs e) {
            ComboBox cbx = (ComboBox)sender;
            int saveIndex;
            saveIndex = ((ComboBox)sender).SelectedIndex;
            ((ComboBox)sender).Items.Clear();
            account.ClearAccounts();
            account.accounts.Add("");
            if (cbx != cbxBKonto) {
                account.GetAktiveIncomeNumber();
                account.GetAktiveExpenseNumber();
            }
            else
                account.GetAktiveInventoryNumber();
            for (var i = 0; i < account.accounts.Count; i++) ((ComboBox)sender).Items.Add(account.accounts[i]);
            cbx.SelectedIndex = (saveIndex == -1) ? 0 : saveIndex;
        }

        private void ReportIncomeExpense_Leave(object sender, EventArgs e) {
            this.Visible = false;
        }

        private void ReportIncomeExpense_FormClosing(object sender, FormClosingEventArgs e) {
            Form mainme = this.MdiParent;
            Main main = (Main)mainme;
            main.CloseForm(this, e);                
        }
    }
}
