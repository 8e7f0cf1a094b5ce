namespace Kassenbuch
{
    partial class ReportBookingJournal
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Vom Windows Form-Designer generierter Code

        private void InitializeComponent()
        {
            this.ckbProjekt = new System.Windows.Forms.CheckBox();
            this.lblProjekt = new System.Windows.Forms.Label();
            this.cbxProjekt = new System.Windows.Forms.ComboBox();
            this.label7 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.cbxSort2 = new System.Windows.Forms.ComboBox();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.label9 = new System.Windows.Forms.Label();
            this.cbxBKonto = new System.Windows.Forms.ComboBox();
            this.lblGebucht = new System.Windows.Forms.Label();
            this.cbxGebucht = new System.Windows.Forms.ComboBox();
            this.cbxSort3 = new System.Windows.Forms.ComboBox();
            this.label5 = new System.Windows.Forms.Label();
            this.cbxSort1 = new System.Windows.Forms.ComboBox();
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
            this.label8 = new System.Windows.Forms.Label();
            this.groupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // ckbProjekt
            // 
            this.ckbProjekt.AutoSize = true;
            this.ckbProjekt.Location = new System.Drawing.Point(89, 258);
            this.ckbProjekt.Name = "ckbProjekt";
            this.ckbProjekt.Size = new System.Drawing.Size(111, 17);
            this.ckbProjekt.TabIndex = 32;
            this.ckbProjekt.Text = "Projekte anzeigen";
            this.ckbProjekt.UseVisualStyleBackColor = true;
            this.ckbProjekt.Visible = false;
            // 
            // lblProjekt
            // 
            this.lblProjekt.AutoSize = true;
            this.lblProjekt.Location = new System.Drawing.Point(6, 234);
            this.lblProjekt.Name = "lblProjekt";
            this.lblProjekt.Size = new System.Drawing.Size(43, 13);
            this.lblProjekt.TabIndex = 30;
            this.lblProjekt.Text = "Projekt:";
            // 
            // cbxProjekt
            // 
            this.cbxProjekt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxProjekt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxProjekt.DropDownHeight = 400;
            this.cbxProjekt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxProjekt.DropDownWidth = 250;
            this.cbxProjekt.FormattingEnabled = true;
            this.cbxProjekt.IntegralHeight = false;
            this.cbxProjekt.Location = new System.Drawing.Point(89, 231);
            this.cbxProjekt.Name = "cbxProjekt";
            this.cbxProjekt.Size = new System.Drawing.Size(146, 21);
            this.cbxProjekt.TabIndex = 31;
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(6, 340);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(67, 13);
            this.label7.TabIndex = 20;
            this.label7.Text = "Sortierung 3:";
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(6, 313);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(67, 13);
            this.label6.TabIndex = 18;
            this.label6.Text = "Sortierung 2:";
            // 
            // cbxSort2
            // 
            this.cbxSort2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxSort2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxSort2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxSort2.FormattingEnabled = true;
            this.cbxSort2.Items.AddRange(new object[] {
            "",
            "Datum",
            "Belegnummer",
            "Belegnummer2",
            "Konto1 (Bestandskonto)",
            "Konto2 (E/A-Konto)",
            "Betrag",
            "Projekt",
            "storniert",
            "Marker (Kontenart)"});
            this.cbxSort2.Location = new System.Drawing.Point(89, 313);
            this.cbxSort2.Name = "cbxSort2";
            this.cbxSort2.Size = new System.Drawing.Size(146, 21);
            this.cbxSort2.TabIndex = 17;
            // 
            // groupBox1
            // 
            this.groupBox1.BackColor = System.Drawing.Color.White;
            this.groupBox1.Controls.Add(this.label9);
            this.groupBox1.Controls.Add(this.cbxBKonto);
            this.groupBox1.Controls.Add(this.lblGebucht);
            this.groupBox1.Controls.Add(this.cbxGebucht);
            this.groupBox1.Controls.Add(this.ckbProjekt);
            this.groupBox1.Controls.Add(this.lblProjekt);
            this.groupBox1.Controls.Add(this.cbxProjekt);
            this.groupBox1.Controls.Add(this.label7);
            this.groupBox1.Controls.Add(this.cbxSort3);
            this.groupBox1.Controls.Add(this.label6);
            this.groupBox1.Controls.Add(this.cbxSort2);
            this.groupBox1.Controls.Add(this.label5);
            this.groupBox1.Controls.Add(this.cbxSort1);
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
            this.groupBox1.Location = new System.Drawing.Point(12, 48);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(463, 423);
            this.groupBox1.TabIndex = 8;
            this.groupBox1.TabStop = false;
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(6, 92);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(81, 13);
            this.label9.TabIndex = 36;
            this.label9.Text = "Bestandskonto:";
            // 
            // cbxBKonto
            // 
            this.cbxBKonto.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxBKonto.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxBKonto.DropDownHeight = 400;
            this.cbxBKonto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxBKonto.FormattingEnabled = true;
            this.cbxBKonto.IntegralHeight = false;
            this.cbxBKonto.Location = new System.Drawing.Point(89, 89);
            this.cbxBKonto.Name = "cbxBKonto";
            this.cbxBKonto.Size = new System.Drawing.Size(146, 21);
            this.cbxBKonto.TabIndex = 37;
            this.cbxBKonto.DropDownClosed += new System.EventHandler(this.Konto_DropDownClosed);
            this.cbxBKonto.DropDown += new System.EventHandler(this.Konto_DropDown);
            // 
            // lblGebucht
            // 
            this.lblGebucht.AutoSize = true;
            this.lblGebucht.Location = new System.Drawing.Point(6, 190);
            this.lblGebucht.Name = "lblGebucht";
            this.lblGebucht.Size = new System.Drawing.Size(74, 13);
            this.lblGebucht.TabIndex = 34;
            this.lblGebucht.Text = "(Un-)Gebucht:";
            // 
            // cbxGebucht
            // 
            this.cbxGebucht.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxGebucht.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxGebucht.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxGebucht.FormattingEnabled = true;
            this.cbxGebucht.Items.AddRange(new object[] {
            "Gebucht",
            "Ungebucht",
            "Beides"});
            this.cbxGebucht.Location = new System.Drawing.Point(89, 187);
            this.cbxGebucht.Name = "cbxGebucht";
            this.cbxGebucht.Size = new System.Drawing.Size(146, 21);
            this.cbxGebucht.TabIndex = 35;
            // 
            // cbxSort3
            // 
            this.cbxSort3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxSort3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxSort3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxSort3.FormattingEnabled = true;
            this.cbxSort3.Items.AddRange(new object[] {
            "",
            "Datum",
            "Belegnummer",
            "Belegnummer2",
            "Konto1 (Bestandskonto)",
            "Konto2 (E/A-Konto)",
            "Betrag",
            "Projekt",
            "storniert",
            "Marker (Kontenart)"});
            this.cbxSort3.Location = new System.Drawing.Point(89, 340);
            this.cbxSort3.Name = "cbxSort3";
            this.cbxSort3.Size = new System.Drawing.Size(146, 21);
            this.cbxSort3.TabIndex = 19;
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(6, 286);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(67, 13);
            this.label5.TabIndex = 16;
            this.label5.Text = "Sortierung 1:";
            // 
            // cbxSort1
            // 
            this.cbxSort1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxSort1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxSort1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxSort1.FormattingEnabled = true;
            this.cbxSort1.Items.AddRange(new object[] {
            "Datum",
            "Belegnummer",
            "Belegnummer2",
            "Konto1 (Bestandskonto)",
            "Konto2 (E/A-Konto)",
            "Betrag",
            "Projekt",
            "storniert",
            "Marker (Kontenart)"});
            this.cbxSort1.Location = new System.Drawing.Point(89, 286);
            this.cbxSort1.Name = "cbxSort1";
            this.cbxSort1.Size = new System.Drawing.Size(146, 21);
            this.cbxSort1.TabIndex = 15;
            // 
            // label4
            // 
            this.label4.Location = new System.Drawing.Point(252, 77);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(163, 33);
            this.label4.TabIndex = 12;
            this.label4.Text = "Wählt man keine Konten aus, werden alle Konten ausgegeben.";
            // 
            // clKalender
            // 
            this.clKalender.Location = new System.Drawing.Point(240, 20);
            this.clKalender.Name = "clKalender";
            this.clKalender.TabIndex = 10;
            this.clKalender.Visible = false;
            this.clKalender.DateSelected += new System.Windows.Forms.DateRangeEventHandler(this.clKalender_DateSelected);
            // 
            // label3
            // 
            this.label3.Location = new System.Drawing.Point(252, 20);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(166, 68);
            this.label3.TabIndex = 11;
            this.label3.Text = "Hinweis: Lässt man die Datumsfelder leer, werden alle Buchungen des aktuellen Jahres ausgegegeben.";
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
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(6, 16);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(62, 13);
            this.label1.TabIndex = 6;
            this.label1.Text = "Datum von:";
            // 
            // lblVon
            // 
            this.lblVon.AutoSize = true;
            this.lblVon.Location = new System.Drawing.Point(6, 136);
            this.lblVon.Name = "lblVon";
            this.lblVon.Size = new System.Drawing.Size(59, 13);
            this.lblVon.TabIndex = 0;
            this.lblVon.Text = "Konto von:";
            // 
            // lblBis
            // 
            this.lblBis.AutoSize = true;
            this.lblBis.Location = new System.Drawing.Point(6, 163);
            this.lblBis.Name = "lblBis";
            this.lblBis.Size = new System.Drawing.Size(54, 13);
            this.lblBis.TabIndex = 1;
            this.lblBis.Text = "Konto bis:";
            // 
            // btnDruck
            // 
            this.btnDruck.Location = new System.Drawing.Point(9, 377);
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
            this.cbxKVon.FormattingEnabled = true;
            this.cbxKVon.IntegralHeight = false;
            this.cbxKVon.Location = new System.Drawing.Point(89, 133);
            this.cbxKVon.Name = "cbxKVon";
            this.cbxKVon.Size = new System.Drawing.Size(146, 21);
            this.cbxKVon.TabIndex = 3;
            this.cbxKVon.DropDownClosed += new System.EventHandler(this.Konto_DropDownClosed);
            this.cbxKVon.DropDown += new System.EventHandler(this.Konto_DropDown);
            // 
            // cbxKBis
            // 
            this.cbxKBis.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxKBis.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxKBis.DropDownHeight = 400;
            this.cbxKBis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxKBis.FormattingEnabled = true;
            this.cbxKBis.IntegralHeight = false;
            this.cbxKBis.Location = new System.Drawing.Point(89, 160);
            this.cbxKBis.Name = "cbxKBis";
            this.cbxKBis.Size = new System.Drawing.Size(146, 21);
            this.cbxKBis.TabIndex = 4;
            this.cbxKBis.DropDownClosed += new System.EventHandler(this.Konto_DropDownClosed);
            this.cbxKBis.DropDown += new System.EventHandler(this.Konto_DropDown);
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label8.Location = new System.Drawing.Point(7, 9);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(174, 26);
            this.label8.TabIndex = 9;
            this.label8.Text = "Buchungsjournal";
            // 
            // ReportBookingJournal
            // 
            this.AcceptButton = this.btnDruck;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(488, 489);
            this.Controls.Add(this.label8);
            this.Controls.Add(this.groupBox1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ReportBookingJournal";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Buchungsjournal";
            this.Load += new System.EventHandler(this.BookingJournal_Load);
            this.Activated += new System.EventHandler(this.ReportBookingJournal_Activated);
            this.Leave += new System.EventHandler(this.ReportBookingJournal_Leave);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.ReportBookingJournal_FormClosing);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.CheckBox ckbProjekt;
        private System.Windows.Forms.Label lblProjekt;
        private System.Windows.Forms.ComboBox cbxProjekt;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.ComboBox cbxSort2;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.ComboBox cbxSort3;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.ComboBox cbxSort1;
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
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label lblGebucht;
        private System.Windows.Forms.ComboBox cbxGebucht;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.ComboBox cbxBKonto;
        private System.Windows.Forms.TextBox boxDatum;
    }
}
