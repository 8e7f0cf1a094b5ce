namespace Kassenbuch
{
    partial class ReportInventoryBalance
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

        private void InitializeComponent()
        {
            this.lblHeader = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.tbxDVon = new System.Windows.Forms.TextBox();
            this.lbl = new System.Windows.Forms.Label();
            this.clKalender = new System.Windows.Forms.MonthCalendar();
            this.label3 = new System.Windows.Forms.Label();
            this.tbxDBis = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.lblVon = new System.Windows.Forms.Label();
            this.btnDruck = new System.Windows.Forms.Button();
            this.cbxKVon = new System.Windows.Forms.ComboBox();
            this.groupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblHeader
            // 
            this.lblHeader.AutoSize = true;
            this.lblHeader.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeader.Location = new System.Drawing.Point(7, 9);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Size = new System.Drawing.Size(278, 26);
            this.lblHeader.TabIndex = 0;
            this.lblHeader.Text = "Bestandskonten mit Salden";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Font = new System.Drawing.Font("Microsoft Sans Serif", 10F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label5.ForeColor = System.Drawing.Color.Red;
            this.label5.Location = new System.Drawing.Point(6, 16);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(332, 17);
            this.label5.TabIndex = 20;
            this.label5.Text = "Es werden nur gebuchte Datensätze berücksichtigt!";
            // 
            // groupBox1
            // 
            this.groupBox1.BackColor = System.Drawing.Color.White;
            this.groupBox1.Controls.Add(this.tbxDVon);
            this.groupBox1.Controls.Add(this.lbl);
            this.groupBox1.Controls.Add(this.label5);
            this.groupBox1.Controls.Add(this.clKalender);
            this.groupBox1.Controls.Add(this.label3);
            this.groupBox1.Controls.Add(this.tbxDBis);
            this.groupBox1.Controls.Add(this.label2);
            this.groupBox1.Controls.Add(this.lblVon);
            this.groupBox1.Controls.Add(this.btnDruck);
            this.groupBox1.Controls.Add(this.cbxKVon);
            this.groupBox1.Location = new System.Drawing.Point(12, 47);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(424, 231);
            this.groupBox1.TabIndex = 8;
            this.groupBox1.TabStop = false;
            // 
            // tbxDVon
            // 
            this.tbxDVon.Location = new System.Drawing.Point(89, 50);
            this.tbxDVon.Name = "tbxDVon";
            this.tbxDVon.Size = new System.Drawing.Size(146, 20);
            this.tbxDVon.TabIndex = 21;
            this.tbxDVon.DoubleClick += new System.EventHandler(this.Datum_DoubleClick);
            this.tbxDVon.TextChanged += new System.EventHandler(this.textBox1_TextChanged);
            this.tbxDVon.Click += new System.EventHandler(this.Datum_Click);
            this.tbxDVon.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Datum_KeyDown);
            this.tbxDVon.Leave += new System.EventHandler(this.Datum_Leave);
            // 
            // lbl
            // 
            this.lbl.AutoSize = true;
            this.lbl.Location = new System.Drawing.Point(6, 50);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(62, 13);
            this.lbl.TabIndex = 22;
            this.lbl.Text = "Datum von:";
            // 
            // clKalender
            // 
            this.clKalender.Location = new System.Drawing.Point(240, 52);
            this.clKalender.Name = "clKalender";
            this.clKalender.TabIndex = 17;
            this.clKalender.Visible = false;
            this.clKalender.DateSelected += new System.Windows.Forms.DateRangeEventHandler(this.clKalender_DateSelected);
            // 
            // label3
            // 
            this.label3.Location = new System.Drawing.Point(252, 52);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(166, 68);
            this.label3.TabIndex = 18;
            this.label3.Text = "Hinweis: Lässt man die Datumsfelder leer, werden alle Buchungen des aktuellen Jahres ausgegegeben.";
            // 
            // tbxDBis
            // 
            this.tbxDBis.Location = new System.Drawing.Point(89, 76);
            this.tbxDBis.Name = "tbxDBis";
            this.tbxDBis.Size = new System.Drawing.Size(146, 20);
            this.tbxDBis.TabIndex = 14;
            this.tbxDBis.DoubleClick += new System.EventHandler(this.Datum_DoubleClick);
            this.tbxDBis.Click += new System.EventHandler(this.Datum_Click);
            this.tbxDBis.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Datum_KeyDown);
            this.tbxDBis.Leave += new System.EventHandler(this.Datum_Leave);
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(6, 76);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(57, 13);
            this.label2.TabIndex = 16;
            this.label2.Text = "Datum bis:";
            // 
            // lblVon
            // 
            this.lblVon.AutoSize = true;
            this.lblVon.Location = new System.Drawing.Point(6, 105);
            this.lblVon.Name = "lblVon";
            this.lblVon.Size = new System.Drawing.Size(42, 13);
            this.lblVon.TabIndex = 0;
            this.lblVon.Text = "Konto:*";
            // 
            // btnDruck
            // 
            this.btnDruck.Location = new System.Drawing.Point(6, 185);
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
            this.cbxKVon.Location = new System.Drawing.Point(89, 102);
            this.cbxKVon.Name = "cbxKVon";
            this.cbxKVon.Size = new System.Drawing.Size(146, 21);
            this.cbxKVon.TabIndex = 3;
            this.cbxKVon.DropDownClosed += new System.EventHandler(this.DataSource_BestandNr);
            this.cbxKVon.DropDown += new System.EventHandler(this.DataSource_Bestand);
            // 
            // ReportInventoryBalance
            // 
            this.AcceptButton = this.btnDruck;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(444, 286);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.lblHeader);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ReportInventoryBalance";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Bestandskonten mit Salden";
            this.Load += new System.EventHandler(this.ReportInventoryBalance_Load);
            this.Leave += new System.EventHandler(this.ReportInventoryBalance_Leave);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.ReportInventoryBalance_FormClosing);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private System.Windows.Forms.Label lblHeader;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.MonthCalendar clKalender;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TextBox tbxDBis;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label lblVon;
        private System.Windows.Forms.Button btnDruck;
        private System.Windows.Forms.ComboBox cbxKVon;
        private System.Windows.Forms.TextBox tbxDVon;
        private System.Windows.Forms.Label lbl;
        private System.Windows.Forms.TextBox boxDatum;
    }
}
