namespace Kassenbuch
{
    partial class EditInventory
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
            this.btnSchließen = new System.Windows.Forms.Button();
            this.cbxListe = new System.Windows.Forms.CheckBox();
            this.tbneu = new System.Windows.Forms.TabPage();
            this.flowLayoutPanel1 = new System.Windows.Forms.FlowLayoutPanel();
            this.btnDelete = new System.Windows.Forms.Button();
            this.btnClose = new System.Windows.Forms.Button();
            this.cbxBestand = new System.Windows.Forms.ComboBox();
            this.ckbaktiv = new System.Windows.Forms.CheckBox();
            this.tbxNr = new System.Windows.Forms.TextBox();
            this.tbxAnfangsbestand = new System.Windows.Forms.TextBox();
            this.tbxBezeichnung = new System.Windows.Forms.TextBox();
            this.lblAnfangsbestand = new System.Windows.Forms.Label();
            this.lblNr = new System.Windows.Forms.Label();
            this.lblBezeichnung = new System.Windows.Forms.Label();
            this.lblHaupt = new System.Windows.Forms.Label();
            this.tbBestand = new System.Windows.Forms.TabControl();
            this.label1 = new System.Windows.Forms.Label();
            this.lblKontoName = new System.Windows.Forms.Label();
            this.tbneu.SuspendLayout();
            this.flowLayoutPanel1.SuspendLayout();
            this.tbBestand.SuspendLayout();
            this.SuspendLayout();
            // 
            // btnSchließen
            // 
            this.btnSchließen.Location = new System.Drawing.Point(3, 3);
            this.btnSchließen.Name = "btnSchließen";
            this.btnSchließen.Size = new System.Drawing.Size(85, 40);
            this.btnSchließen.TabIndex = 13;
            this.btnSchließen.Text = "Speichern";
            this.btnSchließen.UseVisualStyleBackColor = true;
            this.btnSchließen.Click += new System.EventHandler(this.btnSchließen_Click);
            // 
            // cbxListe
            // 
            this.cbxListe.AutoSize = true;
            this.cbxListe.Location = new System.Drawing.Point(290, 100);
            this.cbxListe.Name = "cbxListe";
            this.cbxListe.Size = new System.Drawing.Size(134, 17);
            this.cbxListe.TabIndex = 11;
            this.cbxListe.Text = "in Saldenliste anzeigen";
            this.cbxListe.UseVisualStyleBackColor = true;
            // 
            // tbneu
            // 
            this.tbneu.BackColor = System.Drawing.Color.White;
            this.tbneu.Controls.Add(this.flowLayoutPanel1);
            this.tbneu.Controls.Add(this.cbxListe);
            this.tbneu.Controls.Add(this.cbxBestand);
            this.tbneu.Controls.Add(this.ckbaktiv);
            this.tbneu.Controls.Add(this.tbxNr);
            this.tbneu.Controls.Add(this.tbxAnfangsbestand);
            this.tbneu.Controls.Add(this.tbxBezeichnung);
            this.tbneu.Controls.Add(this.lblAnfangsbestand);
            this.tbneu.Controls.Add(this.lblNr);
            this.tbneu.Controls.Add(this.lblBezeichnung);
            this.tbneu.Controls.Add(this.lblHaupt);
            this.tbneu.Location = new System.Drawing.Point(4, 22);
            this.tbneu.Name = "tbneu";
            this.tbneu.Padding = new System.Windows.Forms.Padding(3);
            this.tbneu.Size = new System.Drawing.Size(443, 176);
            this.tbneu.TabIndex = 0;
            this.tbneu.Text = "Bestandskonto";
            // 
            // flowLayoutPanel1
            // 
            this.flowLayoutPanel1.Controls.Add(this.btnSchließen);
            this.flowLayoutPanel1.Controls.Add(this.btnDelete);
            this.flowLayoutPanel1.Controls.Add(this.btnClose);
            this.flowLayoutPanel1.Location = new System.Drawing.Point(6, 123);
            this.flowLayoutPanel1.Name = "flowLayoutPanel1";
            this.flowLayoutPanel1.Size = new System.Drawing.Size(352, 47);
            this.flowLayoutPanel1.TabIndex = 12;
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
            this.btnClose.TabIndex = 16;
            this.btnClose.Text = "Schließen";
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // cbxBestand
            // 
            this.cbxBestand.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxBestand.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxBestand.DropDownHeight = 400;
            this.cbxBestand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxBestand.DropDownWidth = 250;
            this.cbxBestand.FormattingEnabled = true;
            this.cbxBestand.IntegralHeight = false;
            this.cbxBestand.Items.AddRange(new object[] {
            "2100",
            "2210",
            "2220",
            "2400"});
            this.cbxBestand.Location = new System.Drawing.Point(104, 20);
            this.cbxBestand.Name = "cbxBestand";
            this.cbxBestand.Size = new System.Drawing.Size(100, 21);
            this.cbxBestand.TabIndex = 1;
            this.cbxBestand.DropDownClosed += new System.EventHandler(this.DataSource_BestandNr);
            this.cbxBestand.DropDown += new System.EventHandler(this.DataSource_Bestand);
            // 
            // ckbaktiv
            // 
            this.ckbaktiv.AutoSize = true;
            this.ckbaktiv.Checked = true;
            this.ckbaktiv.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ckbaktiv.Location = new System.Drawing.Point(290, 75);
            this.ckbaktiv.Name = "ckbaktiv";
            this.ckbaktiv.Size = new System.Drawing.Size(49, 17);
            this.ckbaktiv.TabIndex = 4;
            this.ckbaktiv.Text = "aktiv";
            this.ckbaktiv.UseVisualStyleBackColor = true;
            // 
            // tbxNr
            // 
            this.tbxNr.Location = new System.Drawing.Point(324, 20);
            this.tbxNr.MaxLength = 6;
            this.tbxNr.Name = "tbxNr";
            this.tbxNr.Size = new System.Drawing.Size(100, 20);
            this.tbxNr.TabIndex = 10;
            this.tbxNr.Leave += new System.EventHandler(this.tbxNr_Leave);
            // 
            // tbxAnfangsbestand
            // 
            this.tbxAnfangsbestand.Location = new System.Drawing.Point(104, 73);
            this.tbxAnfangsbestand.Name = "tbxAnfangsbestand";
            this.tbxAnfangsbestand.Size = new System.Drawing.Size(100, 20);
            this.tbxAnfangsbestand.TabIndex = 3;
            this.tbxAnfangsbestand.Leave += new System.EventHandler(this.tbxAnfangsbestand_Leave);
            // 
            // tbxBezeichnung
            // 
            this.tbxBezeichnung.Location = new System.Drawing.Point(104, 47);
            this.tbxBezeichnung.Name = "tbxBezeichnung";
            this.tbxBezeichnung.Size = new System.Drawing.Size(320, 20);
            this.tbxBezeichnung.TabIndex = 2;
            // 
            // lblAnfangsbestand
            // 
            this.lblAnfangsbestand.AutoSize = true;
            this.lblAnfangsbestand.Location = new System.Drawing.Point(7, 76);
            this.lblAnfangsbestand.Name = "lblAnfangsbestand";
            this.lblAnfangsbestand.Size = new System.Drawing.Size(91, 13);
            this.lblAnfangsbestand.TabIndex = 3;
            this.lblAnfangsbestand.Text = "Anfangsbestand:*";
            // 
            // lblNr
            // 
            this.lblNr.AutoSize = true;
            this.lblNr.Location = new System.Drawing.Point(241, 24);
            this.lblNr.Name = "lblNr";
            this.lblNr.Size = new System.Drawing.Size(53, 13);
            this.lblNr.TabIndex = 2;
            this.lblNr.Text = "Nummer:*";
            // 
            // lblBezeichnung
            // 
            this.lblBezeichnung.AutoSize = true;
            this.lblBezeichnung.Location = new System.Drawing.Point(7, 50);
            this.lblBezeichnung.Name = "lblBezeichnung";
            this.lblBezeichnung.Size = new System.Drawing.Size(76, 13);
            this.lblBezeichnung.TabIndex = 1;
            this.lblBezeichnung.Text = "Bezeichnung:*";
            // 
            // lblHaupt
            // 
            this.lblHaupt.AutoSize = true;
            this.lblHaupt.Location = new System.Drawing.Point(7, 23);
            this.lblHaupt.Name = "lblHaupt";
            this.lblHaupt.Size = new System.Drawing.Size(70, 13);
            this.lblHaupt.TabIndex = 0;
            this.lblHaupt.Text = "Hauptkonto:*";
            // 
            // tbBestand
            // 
            this.tbBestand.Controls.Add(this.tbneu);
            this.tbBestand.Location = new System.Drawing.Point(15, 70);
            this.tbBestand.Name = "tbBestand";
            this.tbBestand.SelectedIndex = 0;
            this.tbBestand.Size = new System.Drawing.Size(451, 202);
            this.tbBestand.TabIndex = 12;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.Location = new System.Drawing.Point(7, 9);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(264, 26);
            this.label1.TabIndex = 14;
            this.label1.Text = "Bestandskonto bearbeiten";
            // 
            // lblKontoName
            // 
            this.lblKontoName.AutoSize = true;
            this.lblKontoName.Location = new System.Drawing.Point(12, 45);
            this.lblKontoName.Name = "lblKontoName";
            this.lblKontoName.Size = new System.Drawing.Size(35, 13);
            this.lblKontoName.TabIndex = 15;
            this.lblKontoName.Text = "label2";
            // 
            // EditInventory
            // 
            this.AcceptButton = this.btnSchließen;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(474, 282);
            this.ControlBox = false;
            this.Controls.Add(this.lblKontoName);
            this.Controls.Add(this.tbBestand);
            this.Controls.Add(this.label1);
            this.Name = "EditInventory";
            this.Text = "Bestandskonto bearbeiten";
            this.Load += new System.EventHandler(this.EditInventory_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.EditInventory_FormClosing);
            this.tbneu.ResumeLayout(false);
            this.tbneu.PerformLayout();
            this.flowLayoutPanel1.ResumeLayout(false);
            this.tbBestand.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Button btnSchließen;
        private System.Windows.Forms.CheckBox cbxListe;
        private System.Windows.Forms.TabPage tbneu;
        private System.Windows.Forms.ComboBox cbxBestand;
        private System.Windows.Forms.CheckBox ckbaktiv;
        private System.Windows.Forms.TextBox tbxNr;
        private System.Windows.Forms.TextBox tbxAnfangsbestand;
        private System.Windows.Forms.TextBox tbxBezeichnung;
        private System.Windows.Forms.Label lblAnfangsbestand;
        private System.Windows.Forms.Label lblNr;
        private System.Windows.Forms.Label lblBezeichnung;
        private System.Windows.Forms.Label lblHaupt;
        private System.Windows.Forms.TabControl tbBestand;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label lblKontoName;
        private System.Windows.Forms.Button btnClose;
        private System.Windows.Forms.Button btnDelete;
        private System.Windows.Forms.FlowLayoutPanel flowLayoutPanel1;
    }
}
