namespace Kassenbuch {
    partial class StandardBooking {
        /// <summary>
        /// Erforderliche Designervariable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Verwendete Ressourcen bereinigen.
        /// </summary>
        /// <param name="disposing">True, wenn verwaltete Ressourcen gelöscht werden sollen; andernfalls False.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        #region Vom Windows Form-Designer generierter Code

        /// <summary>
        /// Erforderliche Methode für die Designerunterstützung.
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponent() {
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            this.tabStandardSplitt = new System.Windows.Forms.TabPage();
            this.lblStdName = new System.Windows.Forms.Label();
            this.tbxStdName = new System.Windows.Forms.TextBox();
            this.cbxPlatzhalterSplitt = new System.Windows.Forms.ComboBox();
            this.lblEALangSplitt = new System.Windows.Forms.Label();
            this.btnAdressenSplitt = new System.Windows.Forms.Button();
            this.tbxRestSplitt = new System.Windows.Forms.TextBox();
            this.tbxGesamtBetragSplitt = new System.Windows.Forms.TextBox();
            this.tbxTextSplitt = new System.Windows.Forms.TextBox();
            this.tbxBeleg2Splitt = new System.Windows.Forms.TextBox();
            this.tbxBetragSplitt = new System.Windows.Forms.TextBox();
            this.lblRestSplitt = new System.Windows.Forms.Label();
            this.lblGesamtBetragSplitt = new System.Windows.Forms.Label();
            this.btnVerwerfenSplitt = new System.Windows.Forms.Button();
            this.btnSpeichernSplitt = new System.Windows.Forms.Button();
            this.cbxZuwendungSplitt = new System.Windows.Forms.ComboBox();
            this.cbxEASplitt = new System.Windows.Forms.ComboBox();
            this.cbxProjektSplitt = new System.Windows.Forms.ComboBox();
            this.cbxSteuerSplitt = new System.Windows.Forms.ComboBox();
            this.cbxBestandSplitt = new System.Windows.Forms.ComboBox();
            this.lblProjektSplitt = new System.Windows.Forms.Label();
            this.lblEASplitt = new System.Windows.Forms.Label();
            this.lblTextSplitt = new System.Windows.Forms.Label();
            this.lblBeleg2Splitt = new System.Windows.Forms.Label();
            this.lblSteuerSplitt = new System.Windows.Forms.Label();
            this.lblBetragSplitt = new System.Windows.Forms.Label();
            this.lblZuwendungSplitt = new System.Windows.Forms.Label();
            this.lblBestandSplitt = new System.Windows.Forms.Label();
            this.lblText = new System.Windows.Forms.Label();
            this.lblBeleg2 = new System.Windows.Forms.Label();
            this.lblEA = new System.Windows.Forms.Label();
            this.lblSteuer = new System.Windows.Forms.Label();
            this.lblBetrag = new System.Windows.Forms.Label();
            this.lblProjekt = new System.Windows.Forms.Label();
            this.cbxBestand = new System.Windows.Forms.ComboBox();
            this.lblZuwendung = new System.Windows.Forms.Label();
            this.lblBestand = new System.Windows.Forms.Label();
            this.dgvStandard = new System.Windows.Forms.DataGridView();
            this.cbxSteuer = new System.Windows.Forms.ComboBox();
            this.cbxProjekt = new System.Windows.Forms.ComboBox();
            this.btnAdressen = new System.Windows.Forms.Button();
            this.tabStandardEinzel = new System.Windows.Forms.TabPage();
            this.cbxPlatzhalter = new System.Windows.Forms.ComboBox();
            this.lblEALang = new System.Windows.Forms.Label();
            this.btnVerwerfen = new System.Windows.Forms.Button();
            this.btnSpeichern = new System.Windows.Forms.Button();
            this.cbxZuwendung = new System.Windows.Forms.ComboBox();
            this.tbxText = new System.Windows.Forms.TextBox();
            this.tbxBeleg2 = new System.Windows.Forms.TextBox();
            this.tbxBetrag = new System.Windows.Forms.TextBox();
            this.cbxEA = new System.Windows.Forms.ComboBox();
            this.tabStandard = new System.Windows.Forms.TabControl();
            this.tabFilter = new System.Windows.Forms.TabPage();
            this.label10 = new System.Windows.Forms.Label();
            this.tbxSplitNameFilter = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.btnFiltern = new System.Windows.Forms.Button();
            this.btnAlleAnzeigen = new System.Windows.Forms.Button();
            this.cbxZuwendungFilter = new System.Windows.Forms.ComboBox();
            this.tbxTextFilter = new System.Windows.Forms.TextBox();
            this.tbxBeleg2Filter = new System.Windows.Forms.TextBox();
            this.tbxBetragFilter = new System.Windows.Forms.TextBox();
            this.cbxEAFilter = new System.Windows.Forms.ComboBox();
            this.cbxProjektFilter = new System.Windows.Forms.ComboBox();
            this.cbxSteuerFilter = new System.Windows.Forms.ComboBox();
            this.cbxBestandFilter = new System.Windows.Forms.ComboBox();
            this.label2 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.lblHinweis = new System.Windows.Forms.Label();
            this.lblHeader = new System.Windows.Forms.Label();
            this.tabStandardSplitt.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvStandard)).BeginInit();
            this.tabStandardEinzel.SuspendLayout();
            this.tabStandard.SuspendLayout();
            this.tabFilter.SuspendLayout();
            this.SuspendLayout();
            // 
            // tabStandardSplitt
            // 
            this.tabStandardSplitt.BackColor = System.Drawing.Color.White;
            this.tabStandardSplitt.Controls.Add(this.lblStdName);
            this.tabStandardSplitt.Controls.Add(this.tbxStdName);
            this.tabStandardSplitt.Controls.Add(this.cbxPlatzhalterSplitt);
            this.tabStandardSplitt.Controls.Add(this.lblEALangSplitt);
            this.tabStandardSplitt.Controls.Add(this.btnAdressenSplitt);
            this.tabStandardSplitt.Controls.Add(this.tbxRestSplitt);
            this.tabStandardSplitt.Controls.Add(this.tbxGesamtBetragSplitt);
            this.tabStandardSplitt.Controls.Add(this.tbxTextSplitt);
            this.tabStandardSplitt.Controls.Add(this.tbxBeleg2Splitt);
            this.tabStandardSplitt.Controls.Add(this.tbxBetragSplitt);
            this.tabStandardSplitt.Controls.Add(this.lblRestSplitt);
            this.tabStandardSplitt.Controls.Add(this.lblGesamtBetragSplitt);
            this.tabStandardSplitt.Controls.Add(this.btnVerwerfenSplitt);
            this.tabStandardSplitt.Controls.Add(this.btnSpeichernSplitt);
            this.tabStandardSplitt.Controls.Add(this.cbxZuwendungSplitt);
            this.tabStandardSplitt.Controls.Add(this.cbxEASplitt);
            this.tabStandardSplitt.Controls.Add(this.cbxProjektSplitt);
            this.tabStandardSplitt.Controls.Add(this.cbxSteuerSplitt);
            this.tabStandardSplitt.Controls.Add(this.cbxBestandSplitt);
            this.tabStandardSplitt.Controls.Add(this.lblProjektSplitt);
            this.tabStandardSplitt.Controls.Add(this.lblEASplitt);
            this.tabStandardSplitt.Controls.Add(this.lblTextSplitt);
            this.tabStandardSplitt.Controls.Add(this.lblBeleg2Splitt);
            this.tabStandardSplitt.Controls.Add(this.lblSteuerSplitt);
            this.tabStandardSplitt.Controls.Add(this.lblBetragSplitt);
            this.tabStandardSplitt.Controls.Add(this.lblZuwendungSplitt);
            this.tabStandardSplitt.Controls.Add(this.lblBestandSplitt);
            this.tabStandardSplitt.Location = new System.Drawing.Point(4, 22);
            this.tabStandardSplitt.Name = "tabStandardSplitt";
            this.tabStandardSplitt.Padding = new System.Windows.Forms.Padding(3);
            this.tabStandardSplitt.Size = new System.Drawing.Size(703, 298);
            this.tabStandardSplitt.TabIndex = 1;
            this.tabStandardSplitt.Text = "Standardsplittbuchung";
            // 
            // lblStdName
            // 
            this.lblStdName.AutoSize = true;
            this.lblStdName.Location = new System.Drawing.Point(2, 12);
            this.lblStdName.Name = "lblStdName";
            this.lblStdName.Size = new System.Drawing.Size(89, 13);
            this.lblStdName.TabIndex = 42;
            this.lblStdName.Text = "Name des Splitts:";
            // 
            // tbxStdName
            // 
            this.tbxStdName.Location = new System.Drawing.Point(138, 9);
            this.tbxStdName.Name = "tbxStdName";
            this.tbxStdName.Size = new System.Drawing.Size(100, 20);
            this.tbxStdName.TabIndex = 0;
            this.tbxStdName.TextChanged += new System.EventHandler(this.tbxStdName_TextChanged);
            // 
            // cbxPlatzhalterSplitt
            // 
            this.cbxPlatzhalterSplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxPlatzhalterSplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxPlatzhalterSplitt.DropDownHeight = 400;
            this.cbxPlatzhalterSplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxPlatzhalterSplitt.DropDownWidth = 250;
            this.cbxPlatzhalterSplitt.FormattingEnabled = true;
            this.cbxPlatzhalterSplitt.IntegralHeight = false;
            this.cbxPlatzhalterSplitt.Items.AddRange(new object[] {
            "---Platzhalter---"});
            this.cbxPlatzhalterSplitt.Location = new System.Drawing.Point(506, 136);
            this.cbxPlatzhalterSplitt.Name = "cbxPlatzhalterSplitt";
            this.cbxPlatzhalterSplitt.Size = new System.Drawing.Size(138, 21);
            this.cbxPlatzhalterSplitt.TabIndex = 40;
            this.cbxPlatzhalterSplitt.DropDownClosed += new System.EventHandler(this.cbxPlatzhalter_DropDownClosed);
            // 
            // lblEALangSplitt
            // 
            this.lblEALangSplitt.AutoSize = true;
            this.lblEALangSplitt.Location = new System.Drawing.Point(244, 112);
            this.lblEALangSplitt.Name = "lblEALangSplitt";
            this.lblEALangSplitt.Size = new System.Drawing.Size(0, 13);
            this.lblEALangSplitt.TabIndex = 39;
            // 
            // btnAdressenSplitt
            // 
            this.btnAdressenSplitt.Location = new System.Drawing.Point(188, 252);
            this.btnAdressenSplitt.Name = "btnAdressenSplitt";
            this.btnAdressenSplitt.Size = new System.Drawing.Size(85, 40);
            this.btnAdressenSplitt.TabIndex = 19;
            this.btnAdressenSplitt.Text = "Adresse hinzufügen*";
            this.btnAdressenSplitt.UseVisualStyleBackColor = true;
            this.btnAdressenSplitt.Visible = false;
            this.btnAdressenSplitt.Click += new System.EventHandler(this.btnAdressen_Click);
            // 
            // tbxRestSplitt
            // 
            this.tbxRestSplitt.Location = new System.Drawing.Point(325, 62);
            this.tbxRestSplitt.Name = "tbxRestSplitt";
            this.tbxRestSplitt.ReadOnly = true;
            this.tbxRestSplitt.Size = new System.Drawing.Size(100, 20);
            this.tbxRestSplitt.TabIndex = 20;
            // 
            // tbxGesamtBetragSplitt
            // 
            this.tbxGesamtBetragSplitt.Location = new System.Drawing.Point(138, 62);
            this.tbxGesamtBetragSplitt.Name = "tbxGesamtBetragSplitt";
            this.tbxGesamtBetragSplitt.Size = new System.Drawing.Size(100, 20);
            this.tbxGesamtBetragSplitt.TabIndex = 3;
            this.tbxGesamtBetragSplitt.Leave += new System.EventHandler(this.tbxGesamtBetragSplitt_Leave);
            // 
            // tbxTextSplitt
            // 
            this.tbxTextSplitt.Location = new System.Drawing.Point(325, 136);
            this.tbxTextSplitt.Multiline = true;
            this.tbxTextSplitt.Name = "tbxTextSplitt";
            this.tbxTextSplitt.Size = new System.Drawing.Size(175, 21);
            this.tbxTextSplitt.TabIndex = 6;
            this.tbxTextSplitt.WordWrap = false;
            this.tbxTextSplitt.Leave += new System.EventHandler(this.tbxText_Leave);
            // 
            // tbxBeleg2Splitt
            // 
            this.tbxBeleg2Splitt.Location = new System.Drawing.Point(325, 9);
            this.tbxBeleg2Splitt.Name = "tbxBeleg2Splitt";
            this.tbxBeleg2Splitt.Size = new System.Drawing.Size(100, 20);
            this.tbxBeleg2Splitt.TabIndex = 1;
            this.tbxBeleg2Splitt.Leave += new System.EventHandler(this.tbxBeleg2Splitt_Leave);
            // 
            // tbxBetragSplitt
            // 
            this.tbxBetragSplitt.Location = new System.Drawing.Point(138, 163);
            this.tbxBetragSplitt.Name = "tbxBetragSplitt";
            this.tbxBetragSplitt.Size = new System.Drawing.Size(100, 20);
            this.tbxBetragSplitt.TabIndex = 7;
            // 
            // lblRestSplitt
            // 
            this.lblRestSplitt.AutoSize = true;
            this.lblRestSplitt.Location = new System.Drawing.Point(244, 65);
            this.lblRestSplitt.Name = "lblRestSplitt";
            this.lblRestSplitt.Size = new System.Drawing.Size(62, 13);
            this.lblRestSplitt.TabIndex = 38;
            this.lblRestSplitt.Text = "Restbetrag:";
            // 
            // lblGesamtBetragSplitt
            // 
            this.lblGesamtBetragSplitt.AutoSize = true;
            this.lblGesamtBetragSplitt.Location = new System.Drawing.Point(2, 65);
            this.lblGesamtBetragSplitt.Name = "lblGesamtBetragSplitt";
            this.lblGesamtBetragSplitt.Size = new System.Drawing.Size(76, 13);
            this.lblGesamtBetragSplitt.TabIndex = 37;
            this.lblGesamtBetragSplitt.Text = "Gesamtbetrag:";
            // 
            // btnVerwerfenSplitt
            // 
            this.btnVerwerfenSplitt.Location = new System.Drawing.Point(97, 252);
            this.btnVerwerfenSplitt.Name = "btnVerwerfenSplitt";
            this.btnVerwerfenSplitt.Size = new System.Drawing.Size(85, 40);
            this.btnVerwerfenSplitt.TabIndex = 11;
            this.btnVerwerfenSplitt.Text = "Verwerfen";
            this.btnVerwerfenSplitt.UseVisualStyleBackColor = true;
            this.btnVerwerfenSplitt.Click += new System.EventHandler(this.btnVerwerfenSplitt_Click);
            // 
            // btnSpeichernSplitt
            // 
            this.btnSpeichernSplitt.Location = new System.Drawing.Point(6, 252);
            this.btnSpeichernSplitt.Name = "btnSpeichernSplitt";
            this.btnSpeichernSplitt.Size = new System.Drawing.Size(85, 40);
            this.btnSpeichernSplitt.TabIndex = 10;
            this.btnSpeichernSplitt.Text = "Erfassen";
            this.btnSpeichernSplitt.UseVisualStyleBackColor = true;
            this.btnSpeichernSplitt.Click += new System.EventHandler(this.btnHinzufügen_Click);
            // 
            // cbxZuwendungSplitt
            // 
            this.cbxZuwendungSplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxZuwendungSplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxZuwendungSplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxZuwendungSplitt.DropDownWidth = 250;
            this.cbxZuwendungSplitt.Enabled = false;
            this.cbxZuwendungSplitt.FormattingEnabled = true;
            this.cbxZuwendungSplitt.Items.AddRange(new object[] {
            "Mandatsträgerbeitrag"});
            this.cbxZuwendungSplitt.Location = new System.Drawing.Point(138, 136);
            this.cbxZuwendungSplitt.Name = "cbxZuwendungSplitt";
            this.cbxZuwendungSplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxZuwendungSplitt.TabIndex = 5;
            // 
            // cbxEASplitt
            // 
            this.cbxEASplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxEASplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxEASplitt.DropDownHeight = 400;
            this.cbxEASplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxEASplitt.DropDownWidth = 250;
            this.cbxEASplitt.FormattingEnabled = true;
            this.cbxEASplitt.IntegralHeight = false;
            this.cbxEASplitt.Items.AddRange(new object[] {
            "2100",
            "2220",
            "2400"});
            this.cbxEASplitt.Location = new System.Drawing.Point(138, 109);
            this.cbxEASplitt.Name = "cbxEASplitt";
            this.cbxEASplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxEASplitt.TabIndex = 4;
            this.cbxEASplitt.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxEASplitt.DropDownClosed += new System.EventHandler(this.DataSource_EANr);
            this.cbxEASplitt.DropDown += new System.EventHandler(this.DataSource_EA);
            // 
            // cbxProjektSplitt
            // 
            this.cbxProjektSplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxProjektSplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxProjektSplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxProjektSplitt.DropDownWidth = 250;
            this.cbxProjektSplitt.FormattingEnabled = true;
            this.cbxProjektSplitt.Location = new System.Drawing.Point(138, 216);
            this.cbxProjektSplitt.Name = "cbxProjektSplitt";
            this.cbxProjektSplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxProjektSplitt.TabIndex = 9;
            // 
            // cbxSteuerSplitt
            // 
            this.cbxSteuerSplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxSteuerSplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxSteuerSplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxSteuerSplitt.FormattingEnabled = true;
            this.cbxSteuerSplitt.Location = new System.Drawing.Point(138, 189);
            this.cbxSteuerSplitt.Name = "cbxSteuerSplitt";
            this.cbxSteuerSplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxSteuerSplitt.TabIndex = 8;
            // 
            // cbxBestandSplitt
            // 
            this.cbxBestandSplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxBestandSplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxBestandSplitt.DropDownHeight = 400;
            this.cbxBestandSplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxBestandSplitt.DropDownWidth = 250;
            this.cbxBestandSplitt.FormattingEnabled = true;
            this.cbxBestandSplitt.IntegralHeight = false;
            this.cbxBestandSplitt.Items.AddRange(new object[] {
            "1230"});
            this.cbxBestandSplitt.Location = new System.Drawing.Point(138, 35);
            this.cbxBestandSplitt.Name = "cbxBestandSplitt";
            this.cbxBestandSplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxBestandSplitt.TabIndex = 2;
            this.cbxBestandSplitt.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxBestandSplitt.DropDownClosed += new System.EventHandler(this.DataSource_BestandNr);
            this.cbxBestandSplitt.DropDown += new System.EventHandler(this.DataSource_Bestand);
            // 
            // lblProjektSplitt
            // 
            this.lblProjektSplitt.AutoSize = true;
            this.lblProjektSplitt.Location = new System.Drawing.Point(2, 219);
            this.lblProjektSplitt.Name = "lblProjektSplitt";
            this.lblProjektSplitt.Size = new System.Drawing.Size(43, 13);
            this.lblProjektSplitt.TabIndex = 31;
            this.lblProjektSplitt.Text = "Projekt:";
            // 
            // lblEASplitt
            // 
            this.lblEASplitt.AutoSize = true;
            this.lblEASplitt.Location = new System.Drawing.Point(2, 112);
            this.lblEASplitt.Name = "lblEASplitt";
            this.lblEASplitt.Size = new System.Drawing.Size(134, 13);
            this.lblEASplitt.TabIndex = 30;
            this.lblEASplitt.Text = "E/A- oder Bestandskonto:*";
            // 
            // lblTextSplitt
            // 
            this.lblTextSplitt.AutoSize = true;
            this.lblTextSplitt.Location = new System.Drawing.Point(244, 139);
            this.lblTextSplitt.Name = "lblTextSplitt";
            this.lblTextSplitt.Size = new System.Drawing.Size(75, 13);
            this.lblTextSplitt.TabIndex = 27;
            this.lblTextSplitt.Text = "Buchungstext:";
            // 
            // lblBeleg2Splitt
            // 
            this.lblBeleg2Splitt.AutoSize = true;
            this.lblBeleg2Splitt.Location = new System.Drawing.Point(244, 12);
            this.lblBeleg2Splitt.Name = "lblBeleg2Splitt";
            this.lblBeleg2Splitt.Size = new System.Drawing.Size(58, 13);
            this.lblBeleg2Splitt.TabIndex = 25;
            this.lblBeleg2Splitt.Text = "Belegnr. 2:";
            // 
            // lblSteuerSplitt
            // 
            this.lblSteuerSplitt.AutoSize = true;
            this.lblSteuerSplitt.Location = new System.Drawing.Point(2, 192);
            this.lblSteuerSplitt.Name = "lblSteuerSplitt";
            this.lblSteuerSplitt.Size = new System.Drawing.Size(65, 13);
            this.lblSteuerSplitt.TabIndex = 22;
            this.lblSteuerSplitt.Text = "Steuercode:";
            // 
            // lblBetragSplitt
            // 
            this.lblBetragSplitt.AutoSize = true;
            this.lblBetragSplitt.Location = new System.Drawing.Point(2, 166);
            this.lblBetragSplitt.Name = "lblBetragSplitt";
            this.lblBetragSplitt.Size = new System.Drawing.Size(41, 13);
            this.lblBetragSplitt.TabIndex = 20;
            this.lblBetragSplitt.Text = "Betrag:";
            // 
            // lblZuwendungSplitt
            // 
            this.lblZuwendungSplitt.AutoSize = true;
            this.lblZuwendungSplitt.Location = new System.Drawing.Point(2, 139);
            this.lblZuwendungSplitt.Name = "lblZuwendungSplitt";
            this.lblZuwendungSplitt.Size = new System.Drawing.Size(84, 13);
            this.lblZuwendungSplitt.TabIndex = 18;
            this.lblZuwendungSplitt.Text = "Zuwendungsart:";
            // 
            // lblBestandSplitt
            // 
            this.lblBestandSplitt.AutoSize = true;
            this.lblBestandSplitt.Location = new System.Drawing.Point(2, 38);
            this.lblBestandSplitt.Name = "lblBestandSplitt";
            this.lblBestandSplitt.Size = new System.Drawing.Size(85, 13);
            this.lblBestandSplitt.TabIndex = 16;
            this.lblBestandSplitt.Text = "Bestandskonto:*";
            // 
            // lblText
            // 
            this.lblText.AutoSize = true;
            this.lblText.Location = new System.Drawing.Point(199, 91);
            this.lblText.Name = "lblText";
            this.lblText.Size = new System.Drawing.Size(75, 13);
            this.lblText.TabIndex = 7;
            this.lblText.Text = "Buchungstext:";
            // 
            // lblBeleg2
            // 
            this.lblBeleg2.AutoSize = true;
            this.lblBeleg2.Location = new System.Drawing.Point(3, 38);
            this.lblBeleg2.Name = "lblBeleg2";
            this.lblBeleg2.Size = new System.Drawing.Size(58, 13);
            this.lblBeleg2.TabIndex = 6;
            this.lblBeleg2.Text = "Belegnr. 2:";
            // 
            // lblEA
            // 
            this.lblEA.AutoSize = true;
            this.lblEA.Location = new System.Drawing.Point(199, 64);
            this.lblEA.Name = "lblEA";
            this.lblEA.Size = new System.Drawing.Size(134, 13);
            this.lblEA.TabIndex = 8;
            this.lblEA.Text = "E/A- oder Bestandskonto:*";
            // 
            // lblSteuer
            // 
            this.lblSteuer.AutoSize = true;
            this.lblSteuer.Location = new System.Drawing.Point(3, 144);
            this.lblSteuer.Name = "lblSteuer";
            this.lblSteuer.Size = new System.Drawing.Size(41, 13);
            this.lblSteuer.TabIndex = 4;
            this.lblSteuer.Text = "Steuer:";
            // 
            // lblBetrag
            // 
            this.lblBetrag.AutoSize = true;
            this.lblBetrag.Location = new System.Drawing.Point(3, 118);
            this.lblBetrag.Name = "lblBetrag";
            this.lblBetrag.Size = new System.Drawing.Size(41, 13);
            this.lblBetrag.TabIndex = 3;
            this.lblBetrag.Text = "Betrag:";
            // 
            // lblProjekt
            // 
            this.lblProjekt.AutoSize = true;
            this.lblProjekt.Location = new System.Drawing.Point(3, 171);
            this.lblProjekt.Name = "lblProjekt";
            this.lblProjekt.Size = new System.Drawing.Size(43, 13);
            this.lblProjekt.TabIndex = 9;
            this.lblProjekt.Text = "Projekt:";
            // 
            // cbxBestand
            // 
            this.cbxBestand.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxBestand.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxBestand.BackColor = System.Drawing.SystemColors.Window;
            this.cbxBestand.DropDownHeight = 400;
            this.cbxBestand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxBestand.DropDownWidth = 250;
            this.cbxBestand.FormattingEnabled = true;
            this.cbxBestand.IntegralHeight = false;
            this.cbxBestand.Location = new System.Drawing.Point(93, 61);
            this.cbxBestand.Name = "cbxBestand";
            this.cbxBestand.Size = new System.Drawing.Size(100, 21);
            this.cbxBestand.TabIndex = 2;
            this.cbxBestand.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxBestand.DropDownClosed += new System.EventHandler(this.DataSource_BestandNr);
            this.cbxBestand.DropDown += new System.EventHandler(this.DataSource_Bestand);
            // 
            // lblZuwendung
            // 
            this.lblZuwendung.AutoSize = true;
            this.lblZuwendung.Location = new System.Drawing.Point(3, 91);
            this.lblZuwendung.Name = "lblZuwendung";
            this.lblZuwendung.Size = new System.Drawing.Size(84, 13);
            this.lblZuwendung.TabIndex = 2;
            this.lblZuwendung.Text = "Zuwendungsart:";
            // 
            // lblBestand
            // 
            this.lblBestand.AutoSize = true;
            this.lblBestand.Location = new System.Drawing.Point(3, 64);
            this.lblBestand.Name = "lblBestand";
            this.lblBestand.Size = new System.Drawing.Size(85, 13);
            this.lblBestand.TabIndex = 1;
            this.lblBestand.Text = "Bestandskonto:*";
            // 
            // dgvStandard
            // 
            this.dgvStandard.AllowUserToAddRows = false;
            this.dgvStandard.AllowUserToDeleteRows = false;
            this.dgvStandard.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvStandard.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1;
            this.dgvStandard.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvStandard.DefaultCellStyle = dataGridViewCellStyle2;
            this.dgvStandard.Location = new System.Drawing.Point(17, 402);
            this.dgvStandard.Name = "dgvStandard";
            this.dgvStandard.ReadOnly = true;
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvStandard.RowHeadersDefaultCellStyle = dataGridViewCellStyle3;
            this.dgvStandard.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvStandard.Size = new System.Drawing.Size(709, 263);
            this.dgvStandard.TabIndex = 19;
            this.dgvStandard.Sorted += new System.EventHandler(this.dgvStandard_Sorted);
            this.dgvStandard.CellMouseDoubleClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.dgvStandard_CellMouseDoubleClick);
            // 
            // cbxSteuer
            // 
            this.cbxSteuer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxSteuer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxSteuer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxSteuer.FormattingEnabled = true;
            this.cbxSteuer.Location = new System.Drawing.Point(93, 141);
            this.cbxSteuer.Name = "cbxSteuer";
            this.cbxSteuer.Size = new System.Drawing.Size(100, 21);
            this.cbxSteuer.TabIndex = 7;
            // 
            // cbxProjekt
            // 
            this.cbxProjekt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxProjekt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxProjekt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxProjekt.DropDownWidth = 250;
            this.cbxProjekt.FormattingEnabled = true;
            this.cbxProjekt.Location = new System.Drawing.Point(93, 168);
            this.cbxProjekt.Name = "cbxProjekt";
            this.cbxProjekt.Size = new System.Drawing.Size(100, 21);
            this.cbxProjekt.TabIndex = 8;
            // 
            // btnAdressen
            // 
            this.btnAdressen.Location = new System.Drawing.Point(188, 252);
            this.btnAdressen.Name = "btnAdressen";
            this.btnAdressen.Size = new System.Drawing.Size(85, 40);
            this.btnAdressen.TabIndex = 15;
            this.btnAdressen.Text = "Adresse hinzufügen*";
            this.btnAdressen.UseVisualStyleBackColor = true;
            this.btnAdressen.Visible = false;
            this.btnAdressen.Click += new System.EventHandler(this.btnAdressen_Click);
            // 
            // tabStandardEinzel
            // 
            this.tabStandardEinzel.BackColor = System.Drawing.Color.White;
            this.tabStandardEinzel.Controls.Add(this.cbxPlatzhalter);
            this.tabStandardEinzel.Controls.Add(this.lblEALang);
            this.tabStandardEinzel.Controls.Add(this.btnAdressen);
            this.tabStandardEinzel.Controls.Add(this.btnVerwerfen);
            this.tabStandardEinzel.Controls.Add(this.btnSpeichern);
            this.tabStandardEinzel.Controls.Add(this.cbxZuwendung);
            this.tabStandardEinzel.Controls.Add(this.tbxText);
            this.tabStandardEinzel.Controls.Add(this.tbxBeleg2);
            this.tabStandardEinzel.Controls.Add(this.tbxBetrag);
            this.tabStandardEinzel.Controls.Add(this.cbxEA);
            this.tabStandardEinzel.Controls.Add(this.cbxProjekt);
            this.tabStandardEinzel.Controls.Add(this.cbxSteuer);
            this.tabStandardEinzel.Controls.Add(this.cbxBestand);
            this.tabStandardEinzel.Controls.Add(this.lblProjekt);
            this.tabStandardEinzel.Controls.Add(this.lblEA);
            this.tabStandardEinzel.Controls.Add(this.lblText);
            this.tabStandardEinzel.Controls.Add(this.lblBeleg2);
            this.tabStandardEinzel.Controls.Add(this.lblSteuer);
            this.tabStandardEinzel.Controls.Add(this.lblBetrag);
            this.tabStandardEinzel.Controls.Add(this.lblZuwendung);
            this.tabStandardEinzel.Controls.Add(this.lblBestand);
            this.tabStandardEinzel.Location = new System.Drawing.Point(4, 22);
            this.tabStandardEinzel.Name = "tabStandardEinzel";
            this.tabStandardEinzel.Padding = new System.Windows.Forms.Padding(3);
            this.tabStandardEinzel.Size = new System.Drawing.Size(703, 298);
            this.tabStandardEinzel.TabIndex = 0;
            this.tabStandardEinzel.Text = "Standardbuchung";
            // 
            // cbxPlatzhalter
            // 
            this.cbxPlatzhalter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxPlatzhalter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxPlatzhalter.DropDownHeight = 400;
            this.cbxPlatzhalter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxPlatzhalter.DropDownWidth = 250;
            this.cbxPlatzhalter.FormattingEnabled = true;
            this.cbxPlatzhalter.IntegralHeight = false;
            this.cbxPlatzhalter.Items.AddRange(new object[] {
            "---Platzhalter---"});
            this.cbxPlatzhalter.Location = new System.Drawing.Point(559, 88);
            this.cbxPlatzhalter.Name = "cbxPlatzhalter";
            this.cbxPlatzhalter.Size = new System.Drawing.Size(138, 21);
            this.cbxPlatzhalter.TabIndex = 19;
            this.cbxPlatzhalter.DropDownClosed += new System.EventHandler(this.cbxPlatzhalter_DropDownClosed);
            // 
            // lblEALang
            // 
            this.lblEALang.AutoSize = true;
            this.lblEALang.Location = new System.Drawing.Point(445, 64);
            this.lblEALang.Name = "lblEALang";
            this.lblEALang.Size = new System.Drawing.Size(0, 13);
            this.lblEALang.TabIndex = 18;
            // 
            // btnVerwerfen
            // 
            this.btnVerwerfen.Location = new System.Drawing.Point(97, 252);
            this.btnVerwerfen.Name = "btnVerwerfen";
            this.btnVerwerfen.Size = new System.Drawing.Size(85, 40);
            this.btnVerwerfen.TabIndex = 10;
            this.btnVerwerfen.Text = "Verwerfen";
            this.btnVerwerfen.UseVisualStyleBackColor = true;
            this.btnVerwerfen.Click += new System.EventHandler(this.btnVerwerfen_Click);
            // 
            // btnSpeichern
            // 
            this.btnSpeichern.Location = new System.Drawing.Point(6, 252);
            this.btnSpeichern.Name = "btnSpeichern";
            this.btnSpeichern.Size = new System.Drawing.Size(85, 40);
            this.btnSpeichern.TabIndex = 9;
            this.btnSpeichern.Text = "Erfassen";
            this.btnSpeichern.UseVisualStyleBackColor = true;
            this.btnSpeichern.Click += new System.EventHandler(this.btnErfassen_Click);
            // 
            // cbxZuwendung
            // 
            this.cbxZuwendung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxZuwendung.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxZuwendung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxZuwendung.DropDownWidth = 250;
            this.cbxZuwendung.Enabled = false;
            this.cbxZuwendung.FormattingEnabled = true;
            this.cbxZuwendung.Items.AddRange(new object[] {
            "Mandatsträgerbeitrag"});
            this.cbxZuwendung.Location = new System.Drawing.Point(93, 88);
            this.cbxZuwendung.Name = "cbxZuwendung";
            this.cbxZuwendung.Size = new System.Drawing.Size(100, 21);
            this.cbxZuwendung.TabIndex = 4;
            // 
            // tbxText
            // 
            this.tbxText.Location = new System.Drawing.Point(339, 88);
            this.tbxText.Multiline = true;
            this.tbxText.Name = "tbxText";
            this.tbxText.Size = new System.Drawing.Size(214, 21);
            this.tbxText.TabIndex = 5;
            this.tbxText.WordWrap = false;
            this.tbxText.Leave += new System.EventHandler(this.tbxText_Leave);
            // 
            // tbxBeleg2
            // 
            this.tbxBeleg2.Location = new System.Drawing.Point(93, 35);
            this.tbxBeleg2.Name = "tbxBeleg2";
            this.tbxBeleg2.Size = new System.Drawing.Size(100, 20);
            this.tbxBeleg2.TabIndex = 1;
            // 
            // tbxBetrag
            // 
            this.tbxBetrag.Location = new System.Drawing.Point(93, 115);
            this.tbxBetrag.Name = "tbxBetrag";
            this.tbxBetrag.Size = new System.Drawing.Size(100, 20);
            this.tbxBetrag.TabIndex = 6;
            // 
            // cbxEA
            // 
            this.cbxEA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxEA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxEA.DropDownHeight = 400;
            this.cbxEA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxEA.DropDownWidth = 250;
            this.cbxEA.FormattingEnabled = true;
            this.cbxEA.IntegralHeight = false;
            this.cbxEA.Items.AddRange(new object[] {
            "2100",
            "2210",
            "2220",
            "2400"});
            this.cbxEA.Location = new System.Drawing.Point(339, 61);
            this.cbxEA.Name = "cbxEA";
            this.cbxEA.Size = new System.Drawing.Size(100, 21);
            this.cbxEA.TabIndex = 3;
            this.cbxEA.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxEA.DropDownClosed += new System.EventHandler(this.DataSource_EANr);
            this.cbxEA.DropDown += new System.EventHandler(this.DataSource_EA);
            // 
            // tabStandard
            // 
            this.tabStandard.Controls.Add(this.tabStandardEinzel);
            this.tabStandard.Controls.Add(this.tabStandardSplitt);
            this.tabStandard.Controls.Add(this.tabFilter);
            this.tabStandard.Location = new System.Drawing.Point(17, 48);
            this.tabStandard.Name = "tabStandard";
            this.tabStandard.SelectedIndex = 0;
            this.tabStandard.Size = new System.Drawing.Size(711, 324);
            this.tabStandard.TabIndex = 18;
            this.tabStandard.Deselecting += new System.Windows.Forms.TabControlCancelEventHandler(this.tabBuchen_Deselecting);
            // 
            // tabFilter
            // 
            this.tabFilter.BackColor = System.Drawing.Color.White;
            this.tabFilter.Controls.Add(this.label10);
            this.tabFilter.Controls.Add(this.tbxSplitNameFilter);
            this.tabFilter.Controls.Add(this.label1);
            this.tabFilter.Controls.Add(this.btnFiltern);
            this.tabFilter.Controls.Add(this.btnAlleAnzeigen);
            this.tabFilter.Controls.Add(this.cbxZuwendungFilter);
            this.tabFilter.Controls.Add(this.tbxTextFilter);
            this.tabFilter.Controls.Add(this.tbxBeleg2Filter);
            this.tabFilter.Controls.Add(this.tbxBetragFilter);
            this.tabFilter.Controls.Add(this.cbxEAFilter);
            this.tabFilter.Controls.Add(this.cbxProjektFilter);
            this.tabFilter.Controls.Add(this.cbxSteuerFilter);
            this.tabFilter.Controls.Add(this.cbxBestandFilter);
            this.tabFilter.Controls.Add(this.label2);
            this.tabFilter.Controls.Add(this.label3);
            this.tabFilter.Controls.Add(this.label4);
            this.tabFilter.Controls.Add(this.label5);
            this.tabFilter.Controls.Add(this.label6);
            this.tabFilter.Controls.Add(this.label7);
            this.tabFilter.Controls.Add(this.label8);
            this.tabFilter.Controls.Add(this.label9);
            this.tabFilter.Location = new System.Drawing.Point(4, 22);
            this.tabFilter.Name = "tabFilter";
            this.tabFilter.Padding = new System.Windows.Forms.Padding(3);
            this.tabFilter.Size = new System.Drawing.Size(703, 298);
            this.tabFilter.TabIndex = 2;
            this.tabFilter.Text = "Suchen";
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Location = new System.Drawing.Point(3, 12);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(89, 13);
            this.label10.TabIndex = 44;
            this.label10.Text = "Name des Splitts:";
            // 
            // tbxSplitNameFilter
            // 
            this.tbxSplitNameFilter.Location = new System.Drawing.Point(104, 9);
            this.tbxSplitNameFilter.Name = "tbxSplitNameFilter";
            this.tbxSplitNameFilter.Size = new System.Drawing.Size(100, 20);
            this.tbxSplitNameFilter.TabIndex = 1;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(445, 64);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(0, 13);
            this.label1.TabIndex = 18;
            // 
            // btnFiltern
            // 
            this.btnFiltern.Location = new System.Drawing.Point(6, 252);
            this.btnFiltern.Name = "btnFiltern";
            this.btnFiltern.Size = new System.Drawing.Size(85, 40);
            this.btnFiltern.TabIndex = 10;
            this.btnFiltern.Text = "Suchen";
            this.btnFiltern.UseVisualStyleBackColor = true;
            this.btnFiltern.Click += new System.EventHandler(this.btnFiltern_Click);
            // 
            // btnAlleAnzeigen
            // 
            this.btnAlleAnzeigen.Location = new System.Drawing.Point(97, 252);
            this.btnAlleAnzeigen.Name = "btnAlleAnzeigen";
            this.btnAlleAnzeigen.Size = new System.Drawing.Size(85, 40);
            this.btnAlleAnzeigen.TabIndex = 11;
            this.btnAlleAnzeigen.Text = "Alle Anzeigen";
            this.btnAlleAnzeigen.UseVisualStyleBackColor = true;
            this.btnAlleAnzeigen.Visible = false;
            this.btnAlleAnzeigen.Click += new System.EventHandler(this.btnAlleAnzeigen_Click);
            // 
            // cbxZuwendungFilter
            // 
            this.cbxZuwendungFilter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxZuwendungFilter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxZuwendungFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxZuwendungFilter.DropDownWidth = 250;
            this.cbxZuwendungFilter.Enabled = false;
            this.cbxZuwendungFilter.FormattingEnabled = true;
            this.cbxZuwendungFilter.Items.AddRange(new object[] {
            "Mandatsträgerbeitrag"});
            this.cbxZuwendungFilter.Location = new System.Drawing.Point(104, 88);
            this.cbxZuwendungFilter.Name = "cbxZuwendungFilter";
            this.cbxZuwendungFilter.Size = new System.Drawing.Size(100, 21);
            this.cbxZuwendungFilter.TabIndex = 5;
            // 
            // tbxTextFilter
            // 
            this.tbxTextFilter.Location = new System.Drawing.Point(350, 88);
            this.tbxTextFilter.Multiline = true;
            this.tbxTextFilter.Name = "tbxTextFilter";
            this.tbxTextFilter.Size = new System.Drawing.Size(214, 21);
            this.tbxTextFilter.TabIndex = 6;
            this.tbxTextFilter.WordWrap = false;
            // 
            // tbxBeleg2Filter
            // 
            this.tbxBeleg2Filter.Location = new System.Drawing.Point(104, 35);
            this.tbxBeleg2Filter.Name = "tbxBeleg2Filter";
            this.tbxBeleg2Filter.Size = new System.Drawing.Size(100, 20);
            this.tbxBeleg2Filter.TabIndex = 2;
            // 
            // tbxBetragFilter
            // 
            this.tbxBetragFilter.Location = new System.Drawing.Point(104, 115);
            this.tbxBetragFilter.Name = "tbxBetragFilter";
            this.tbxBetragFilter.Size = new System.Drawing.Size(100, 20);
            this.tbxBetragFilter.TabIndex = 7;
            // 
            // cbxEAFilter
            // 
            this.cbxEAFilter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxEAFilter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxEAFilter.DropDownHeight = 400;
            this.cbxEAFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxEAFilter.DropDownWidth = 250;
            this.cbxEAFilter.FormattingEnabled = true;
            this.cbxEAFilter.IntegralHeight = false;
            this.cbxEAFilter.Items.AddRange(new object[] {
            "2100",
            "2210",
            "2220",
            "2400"});
            this.cbxEAFilter.Location = new System.Drawing.Point(350, 61);
            this.cbxEAFilter.Name = "cbxEAFilter";
            this.cbxEAFilter.Size = new System.Drawing.Size(100, 21);
            this.cbxEAFilter.TabIndex = 4;
            this.cbxEAFilter.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxEAFilter.DropDownClosed += new System.EventHandler(this.DataSource_EANr);
            this.cbxEAFilter.DropDown += new System.EventHandler(this.DataSource_EA);
            // 
            // cbxProjektFilter
            // 
            this.cbxProjektFilter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxProjektFilter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxProjektFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxProjektFilter.DropDownWidth = 250;
            this.cbxProjektFilter.FormattingEnabled = true;
            this.cbxProjektFilter.Location = new System.Drawing.Point(104, 168);
            this.cbxProjektFilter.Name = "cbxProjektFilter";
            this.cbxProjektFilter.Size = new System.Drawing.Size(100, 21);
            this.cbxProjektFilter.TabIndex = 9;
            // 
            // cbxSteuerFilter
            // 
            this.cbxSteuerFilter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxSteuerFilter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxSteuerFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxSteuerFilter.FormattingEnabled = true;
            this.cbxSteuerFilter.Location = new System.Drawing.Point(104, 141);
            this.cbxSteuerFilter.Name = "cbxSteuerFilter";
            this.cbxSteuerFilter.Size = new System.Drawing.Size(100, 21);
            this.cbxSteuerFilter.TabIndex = 8;
            // 
            // cbxBestandFilter
            // 
            this.cbxBestandFilter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxBestandFilter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxBestandFilter.BackColor = System.Drawing.SystemColors.Window;
            this.cbxBestandFilter.DropDownHeight = 400;
            this.cbxBestandFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxBestandFilter.DropDownWidth = 250;
            this.cbxBestandFilter.FormattingEnabled = true;
            this.cbxBestandFilter.IntegralHeight = false;
            this.cbxBestandFilter.Location = new System.Drawing.Point(104, 61);
            this.cbxBestandFilter.Name = "cbxBestandFilter";
            this.cbxBestandFilter.Size = new System.Drawing.Size(100, 21);
            this.cbxBestandFilter.TabIndex = 3;
            this.cbxBestandFilter.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxBestandFilter.DropDownClosed += new System.EventHandler(this.DataSource_BestandNr);
            this.cbxBestandFilter.DropDown += new System.EventHandler(this.DataSource_Bestand);
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(3, 171);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(43, 13);
            this.label2.TabIndex = 9;
            this.label2.Text = "Projekt:";
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(210, 64);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(134, 13);
            this.label3.TabIndex = 8;
            this.label3.Text = "E/A- oder Bestandskonto:*";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(210, 91);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(75, 13);
            this.label4.TabIndex = 7;
            this.label4.Text = "Buchungstext:";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(3, 38);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(58, 13);
            this.label5.TabIndex = 6;
            this.label5.Text = "Belegnr. 2:";
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(3, 144);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(41, 13);
            this.label6.TabIndex = 4;
            this.label6.Text = "Steuer:";
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(3, 118);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(41, 13);
            this.label7.TabIndex = 3;
            this.label7.Text = "Betrag:";
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(3, 91);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(84, 13);
            this.label8.TabIndex = 2;
            this.label8.Text = "Zuwendungsart:";
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(3, 64);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(85, 13);
            this.label9.TabIndex = 1;
            this.label9.Text = "Bestandskonto:*";
            // 
            // lblHinweis
            // 
            this.lblHinweis.AccessibleRole = System.Windows.Forms.AccessibleRole.None;
            this.lblHinweis.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHinweis.ForeColor = System.Drawing.Color.Black;
            this.lblHinweis.Location = new System.Drawing.Point(14, 375);
            this.lblHinweis.Name = "lblHinweis";
            this.lblHinweis.Size = new System.Drawing.Size(646, 24);
            this.lblHinweis.TabIndex = 20;
            this.lblHinweis.Text = "Zum Öffnen/Bearbeiten Doppelklick auf die gewünschte Standardbuchung";
            // 
            // lblHeader
            // 
            this.lblHeader.AutoSize = true;
            this.lblHeader.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeader.Location = new System.Drawing.Point(12, 9);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Size = new System.Drawing.Size(306, 26);
            this.lblHeader.TabIndex = 21;
            this.lblHeader.Text = "Standardbuchungen verwalten";
            // 
            // StandardBooking
            // 
            this.AcceptButton = this.btnSpeichern;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(738, 677);
            this.Controls.Add(this.lblHeader);
            this.Controls.Add(this.dgvStandard);
            this.Controls.Add(this.tabStandard);
            this.Controls.Add(this.lblHinweis);
            this.Location = new System.Drawing.Point(200, 0);
            this.Name = "StandardBooking";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "Standardbuchungen verwalten";
            this.Load += new System.EventHandler(this.Booking_Load);
            this.Activated += new System.EventHandler(this.Booking_Activated);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.StandardBooking_FormClosing);
            this.tabStandardSplitt.ResumeLayout(false);
            this.tabStandardSplitt.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvStandard)).EndInit();
            this.tabStandardEinzel.ResumeLayout(false);
            this.tabStandardEinzel.PerformLayout();
            this.tabStandard.ResumeLayout(false);
            this.tabFilter.ResumeLayout(false);
            this.tabFilter.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.TabPage tabStandardSplitt;
        private System.Windows.Forms.Button btnAdressenSplitt;
        private System.Windows.Forms.TextBox tbxRestSplitt;
        private System.Windows.Forms.TextBox tbxGesamtBetragSplitt;
        private System.Windows.Forms.TextBox tbxTextSplitt;
        private System.Windows.Forms.TextBox tbxBeleg2Splitt;
        private System.Windows.Forms.TextBox tbxBetragSplitt;
        private System.Windows.Forms.Label lblRestSplitt;
        private System.Windows.Forms.Label lblGesamtBetragSplitt;
        private System.Windows.Forms.Button btnVerwerfenSplitt;
        private System.Windows.Forms.Button btnSpeichernSplitt;
        private System.Windows.Forms.ComboBox cbxZuwendungSplitt;
        private System.Windows.Forms.ComboBox cbxEASplitt;
        private System.Windows.Forms.ComboBox cbxProjektSplitt;
        private System.Windows.Forms.ComboBox cbxSteuerSplitt;
        private System.Windows.Forms.ComboBox cbxBestandSplitt;
        private System.Windows.Forms.Label lblProjektSplitt;
        private System.Windows.Forms.Label lblEASplitt;
        private System.Windows.Forms.Label lblTextSplitt;
        private System.Windows.Forms.Label lblBeleg2Splitt;
        private System.Windows.Forms.Label lblSteuerSplitt;
        private System.Windows.Forms.Label lblBetragSplitt;
        private System.Windows.Forms.Label lblZuwendungSplitt;
        private System.Windows.Forms.Label lblBestandSplitt;
        private System.Windows.Forms.Label lblText;
        private System.Windows.Forms.Label lblBeleg2;
        private System.Windows.Forms.Label lblEA;
        private System.Windows.Forms.Label lblSteuer;
        private System.Windows.Forms.Label lblBetrag;
        private System.Windows.Forms.Label lblProjekt;
        private System.Windows.Forms.ComboBox cbxBestand;
        private System.Windows.Forms.Label lblZuwendung;
        private System.Windows.Forms.Label lblBestand;
        private System.Windows.Forms.DataGridView dgvStandard;
        private System.Windows.Forms.ComboBox cbxSteuer;
        private System.Windows.Forms.ComboBox cbxProjekt;
        private System.Windows.Forms.Button btnAdressen;
        private System.Windows.Forms.TabPage tabStandardEinzel;
        private System.Windows.Forms.Button btnVerwerfen;
        private System.Windows.Forms.Button btnSpeichern;
        private System.Windows.Forms.ComboBox cbxZuwendung;
        private System.Windows.Forms.TextBox tbxText;
        private System.Windows.Forms.TextBox tbxBeleg2;
        private System.Windows.Forms.TextBox tbxBetrag;
        private System.Windows.Forms.ComboBox cbxEA;
        private System.Windows.Forms.TabControl tabStandard;
        private System.Windows.Forms.Label lblHinweis;
        private System.Windows.Forms.Label lblHeader;
        private System.Windows.Forms.Label lblEALangSplitt;
        private System.Windows.Forms.Label lblEALang;
        private System.Windows.Forms.ComboBox cbxPlatzhalter;
        private System.Windows.Forms.ComboBox cbxPlatzhalterSplitt;
        private System.Windows.Forms.Label lblStdName;
        private System.Windows.Forms.TextBox tbxStdName;
        private System.Windows.Forms.TabPage tabFilter;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Button btnFiltern;
        private System.Windows.Forms.Button btnAlleAnzeigen;
        private System.Windows.Forms.ComboBox cbxZuwendungFilter;
        private System.Windows.Forms.TextBox tbxTextFilter;
        private System.Windows.Forms.TextBox tbxBeleg2Filter;
        private System.Windows.Forms.TextBox tbxBetragFilter;
        private System.Windows.Forms.ComboBox cbxEAFilter;
        private System.Windows.Forms.ComboBox cbxProjektFilter;
        private System.Windows.Forms.ComboBox cbxSteuerFilter;
        private System.Windows.Forms.ComboBox cbxBestandFilter;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.TextBox tbxSplitNameFilter;
    }
}
