namespace Kassenbuch
{
    partial class Navigation
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private System.Windows.Forms.TreeView tvNavi;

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

        private void InitializeComponent()
        {
            System.Windows.Forms.TreeNode treeNode1 = new System.Windows.Forms.TreeNode("Buchung erfassen");
            System.Windows.Forms.TreeNode treeNode2 = new System.Windows.Forms.TreeNode("Gebucht");
            System.Windows.Forms.TreeNode treeNode3 = new System.Windows.Forms.TreeNode("Standardbuchungen");
            System.Windows.Forms.TreeNode treeNode4 = new System.Windows.Forms.TreeNode("Kassenbuchfunktionen", new System.Windows.Forms.TreeNode[] {
            treeNode1,
            treeNode2,
            treeNode3});
            System.Windows.Forms.TreeNode treeNode5 = new System.Windows.Forms.TreeNode("Buchungsjournal");
            System.Windows.Forms.TreeNode treeNode6 = new System.Windows.Forms.TreeNode("Projektjournal");
            System.Windows.Forms.TreeNode treeNode7 = new System.Windows.Forms.TreeNode("Projekt Übersicht");
            System.Windows.Forms.TreeNode treeNode8 = new System.Windows.Forms.TreeNode("Bestandskonten Übersicht");
            System.Windows.Forms.TreeNode treeNode9 = new System.Windows.Forms.TreeNode("Bestandskonten mit Salden");
            System.Windows.Forms.TreeNode treeNode10 = new System.Windows.Forms.TreeNode("Liste Bestandskonten");
            System.Windows.Forms.TreeNode treeNode11 = new System.Windows.Forms.TreeNode("Einnahme-/Ausgabekonten Einzeldaten");
            System.Windows.Forms.TreeNode treeNode12 = new System.Windows.Forms.TreeNode("Liste Einnahme-/Ausgabekonten");
            System.Windows.Forms.TreeNode treeNode13 = new System.Windows.Forms.TreeNode("Zuwendungen");
            System.Windows.Forms.TreeNode treeNode14 = new System.Windows.Forms.TreeNode("Steuerliste");
            System.Windows.Forms.TreeNode treeNode15 = new System.Windows.Forms.TreeNode("vorl. Rechenschaftsbericht");
            System.Windows.Forms.TreeNode treeNode16 = new System.Windows.Forms.TreeNode("Anfangsbestandskorrekturen");
            System.Windows.Forms.TreeNode treeNode17 = new System.Windows.Forms.TreeNode("Anlagenspiegel");
            System.Windows.Forms.TreeNode treeNode18 = new System.Windows.Forms.TreeNode("Berichte", new System.Windows.Forms.TreeNode[] {
            treeNode5,
            treeNode6,
            treeNode7,
            treeNode8,
            treeNode9,
            treeNode10,
            treeNode11,
            treeNode12,
            treeNode13,
            treeNode14,
            treeNode15,
            treeNode16,
            treeNode17});
            System.Windows.Forms.TreeNode treeNode19 = new System.Windows.Forms.TreeNode("Rechenschaftsbericht");
            System.Windows.Forms.TreeNode treeNode20 = new System.Windows.Forms.TreeNode("Neues Buchungsjahr");
            System.Windows.Forms.TreeNode treeNode21 = new System.Windows.Forms.TreeNode("Jahresabschluss", new System.Windows.Forms.TreeNode[] {
            treeNode19,
            treeNode20});
            System.Windows.Forms.TreeNode treeNode22 = new System.Windows.Forms.TreeNode("Quittungsdruck");
            System.Windows.Forms.TreeNode treeNode23 = new System.Windows.Forms.TreeNode("Quittungsdruck aktivieren");
            System.Windows.Forms.TreeNode treeNode24 = new System.Windows.Forms.TreeNode("Quittungen", new System.Windows.Forms.TreeNode[] {
            treeNode22,
            treeNode23});
            System.Windows.Forms.TreeNode treeNode25 = new System.Windows.Forms.TreeNode("Bestandskonten");
            System.Windows.Forms.TreeNode treeNode26 = new System.Windows.Forms.TreeNode("Einnahme-/Ausgabekonten");
            System.Windows.Forms.TreeNode treeNode27 = new System.Windows.Forms.TreeNode("Kontenverwaltung", new System.Windows.Forms.TreeNode[] {
            treeNode25,
            treeNode26});
            System.Windows.Forms.TreeNode treeNode28 = new System.Windows.Forms.TreeNode("Adressen");
            System.Windows.Forms.TreeNode treeNode29 = new System.Windows.Forms.TreeNode("Import");
            System.Windows.Forms.TreeNode treeNode30 = new System.Windows.Forms.TreeNode("Adressverwaltung", new System.Windows.Forms.TreeNode[] {
            treeNode28,
            treeNode29});
            System.Windows.Forms.TreeNode treeNode31 = new System.Windows.Forms.TreeNode("Projekte");
            System.Windows.Forms.TreeNode treeNode32 = new System.Windows.Forms.TreeNode("Projektverwaltung", new System.Windows.Forms.TreeNode[] {
            treeNode31});
            System.Windows.Forms.TreeNode treeNode33 = new System.Windows.Forms.TreeNode("Vermögensgegenstände");
            System.Windows.Forms.TreeNode treeNode34 = new System.Windows.Forms.TreeNode("Anlagenverwaltung", new System.Windows.Forms.TreeNode[] {
            treeNode33});
            this.tvNavi = new System.Windows.Forms.TreeView();
            this.SuspendLayout();
            // 
            // tvNavi
            // 
            this.tvNavi.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.tvNavi.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tvNavi.Font = new System.Drawing.Font("Microsoft Sans Serif", 10F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.tvNavi.Location = new System.Drawing.Point(0, 0);
            this.tvNavi.Name = "tvNavi";
            treeNode1.Name = "Buchung erfassen";
            treeNode1.Text = "Buchung erfassen";
            treeNode2.Name = "Gebucht";
            treeNode2.Text = "Gebucht";
            treeNode3.Name = "Standardbuchungen";
            treeNode3.Text = "Standardbuchungen";
            treeNode4.Name = "Kassenbuchfunktionen";
            treeNode4.Text = "Kassenbuchfunktionen";
            treeNode5.Name = "Buchungsjournal";
            treeNode5.Text = "Buchungsjournal";
            treeNode6.Name = "Projektjournal";
            treeNode6.Text = "Projektjournal";
            treeNode7.Name = "Projekt Übersicht";
            treeNode7.Text = "Projekt Übersicht";
            treeNode8.Name = "Bestandskonten Übersicht";
            treeNode8.Text = "Bestandskonten Übersicht";
            treeNode9.Name = "Bestandskonten mit Salden";
            treeNode9.Text = "Bestandskonten mit Salden";
            treeNode10.Name = "ListeBKonten";
            treeNode10.Text = "Liste Bestandskonten";
            treeNode11.Name = "Einnahme-/Ausgabekonten Einzeldaten";
            treeNode11.Text = "Einnahme-/Ausgabekonten Einzeldaten";
            treeNode12.Name = "ListeEAKonten";
            treeNode12.Text = "Liste Einnahme-/Ausgabekonten";
            treeNode13.Name = "Zuwendungen";
            treeNode13.Text = "Zuwendungen";
            treeNode14.Name = "Steuerliste";
            treeNode14.Text = "Steuerliste";
            treeNode15.Name = "vorl. Jahresabschlussbericht";
            treeNode15.Text = "vorl. Rechenschaftsbericht";
            treeNode16.Name = "Anfangsbestandskorrekturen";
            treeNode16.Text = "Anfangsbestandskorrekturen";
            treeNode17.Name = "Anlagenspiegel";
            treeNode17.Text = "Anlagenspiegel";
            treeNode18.Name = "Berichte";
            treeNode18.Text = "Berichte";
            treeNode19.Name = "Jahresabschlussbericht";
            treeNode19.Text = "Rechenschaftsbericht";
            treeNode20.Name = "Neues Buchungsjahr";
            treeNode20.Text = "Neues Buchungsjahr";
            treeNode21.Name = "Jahresabschluss";
            treeNode21.Text = "Jahresabschluss";
            treeNode22.Name = "Quittungsdruck";
            treeNode22.Text = "Quittungsdruck";
            treeNode23.Name = "Quittungsdruck aktivieren";
            treeNode23.Text = "Quittungsdruck aktivieren";
            treeNode24.Name = "Quittungen";
            treeNode24.Text = "Quittungen";
            treeNode25.Name = "Bestandskonten";
            treeNode25.Text = "Bestandskonten";
            treeNode26.Name = "Einnahme-/Ausgabekonten";
            treeNode26.Text = "Einnahme-/Ausgabekonten";
            treeNode27.Name = "Kontenverwaltung";
            treeNode27.Text = "Kontenverwaltung";
            treeNode28.Name = "Adressen";
            treeNode28.Text = "Adressen";
            treeNode29.Name = "Import";
            treeNode29.Text = "Import";
            treeNode30.Name = "Adressverwaltung";
            treeNode30.Text = "Adressverwaltung";
            treeNode31.Name = "Projekte";
            treeNode31.Text = "Projekte";
            treeNode32.Name = "Projektverwaltung";
            treeNode32.Text = "Projektverwaltung";
            treeNode33.Name = "Vermögensgegenstände";
            treeNode33.Text = "Vermögensgegenstände";
            treeNode34.Name = "Anlagenverwaltung";
            treeNode34.Text = "Anlagenverwaltung";
            this.tvNavi.Nodes.AddRange(new System.Windows.Forms.TreeNode[] {
            treeNode4,
            treeNode18,
            treeNode21,
            treeNode24,
            treeNode27,
            treeNode30,
            treeNode32,
            treeNode34});
            this.tvNavi.Size = new System.Drawing.Size(184, 562);
            this.tvNavi.TabIndex = 1;
            this.tvNavi.DoubleClick += new System.EventHandler(this.tvNavi_DoubleClick);
            // 
            // Navigation
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(184, 562);
            this.ControlBox = false;
            this.Controls.Add(this.tvNavi);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Navigation";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "Navigation";
            this.Load += new System.EventHandler(this.Navigation_Load);
            this.Activated += new System.EventHandler(this.Navigation_Activated);
            this.ResumeLayout(false);

        }

        #endregion
    }
}
