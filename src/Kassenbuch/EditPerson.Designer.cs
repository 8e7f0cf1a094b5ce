namespace Kassenbuch
{
    partial class EditPerson
    {
        /// <summary>
        /// Erforderliche Designervariable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Verwendete Ressourcen bereinigen.
        /// </summary>
        /// <param name="disposing">True, wenn verwaltete Ressourcen gelöscht werden sollen; andernfalls False.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Vom Windows Form-Designer generierter Code

        /// <summary>
        /// Erforderliche Methode für die Designerunterstützung.
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblHeader = new System.Windows.Forms.Label();
            this.tbxDatum = new System.Windows.Forms.TextBox();
            this.btnSave = new System.Windows.Forms.Button();
            this.btnTakeOver = new System.Windows.Forms.Button();
            this.tabAdressen = new System.Windows.Forms.TabControl();
            this.tabAnlegen = new System.Windows.Forms.TabPage();
            this.tbxDistrict = new System.Windows.Forms.TextBox();
            this.lblDistrict = new System.Windows.Forms.Label();
            this.flowLayoutPanel1 = new System.Windows.Forms.FlowLayoutPanel();
            this.btnDelete = new System.Windows.Forms.Button();
            this.btnClose = new System.Windows.Forms.Button();
            this.clDatum = new System.Windows.Forms.MonthCalendar();
            this.tbxVorname = new System.Windows.Forms.TextBox();
            this.cbxAnrede = new System.Windows.Forms.ComboBox();
            this.tbxPostfach = new System.Windows.Forms.TextBox();
            this.tbxOrt = new System.Windows.Forms.TextBox();
            this.cbxLKZ = new System.Windows.Forms.ComboBox();
            this.tbxPLZ = new System.Windows.Forms.TextBox();
            this.tbxStrasse = new System.Windows.Forms.TextBox();
            this.tbxMitgliedsnummer = new System.Windows.Forms.TextBox();
            this.cbxMitglied = new System.Windows.Forms.ComboBox();
            this.cbxAdressart = new System.Windows.Forms.ComboBox();
            this.tbxName = new System.Windows.Forms.TextBox();
            this.lblGeburtstag = new System.Windows.Forms.Label();
            this.lblPostfach = new System.Windows.Forms.Label();
            this.lblLKZ = new System.Windows.Forms.Label();
            this.lblOrt = new System.Windows.Forms.Label();
            this.lblPLZ = new System.Windows.Forms.Label();
            this.lblAnrede = new System.Windows.Forms.Label();
            this.lblAdressart = new System.Windows.Forms.Label();
            this.lblStrasse = new System.Windows.Forms.Label();
            this.lblMitgliedsnummer = new System.Windows.Forms.Label();
            this.lblMitglied = new System.Windows.Forms.Label();
            this.lblVorname = new System.Windows.Forms.Label();
            this.lblName = new System.Windows.Forms.Label();
            this.lblHinweis = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.tabAdressen.SuspendLayout();
            this.tabAnlegen.SuspendLayout();
            this.flowLayoutPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblHeader
            // 
            this.lblHeader.AutoSize = true;
            this.lblHeader.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeader.Location = new System.Drawing.Point(7, 9);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Size = new System.Drawing.Size(200, 26);
            this.lblHeader.TabIndex = 0;
            this.lblHeader.Text = "Adresse bearbeiten";
            // 
            // tbxDatum
            // 
            this.tbxDatum.Location = new System.Drawing.Point(672, 65);
            this.tbxDatum.Name = "tbxDatum";
            this.tbxDatum.Size = new System.Drawing.Size(100, 20);
            this.tbxDatum.TabIndex = 5;
            this.tbxDatum.DoubleClick += new System.EventHandler(this.Datum_DoubleClick);
            this.tbxDatum.Click += new System.EventHandler(this.Datum_Click);
            this.tbxDatum.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Datum_KeyDown);
            this.tbxDatum.Leave += new System.EventHandler(this.Datum_Leave);
            // 
            // btnSave
            // 
            this.btnSave.Location = new System.Drawing.Point(3, 3);
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new System.Drawing.Size(85, 40);
            this.btnSave.TabIndex = 16;
            this.btnSave.Text = "Speichern";
            this.btnSave.UseVisualStyleBackColor = true;
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            // 
            // tabAdressen
            // 
            this.tabAdressen.Controls.Add(this.tabAnlegen);
            this.tabAdressen.Location = new System.Drawing.Point(12, 54);
            this.tabAdressen.Name = "tabAdressen";
            this.tabAdressen.SelectedIndex = 0;
            this.tabAdressen.Size = new System.Drawing.Size(796, 340);
            this.tabAdressen.TabIndex = 50;
            // 
            // tabAnlegen
            // 
            this.tabAnlegen.BackColor = System.Drawing.Color.White;
            this.tabAnlegen.Controls.Add(this.tbxDistrict);
            this.tabAnlegen.Controls.Add(this.lblDistrict);
            this.tabAnlegen.Controls.Add(this.flowLayoutPanel1);
            this.tabAnlegen.Controls.Add(this.clDatum);
            this.tabAnlegen.Controls.Add(this.tbxVorname);
            this.tabAnlegen.Controls.Add(this.tbxDatum);
            this.tabAnlegen.Controls.Add(this.cbxAnrede);
            this.tabAnlegen.Controls.Add(this.tbxPostfach);
            this.tabAnlegen.Controls.Add(this.tbxOrt);
            this.tabAnlegen.Controls.Add(this.cbxLKZ);
            this.tabAnlegen.Controls.Add(this.tbxPLZ);
            this.tabAnlegen.Controls.Add(this.tbxStrasse);
            this.tabAnlegen.Controls.Add(this.tbxMitgliedsnummer);
            this.tabAnlegen.Controls.Add(this.cbxMitglied);
            this.tabAnlegen.Controls.Add(this.cbxAdressart);
            this.tabAnlegen.Controls.Add(this.tbxName);
            this.tabAnlegen.Controls.Add(this.lblGeburtstag);
            this.tabAnlegen.Controls.Add(this.lblPostfach);
            this.tabAnlegen.Controls.Add(this.lblLKZ);
            this.tabAnlegen.Controls.Add(this.lblOrt);
            this.tabAnlegen.Controls.Add(this.lblPLZ);
            this.tabAnlegen.Controls.Add(this.lblAnrede);
            this.tabAnlegen.Controls.Add(this.lblAdressart);
            this.tabAnlegen.Controls.Add(this.lblStrasse);
            this.tabAnlegen.Controls.Add(this.lblMitgliedsnummer);
            this.tabAnlegen.Controls.Add(this.lblMitglied);
            this.tabAnlegen.Controls.Add(this.lblVorname);
            this.tabAnlegen.Controls.Add(this.lblName);
            this.tabAnlegen.Location = new System.Drawing.Point(4, 22);
            this.tabAnlegen.Name = "tabAnlegen";
            this.tabAnlegen.Padding = new System.Windows.Forms.Padding(3);
            this.tabAnlegen.Size = new System.Drawing.Size(788, 314);
            this.tabAnlegen.TabIndex = 0;
            this.tabAnlegen.Text = "Adresse anlegen";
            // 
            // tbxDistrict
            // 
            this.tbxDistrict.Location = new System.Drawing.Point(112, 173);
            this.tbxDistrict.Name = "tbxDistrict";
            this.tbxDistrict.Size = new System.Drawing.Size(180, 20);
            this.tbxDistrict.TabIndex = 11;
            // 
            // lblDistrict
            // 
            this.lblDistrict.AutoSize = true;
            this.lblDistrict.Location = new System.Drawing.Point(6, 176);
            this.lblDistrict.Name = "lblDistrict";
            this.lblDistrict.Size = new System.Drawing.Size(42, 13);
            this.lblDistrict.TabIndex = 55;
            this.lblDistrict.Text = "Ortsteil:";
            // 
            // flowLayoutPanel1
            // 
            this.flowLayoutPanel1.Controls.Add(this.btnTakeOver);
            this.flowLayoutPanel1.Controls.Add(this.btnSave);
            this.flowLayoutPanel1.Controls.Add(this.btnDelete);
            this.flowLayoutPanel1.Controls.Add(this.btnClose);
            this.flowLayoutPanel1.Location = new System.Drawing.Point(9, 258);
            this.flowLayoutPanel1.Name = "flowLayoutPanel1";
            this.flowLayoutPanel1.Size = new System.Drawing.Size(366, 44);
            this.flowLayoutPanel1.TabIndex = 54;
            // 
            // btnTakeOver
            // 
            this.btnTakeOver.Name = "btnTakeOver";
            this.btnTakeOver.Size = new System.Drawing.Size(85, 40);
            this.btnTakeOver.TabIndex = 15;
            this.btnTakeOver.Text = "Adresse übernehmen";
            this.btnTakeOver.UseVisualStyleBackColor = true;
            this.btnTakeOver.Visible = false;
            this.btnTakeOver.Click += new System.EventHandler(this.btnTakeOver_Click);
            // 
            // btnDelete
            // 
            this.btnDelete.Location = new System.Drawing.Point(94, 3);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Size = new System.Drawing.Size(85, 40);
            this.btnDelete.TabIndex = 17;
            this.btnDelete.Text = "Löschen";
            this.btnDelete.UseVisualStyleBackColor = true;
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // btnClose
            // 
            this.btnClose.Location = new System.Drawing.Point(185, 3);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(85, 40);
            this.btnClose.TabIndex = 18;
            this.btnClose.Text = "Schließen";
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // clDatum
            // 
            this.clDatum.Location = new System.Drawing.Point(608, 91);
            this.clDatum.Name = "clDatum";
            this.clDatum.TabIndex = 14;
            this.clDatum.Visible = false;
            // 
            // tbxVorname
            // 
            this.tbxVorname.Location = new System.Drawing.Point(112, 69);
            this.tbxVorname.Name = "tbxVorname";
            this.tbxVorname.Size = new System.Drawing.Size(180, 20);
            this.tbxVorname.TabIndex = 14;
            // 
            // cbxAnrede
            // 
            this.cbxAnrede.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxAnrede.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxAnrede.BackColor = System.Drawing.SystemColors.Window;
            this.cbxAnrede.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxAnrede.FormattingEnabled = true;
            this.cbxAnrede.Location = new System.Drawing.Point(112, 42);
            this.cbxAnrede.Name = "cbxAnrede";
            this.cbxAnrede.Size = new System.Drawing.Size(100, 21);
            this.cbxAnrede.TabIndex = 2;
            // 
            // tbxPostfach
            // 
            this.tbxPostfach.Location = new System.Drawing.Point(112, 226);
            this.tbxPostfach.Name = "tbxPostfach";
            this.tbxPostfach.Size = new System.Drawing.Size(100, 20);
            this.tbxPostfach.TabIndex = 13;
            // 
            // tbxOrt
            // 
            this.tbxOrt.Location = new System.Drawing.Point(407, 147);
            this.tbxOrt.Name = "tbxOrt";
            this.tbxOrt.Size = new System.Drawing.Size(180, 20);
            this.tbxOrt.TabIndex = 10;
            // 
            // cbxLKZ
            // 
            this.cbxLKZ.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxLKZ.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxLKZ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxLKZ.FormattingEnabled = true;
            this.cbxLKZ.Location = new System.Drawing.Point(112, 199);
            this.cbxLKZ.Name = "cbxLKZ";
            this.cbxLKZ.Size = new System.Drawing.Size(100, 21);
            this.cbxLKZ.TabIndex = 12;
            this.cbxLKZ.DropDownClosed += new System.EventHandler(this.cbxLKZ_DropDownClosed);
            this.cbxLKZ.DropDown += new System.EventHandler(this.cbxLKZ_DropDown);
            // 
            // tbxPLZ
            // 
            this.tbxPLZ.Location = new System.Drawing.Point(112, 147);
            this.tbxPLZ.Name = "tbxPLZ";
            this.tbxPLZ.Size = new System.Drawing.Size(100, 20);
            this.tbxPLZ.TabIndex = 9;
            // 
            // tbxStrasse
            // 
            this.tbxStrasse.Location = new System.Drawing.Point(112, 121);
            this.tbxStrasse.Name = "tbxStrasse";
            this.tbxStrasse.Size = new System.Drawing.Size(180, 20);
            this.tbxStrasse.TabIndex = 8;
            // 
            // tbxMitgliedsnummer
            // 
            this.tbxMitgliedsnummer.Location = new System.Drawing.Point(407, 95);
            this.tbxMitgliedsnummer.Name = "tbxMitgliedsnummer";
            this.tbxMitgliedsnummer.Size = new System.Drawing.Size(180, 20);
            this.tbxMitgliedsnummer.TabIndex = 7;
            this.tbxMitgliedsnummer.Leave += new System.EventHandler(this.tbxMitgliedsnummer_Leave);
            // 
            // cbxMitglied
            // 
            this.cbxMitglied.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxMitglied.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxMitglied.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxMitglied.FormattingEnabled = true;
            this.cbxMitglied.Location = new System.Drawing.Point(112, 95);
            this.cbxMitglied.Name = "cbxMitglied";
            this.cbxMitglied.Size = new System.Drawing.Size(100, 21);
            this.cbxMitglied.TabIndex = 6;
            this.cbxMitglied.SelectedIndexChanged += new System.EventHandler(this.cbxMitglied_SelectedIndexChanged);
            // 
            // cbxAdressart
            // 
            this.cbxAdressart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxAdressart.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxAdressart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxAdressart.FormattingEnabled = true;
            this.cbxAdressart.Location = new System.Drawing.Point(112, 15);
            this.cbxAdressart.Name = "cbxAdressart";
            this.cbxAdressart.Size = new System.Drawing.Size(180, 21);
            this.cbxAdressart.TabIndex = 1;
            this.cbxAdressart.SelectedIndexChanged += new System.EventHandler(this.cbxAdressart_SelectedIndexChanged);
            // 
            // tbxName
            // 
            this.tbxName.Location = new System.Drawing.Point(407, 69);
            this.tbxName.Name = "tbxName";
            this.tbxName.Size = new System.Drawing.Size(180, 20);
            this.tbxName.TabIndex = 4;
            // 
            // lblGeburtstag
            // 
            this.lblGeburtstag.AutoSize = true;
            this.lblGeburtstag.Location = new System.Drawing.Point(604, 69);
            this.lblGeburtstag.Name = "lblGeburtstag";
            this.lblGeburtstag.Size = new System.Drawing.Size(62, 13);
            this.lblGeburtstag.TabIndex = 13;
            this.lblGeburtstag.Text = "Geburtstag:";
            // 
            // lblPostfach
            // 
            this.lblPostfach.AutoSize = true;
            this.lblPostfach.Location = new System.Drawing.Point(6, 226);
            this.lblPostfach.Name = "lblPostfach";
            this.lblPostfach.Size = new System.Drawing.Size(52, 13);
            this.lblPostfach.TabIndex = 12;
            this.lblPostfach.Text = "Postfach:";
            // 
            // lblLKZ
            // 
            this.lblLKZ.AutoSize = true;
            this.lblLKZ.Location = new System.Drawing.Point(6, 202);
            this.lblLKZ.Name = "lblLKZ";
            this.lblLKZ.Size = new System.Drawing.Size(30, 13);
            this.lblLKZ.TabIndex = 10;
            this.lblLKZ.Text = "LKZ:";
            // 
            // lblOrt
            // 
            this.lblOrt.AutoSize = true;
            this.lblOrt.Location = new System.Drawing.Point(301, 147);
            this.lblOrt.Name = "lblOrt";
            this.lblOrt.Size = new System.Drawing.Size(28, 13);
            this.lblOrt.TabIndex = 9;
            this.lblOrt.Text = "Ort:*";
            // 
            // lblPLZ
            // 
            this.lblPLZ.AutoSize = true;
            this.lblPLZ.Location = new System.Drawing.Point(6, 150);
            this.lblPLZ.Name = "lblPLZ";
            this.lblPLZ.Size = new System.Drawing.Size(34, 13);
            this.lblPLZ.TabIndex = 8;
            this.lblPLZ.Text = "PLZ:*";
            // 
            // lblAnrede
            // 
            this.lblAnrede.AutoSize = true;
            this.lblAnrede.Location = new System.Drawing.Point(6, 45);
            this.lblAnrede.Name = "lblAnrede";
            this.lblAnrede.Size = new System.Drawing.Size(48, 13);
            this.lblAnrede.TabIndex = 7;
            this.lblAnrede.Text = "Anrede:*";
            // 
            // lblAdressart
            // 
            this.lblAdressart.AutoSize = true;
            this.lblAdressart.Location = new System.Drawing.Point(6, 18);
            this.lblAdressart.Name = "lblAdressart";
            this.lblAdressart.Size = new System.Drawing.Size(54, 13);
            this.lblAdressart.TabIndex = 5;
            this.lblAdressart.Text = "Adressart:";
            // 
            // lblStrasse
            // 
            this.lblStrasse.AutoSize = true;
            this.lblStrasse.Location = new System.Drawing.Point(6, 124);
            this.lblStrasse.Name = "lblStrasse";
            this.lblStrasse.Size = new System.Drawing.Size(90, 13);
            this.lblStrasse.TabIndex = 4;
            this.lblStrasse.Text = "Straße Haus-Nr.:*";
            // 
            // lblMitgliedsnummer
            // 
            this.lblMitgliedsnummer.AutoSize = true;
            this.lblMitgliedsnummer.Location = new System.Drawing.Point(301, 99);
            this.lblMitgliedsnummer.Name = "lblMitgliedsnummer";
            this.lblMitgliedsnummer.Size = new System.Drawing.Size(88, 13);
            this.lblMitgliedsnummer.TabIndex = 3;
            this.lblMitgliedsnummer.Text = "Mitgliedsnummer:";
            // 
            // lblMitglied
            // 
            this.lblMitglied.AutoSize = true;
            this.lblMitglied.Location = new System.Drawing.Point(6, 99);
            this.lblMitglied.Name = "lblMitglied";
            this.lblMitglied.Size = new System.Drawing.Size(46, 13);
            this.lblMitglied.TabIndex = 2;
            this.lblMitglied.Text = "Mitglied:";
            // 
            // lblVorname
            // 
            this.lblVorname.AutoSize = true;
            this.lblVorname.Location = new System.Drawing.Point(6, 72);
            this.lblVorname.Name = "lblVorname";
            this.lblVorname.Size = new System.Drawing.Size(79, 13);
            this.lblVorname.TabIndex = 1;
            this.lblVorname.Text = "Titel Vorname:*";
            // 
            // lblName
            // 
            this.lblName.AutoSize = true;
            this.lblName.Location = new System.Drawing.Point(301, 72);
            this.lblName.Name = "lblName";
            this.lblName.Size = new System.Drawing.Size(72, 13);
            this.lblName.TabIndex = 0;
            this.lblName.Text = "Name/Firma:*";
            // 
            // lblHinweis
            // 
            this.lblHinweis.AutoSize = true;
            this.lblHinweis.ForeColor = System.Drawing.Color.Red;
            this.lblHinweis.Location = new System.Drawing.Point(13, 397);
            this.lblHinweis.Name = "lblHinweis";
            this.lblHinweis.Size = new System.Drawing.Size(444, 13);
            this.lblHinweis.TabIndex = 40;
            this.lblHinweis.Text = "Hinweis: Buchungs-Adressen werden solange mit aktualisiert bis eine Quittung gedru" +
    "ckt wird.";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.ForeColor = System.Drawing.Color.Red;
            this.label1.Location = new System.Drawing.Point(13, 410);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(547, 13);
            this.label1.TabIndex = 41;
            this.label1.Text = "Tipp: Drucken Sie die Quittungen so spät wie möglich um die Buchungs-Adressen so " +
    "aktuell wie möglich zu halten.";
            // 
            // EditPerson
            // 
            this.AcceptButton = this.btnSave;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(818, 433);
            this.ControlBox = false;
            this.Controls.Add(this.tabAdressen);
            this.Controls.Add(this.lblHinweis);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.lblHeader);
            this.Name = "EditPerson";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Adresse bearbeiten";
            this.Load += new System.EventHandler(this.EditPerson_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.EditPerson_FormClosing);
            this.tabAdressen.ResumeLayout(false);
            this.tabAnlegen.ResumeLayout(false);
            this.tabAnlegen.PerformLayout();
            this.flowLayoutPanel1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.TextBox boxDatum;

        private System.Windows.Forms.Label lblHeader;
        private System.Windows.Forms.TextBox tbxDatum;
        private System.Windows.Forms.Button btnSave;
        private System.Windows.Forms.Button btnTakeOver;
        private System.Windows.Forms.TabControl tabAdressen;
        private System.Windows.Forms.TabPage tabAnlegen;
        private System.Windows.Forms.ComboBox cbxAnrede;
        private System.Windows.Forms.TextBox tbxPostfach;
        private System.Windows.Forms.TextBox tbxOrt;
        private System.Windows.Forms.ComboBox cbxLKZ;
        private System.Windows.Forms.TextBox tbxPLZ;
        private System.Windows.Forms.TextBox tbxStrasse;
        private System.Windows.Forms.TextBox tbxMitgliedsnummer;
        private System.Windows.Forms.ComboBox cbxMitglied;
        private System.Windows.Forms.ComboBox cbxAdressart;
        private System.Windows.Forms.TextBox tbxName;
        private System.Windows.Forms.Label lblGeburtstag;
        private System.Windows.Forms.Label lblPostfach;
        private System.Windows.Forms.Label lblLKZ;
        private System.Windows.Forms.Label lblOrt;
        private System.Windows.Forms.Label lblPLZ;
        private System.Windows.Forms.Label lblAnrede;
        private System.Windows.Forms.Label lblAdressart;
        private System.Windows.Forms.Label lblStrasse;
        private System.Windows.Forms.Label lblMitgliedsnummer;
        private System.Windows.Forms.Label lblMitglied;
        private System.Windows.Forms.Label lblVorname;
        private System.Windows.Forms.Label lblName;
        private System.Windows.Forms.Label lblHinweis;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Button btnDelete;
        private System.Windows.Forms.Button btnClose;
        private System.Windows.Forms.MonthCalendar clDatum;
        private System.Windows.Forms.TextBox tbxVorname;
        private System.Windows.Forms.FlowLayoutPanel flowLayoutPanel1;
        private System.Windows.Forms.TextBox tbxDistrict;
        private System.Windows.Forms.Label lblDistrict;




    }
}
