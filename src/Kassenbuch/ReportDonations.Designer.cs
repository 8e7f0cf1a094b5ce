namespace Kassenbuch
{
    partial class ReportDonations
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.label5 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.btnDruck = new System.Windows.Forms.Button();
            this.lblArt = new System.Windows.Forms.Label();
            this.cbxArt = new System.Windows.Forms.ComboBox();
            this.clKalender = new System.Windows.Forms.MonthCalendar();
            this.tbxDBis = new System.Windows.Forms.TextBox();
            this.tbxDVon = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.lblHeader = new System.Windows.Forms.Label();
            this.cbxPerson = new System.Windows.Forms.ComboBox();
            this.lblPerson = new System.Windows.Forms.Label();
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
            this.label5.TabIndex = 29;
            this.label5.Text = "Es werden nur gebuchte Datensätze berücksichtigt!";
            // 
            // label3
            // 
            this.label3.Location = new System.Drawing.Point(266, 51);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(156, 57);
            this.label3.TabIndex = 27;
            this.label3.Text = "Hinweis: Lässt man die Datumsfelder leer, werden alle Zuwendungen des aktuellen Ja" +
    "hres ausgegegeben.";
            // 
            // groupBox1
            // 
            this.groupBox1.BackColor = System.Drawing.Color.White;
            this.groupBox1.Controls.Add(this.lblPerson);
            this.groupBox1.Controls.Add(this.cbxPerson);
            this.groupBox1.Controls.Add(this.label5);
            this.groupBox1.Controls.Add(this.label3);
            this.groupBox1.Controls.Add(this.btnDruck);
            this.groupBox1.Controls.Add(this.lblArt);
            this.groupBox1.Controls.Add(this.cbxArt);
            this.groupBox1.Controls.Add(this.clKalender);
            this.groupBox1.Controls.Add(this.tbxDBis);
            this.groupBox1.Controls.Add(this.tbxDVon);
            this.groupBox1.Controls.Add(this.label2);
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Location = new System.Drawing.Point(12, 51);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(451, 292);
            this.groupBox1.TabIndex = 30;
            this.groupBox1.TabStop = false;
            // 
            // btnDruck
            // 
            this.btnDruck.Location = new System.Drawing.Point(9, 234);
            this.btnDruck.Name = "btnDruck";
            this.btnDruck.Size = new System.Drawing.Size(100, 40);
            this.btnDruck.TabIndex = 26;
            this.btnDruck.Text = "Übersicht anzeigen";
            this.btnDruck.UseVisualStyleBackColor = true;
            this.btnDruck.Click += new System.EventHandler(this.btnDruck_Click);
            // 
            // lblArt
            // 
            this.lblArt.AutoSize = true;
            this.lblArt.Location = new System.Drawing.Point(6, 53);
            this.lblArt.Name = "lblArt";
            this.lblArt.Size = new System.Drawing.Size(101, 13);
            this.lblArt.TabIndex = 25;
            this.lblArt.Text = "Art der Zuwendung:";
            // 
            // cbxArt
            // 
            this.cbxArt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxArt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxArt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxArt.DropDownWidth = 250;
            this.cbxArt.FormattingEnabled = true;
            this.cbxArt.Location = new System.Drawing.Point(114, 50);
            this.cbxArt.Name = "cbxArt";
            this.cbxArt.Size = new System.Drawing.Size(146, 21);
            this.cbxArt.TabIndex = 1;
            this.cbxArt.SelectedIndexChanged += new System.EventHandler(this.cbxArt_SelectedIndexChanged);
            // 
            // clKalender
            // 
            this.clKalender.Location = new System.Drawing.Point(258, 107);
            this.clKalender.Name = "clKalender";
            this.clKalender.TabIndex = 15;
            this.clKalender.Visible = false;
            this.clKalender.DateSelected += new System.Windows.Forms.DateRangeEventHandler(this.clKalender_DateSelected);
            // 
            // tbxDBis
            // 
            this.tbxDBis.Location = new System.Drawing.Point(114, 133);
            this.tbxDBis.Name = "tbxDBis";
            this.tbxDBis.Size = new System.Drawing.Size(146, 20);
            this.tbxDBis.TabIndex = 4;
            this.tbxDBis.DoubleClick += new System.EventHandler(this.Datum_DoubleClick);
            this.tbxDBis.Click += new System.EventHandler(this.Datum_Click);
            this.tbxDBis.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Datum_KeyDown);
            this.tbxDBis.Leave += new System.EventHandler(this.Datum_Leave);
            // 
            // tbxDVon
            // 
            this.tbxDVon.Location = new System.Drawing.Point(114, 107);
            this.tbxDVon.Name = "tbxDVon";
            this.tbxDVon.Size = new System.Drawing.Size(146, 20);
            this.tbxDVon.TabIndex = 3;
            this.tbxDVon.DoubleClick += new System.EventHandler(this.Datum_DoubleClick);
            this.tbxDVon.Click += new System.EventHandler(this.Datum_Click);
            this.tbxDVon.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Datum_KeyDown);
            this.tbxDVon.Leave += new System.EventHandler(this.Datum_Leave);
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(6, 133);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(57, 13);
            this.label2.TabIndex = 14;
            this.label2.Text = "Datum bis:";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(6, 106);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(62, 13);
            this.label1.TabIndex = 13;
            this.label1.Text = "Datum von:";
            // 
            // lblHeader
            // 
            this.lblHeader.AutoSize = true;
            this.lblHeader.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeader.Location = new System.Drawing.Point(7, 9);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Size = new System.Drawing.Size(238, 26);
            this.lblHeader.TabIndex = 31;
            this.lblHeader.Text = "Liste der Zuwendungen";
            // 
            // cbxPerson
            // 
            this.cbxPerson.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxPerson.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxPerson.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxPerson.DropDownWidth = 250;
            this.cbxPerson.FormattingEnabled = true;
            this.cbxPerson.Location = new System.Drawing.Point(114, 77);
            this.cbxPerson.Name = "cbxPerson";
            this.cbxPerson.Size = new System.Drawing.Size(146, 21);
            this.cbxPerson.TabIndex = 2;
            // 
            // lblPerson
            // 
            this.lblPerson.AutoSize = true;
            this.lblPerson.Location = new System.Drawing.Point(6, 80);
            this.lblPerson.Name = "lblPerson";
            this.lblPerson.Size = new System.Drawing.Size(43, 13);
            this.lblPerson.TabIndex = 30;
            this.lblPerson.Text = "Person:";
            // 
            // ReportDonations
            // 
            this.AcceptButton = this.btnDruck;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(475, 370);
            this.Controls.Add(this.lblHeader);
            this.Controls.Add(this.groupBox1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ReportDonations";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Liste der Zuwendungen";
            this.Load += new System.EventHandler(this.ReportDonations_Load);
            this.Leave += new System.EventHandler(this.ReportDonations_Leave);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.ReportDonations_FormClosing);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Button btnDruck;
        private System.Windows.Forms.Label lblArt;
        private System.Windows.Forms.ComboBox cbxArt;
        private System.Windows.Forms.MonthCalendar clKalender;
        private System.Windows.Forms.TextBox tbxDBis;
        private System.Windows.Forms.TextBox tbxDVon;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label lblHeader;
        private System.Windows.Forms.Label lblPerson;
        private System.Windows.Forms.ComboBox cbxPerson;
    }
}
