namespace Kassenbuch
{
    partial class ManagementProject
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
            this.btnVerwerfen = new System.Windows.Forms.Button();
            this.tabProjekte = new System.Windows.Forms.TabControl();
            this.tabAnlegen = new System.Windows.Forms.TabPage();
            this.ckbAktiv = new System.Windows.Forms.CheckBox();
            this.btnSpeichern = new System.Windows.Forms.Button();
            this.tbxBeschreibung = new System.Windows.Forms.TextBox();
            this.tbxProjektname = new System.Windows.Forms.TextBox();
            this.lblBeschreibung = new System.Windows.Forms.Label();
            this.lblProjektname = new System.Windows.Forms.Label();
            this.dgvProjekte = new System.Windows.Forms.DataGridView();
            this.label1 = new System.Windows.Forms.Label();
            this.lblInfo = new System.Windows.Forms.Label();
            this.cbxMehrjaehrig = new System.Windows.Forms.CheckBox();
            this.tabProjekte.SuspendLayout();
            this.tabAnlegen.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvProjekte)).BeginInit();
            this.SuspendLayout();
            // 
            // btnVerwerfen
            // 
            this.btnVerwerfen.Location = new System.Drawing.Point(97, 164);
            this.btnVerwerfen.Name = "btnVerwerfen";
            this.btnVerwerfen.Size = new System.Drawing.Size(85, 40);
            this.btnVerwerfen.TabIndex = 6;
            this.btnVerwerfen.Text = "Verwerfen";
            this.btnVerwerfen.UseVisualStyleBackColor = true;
            this.btnVerwerfen.Click += new System.EventHandler(this.btnVerwerfen_Click);
            // 
            // tabProjekte
            // 
            this.tabProjekte.Controls.Add(this.tabAnlegen);
            this.tabProjekte.Location = new System.Drawing.Point(14, 52);
            this.tabProjekte.Name = "tabProjekte";
            this.tabProjekte.SelectedIndex = 0;
            this.tabProjekte.Size = new System.Drawing.Size(516, 236);
            this.tabProjekte.TabIndex = 2;
            // 
            // tabAnlegen
            // 
            this.tabAnlegen.BackColor = System.Drawing.Color.White;
            this.tabAnlegen.Controls.Add(this.cbxMehrjaehrig);
            this.tabAnlegen.Controls.Add(this.ckbAktiv);
            this.tabAnlegen.Controls.Add(this.btnVerwerfen);
            this.tabAnlegen.Controls.Add(this.btnSpeichern);
            this.tabAnlegen.Controls.Add(this.tbxBeschreibung);
            this.tabAnlegen.Controls.Add(this.tbxProjektname);
            this.tabAnlegen.Controls.Add(this.lblBeschreibung);
            this.tabAnlegen.Controls.Add(this.lblProjektname);
            this.tabAnlegen.Location = new System.Drawing.Point(4, 22);
            this.tabAnlegen.Name = "tabAnlegen";
            this.tabAnlegen.Padding = new System.Windows.Forms.Padding(3);
            this.tabAnlegen.Size = new System.Drawing.Size(508, 210);
            this.tabAnlegen.TabIndex = 0;
            this.tabAnlegen.Text = "Projekt anlegen";
            // 
            // ckbAktiv
            // 
            this.ckbAktiv.AutoSize = true;
            this.ckbAktiv.Checked = true;
            this.ckbAktiv.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ckbAktiv.Location = new System.Drawing.Point(85, 114);
            this.ckbAktiv.Name = "ckbAktiv";
            this.ckbAktiv.Size = new System.Drawing.Size(50, 17);
            this.ckbAktiv.TabIndex = 3;
            this.ckbAktiv.Text = "Aktiv";
            this.ckbAktiv.UseVisualStyleBackColor = true;
            // 
            // btnSpeichern
            // 
            this.btnSpeichern.Location = new System.Drawing.Point(6, 164);
            this.btnSpeichern.Name = "btnSpeichern";
            this.btnSpeichern.Size = new System.Drawing.Size(85, 40);
            this.btnSpeichern.TabIndex = 5;
            this.btnSpeichern.Text = "Erfassen";
            this.btnSpeichern.UseVisualStyleBackColor = true;
            this.btnSpeichern.Click += new System.EventHandler(this.btnSpeichern_Click);
            // 
            // tbxBeschreibung
            // 
            this.tbxBeschreibung.Location = new System.Drawing.Point(85, 43);
            this.tbxBeschreibung.Multiline = true;
            this.tbxBeschreibung.Name = "tbxBeschreibung";
            this.tbxBeschreibung.Size = new System.Drawing.Size(220, 64);
            this.tbxBeschreibung.TabIndex = 2;
            // 
            // tbxProjektname
            // 
            this.tbxProjektname.Location = new System.Drawing.Point(85, 17);
            this.tbxProjektname.Name = "tbxProjektname";
            this.tbxProjektname.Size = new System.Drawing.Size(220, 20);
            this.tbxProjektname.TabIndex = 1;
            // 
            // lblBeschreibung
            // 
            this.lblBeschreibung.AutoSize = true;
            this.lblBeschreibung.Location = new System.Drawing.Point(6, 46);
            this.lblBeschreibung.Name = "lblBeschreibung";
            this.lblBeschreibung.Size = new System.Drawing.Size(75, 13);
            this.lblBeschreibung.TabIndex = 1;
            this.lblBeschreibung.Text = "Beschreibung:";
            // 
            // lblProjektname
            // 
            this.lblProjektname.AutoSize = true;
            this.lblProjektname.Location = new System.Drawing.Point(6, 17);
            this.lblProjektname.Name = "lblProjektname";
            this.lblProjektname.Size = new System.Drawing.Size(73, 13);
            this.lblProjektname.TabIndex = 0;
            this.lblProjektname.Text = "Projektname:*";
            // 
            // dgvProjekte
            // 
            this.dgvProjekte.AllowUserToAddRows = false;
            this.dgvProjekte.AllowUserToDeleteRows = false;
            this.dgvProjekte.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dgvProjekte.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvProjekte.Location = new System.Drawing.Point(14, 312);
            this.dgvProjekte.Name = "dgvProjekte";
            this.dgvProjekte.ReadOnly = true;
            this.dgvProjekte.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvProjekte.Size = new System.Drawing.Size(515, 184);
            this.dgvProjekte.TabIndex = 3;
            this.dgvProjekte.CellMouseDoubleClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.dgvProjekte_CellMouseDoubleClick);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.Location = new System.Drawing.Point(9, 13);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(185, 26);
            this.label1.TabIndex = 4;
            this.label1.Text = "Projektverwaltung";
            // 
            // lblInfo
            // 
            this.lblInfo.Location = new System.Drawing.Point(12, 291);
            this.lblInfo.Name = "lblInfo";
            this.lblInfo.Size = new System.Drawing.Size(446, 18);
            this.lblInfo.TabIndex = 5;
            this.lblInfo.Text = "Zum Öffnen/Bearbeiten Doppelklick, auf den gewünschten Datensatz";
            // 
            // cbxMehrjaehrig
            // 
            this.cbxMehrjaehrig.AutoSize = true;
            this.cbxMehrjaehrig.Location = new System.Drawing.Point(85, 137);
            this.cbxMehrjaehrig.Name = "cbxMehrjaehrig";
            this.cbxMehrjaehrig.Size = new System.Drawing.Size(74, 17);
            this.cbxMehrjaehrig.TabIndex = 4;
            this.cbxMehrjaehrig.Text = "mehrjährig";
            this.cbxMehrjaehrig.UseVisualStyleBackColor = true;
            // 
            // ManagementProject
            // 
            this.AcceptButton = this.btnSpeichern;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(543, 512);
            this.Controls.Add(this.lblInfo);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.tabProjekte);
            this.Controls.Add(this.dgvProjekte);
            this.Location = new System.Drawing.Point(200, 0);
            this.Name = "ManagementProject";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "Projektverwaltung";
            this.Load += new System.EventHandler(this.ProjectManagement_Load);
            this.Activated += new System.EventHandler(this.ProjectManagement_Activated);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.ManagementProject_FormClosing);
            this.tabProjekte.ResumeLayout(false);
            this.tabAnlegen.ResumeLayout(false);
            this.tabAnlegen.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvProjekte)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.Button btnVerwerfen;
        private System.Windows.Forms.TabControl tabProjekte;
        private System.Windows.Forms.TabPage tabAnlegen;
        private System.Windows.Forms.CheckBox ckbAktiv;
        private System.Windows.Forms.Button btnSpeichern;
        private System.Windows.Forms.TextBox tbxBeschreibung;
        private System.Windows.Forms.TextBox tbxProjektname;
        private System.Windows.Forms.Label lblBeschreibung;
        private System.Windows.Forms.Label lblProjektname;
        private System.Windows.Forms.DataGridView dgvProjekte;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label lblInfo;
        private System.Windows.Forms.CheckBox cbxMehrjaehrig;
    }
}
