namespace Kassenbuch
{
    partial class Booking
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
            this.clDatumSplitt = new System.Windows.Forms.MonthCalendar();
            this.tabBuchen = new System.Windows.Forms.TabControl();
            this.tabBuchenEinzel = new System.Windows.Forms.TabPage();
            this.cbxPlatzhalter = new System.Windows.Forms.ComboBox();
            this.lblEALang = new System.Windows.Forms.Label();
            this.clDatum = new System.Windows.Forms.MonthCalendar();
            this.tbxDatum = new System.Windows.Forms.TextBox();
            this.btnAdressen = new System.Windows.Forms.Button();
            this.btnVerwerfen = new System.Windows.Forms.Button();
            this.btnErfassen = new System.Windows.Forms.Button();
            this.cbxZuwendung = new System.Windows.Forms.ComboBox();
            this.tbxText = new System.Windows.Forms.TextBox();
            this.cbxEA = new System.Windows.Forms.ComboBox();
            this.tbxBeleg2 = new System.Windows.Forms.TextBox();
            this.tbxBeleg = new System.Windows.Forms.TextBox();
            this.cbxProjekt = new System.Windows.Forms.ComboBox();
            this.cbxSteuer = new System.Windows.Forms.ComboBox();
            this.cbxBestand = new System.Windows.Forms.ComboBox();
            this.tbxBetrag = new System.Windows.Forms.TextBox();
            this.ckbStandard = new System.Windows.Forms.CheckBox();
            this.lblProjekt = new System.Windows.Forms.Label();
            this.lblEA = new System.Windows.Forms.Label();
            this.lblText = new System.Windows.Forms.Label();
            this.lblBeleg2 = new System.Windows.Forms.Label();
            this.lblBeleg = new System.Windows.Forms.Label();
            this.lblSteuer = new System.Windows.Forms.Label();
            this.lblBetrag = new System.Windows.Forms.Label();
            this.lblZuwendung = new System.Windows.Forms.Label();
            this.lblBestand = new System.Windows.Forms.Label();
            this.lblDatum = new System.Windows.Forms.Label();
            this.TabBuchenSplitt = new System.Windows.Forms.TabPage();
            this.cbxPlatzhalterSplitt = new System.Windows.Forms.ComboBox();
            this.lblEALangSplitt = new System.Windows.Forms.Label();
            this.tbxDatumSplitt = new System.Windows.Forms.TextBox();
            this.btnAdressenSplitt = new System.Windows.Forms.Button();
            this.tbxRestSplitt = new System.Windows.Forms.TextBox();
            this.tbxGesamtBetragSplitt = new System.Windows.Forms.TextBox();
            this.lblRestSplitt = new System.Windows.Forms.Label();
            this.lblGesamtBetragSplitt = new System.Windows.Forms.Label();
            this.btnVerwerfenSplitt = new System.Windows.Forms.Button();
            this.btnHinzufügen = new System.Windows.Forms.Button();
            this.cbxZuwendungSplitt = new System.Windows.Forms.ComboBox();
            this.tbxTextSplitt = new System.Windows.Forms.TextBox();
            this.cbxEASplitt = new System.Windows.Forms.ComboBox();
            this.tbxBeleg2Splitt = new System.Windows.Forms.TextBox();
            this.tbxBelegSplitt = new System.Windows.Forms.TextBox();
            this.cbxProjektSplitt = new System.Windows.Forms.ComboBox();
            this.cbxSteuerSplitt = new System.Windows.Forms.ComboBox();
            this.cbxBestandSplitt = new System.Windows.Forms.ComboBox();
            this.tbxBetragSplitt = new System.Windows.Forms.TextBox();
            this.ckbStandardSplitt = new System.Windows.Forms.CheckBox();
            this.lblProjektSplitt = new System.Windows.Forms.Label();
            this.lblEASplitt = new System.Windows.Forms.Label();
            this.lblTextSplitt = new System.Windows.Forms.Label();
            this.lblBeleg2Splitt = new System.Windows.Forms.Label();
            this.lblBelegSplitt = new System.Windows.Forms.Label();
            this.lblSteuerSplitt = new System.Windows.Forms.Label();
            this.lblBetragSplitt = new System.Windows.Forms.Label();
            this.lblZuwendungSplitt = new System.Windows.Forms.Label();
            this.lblBestandSplitt = new System.Windows.Forms.Label();
            this.lblDatumSplit = new System.Windows.Forms.Label();
            this.TabBuchenFilter = new System.Windows.Forms.TabPage();
            this.clDatumFilter = new System.Windows.Forms.MonthCalendar();
            this.tbxDatumFilter = new System.Windows.Forms.TextBox();
            this.btnFiltern = new System.Windows.Forms.Button();
            this.btnAlleAnzeigen = new System.Windows.Forms.Button();
            this.cbxZuwendungFilter = new System.Windows.Forms.ComboBox();
            this.tbxTextFilter = new System.Windows.Forms.TextBox();
            this.cbxEAFilter = new System.Windows.Forms.ComboBox();
            this.tbxBeleg2Filter = new System.Windows.Forms.TextBox();
            this.tbxBelegFilter = new System.Windows.Forms.TextBox();
            this.cbxProjektFilter = new System.Windows.Forms.ComboBox();
            this.cbxSteuerFilter = new System.Windows.Forms.ComboBox();
            this.cbxBestandFilter = new System.Windows.Forms.ComboBox();
            this.tbxBetragFilter = new System.Windows.Forms.TextBox();
            this.lblProjektFilter = new System.Windows.Forms.Label();
            this.lblEAFilter = new System.Windows.Forms.Label();
            this.lblTextFilter = new System.Windows.Forms.Label();
            this.lblBeleg2Filter = new System.Windows.Forms.Label();
            this.lblBelegFilter = new System.Windows.Forms.Label();
            this.lblSteuerFilter = new System.Windows.Forms.Label();
            this.lblBetragFilter = new System.Windows.Forms.Label();
            this.lblZuwendungFilter = new System.Windows.Forms.Label();
            this.lblBestandFilter = new System.Windows.Forms.Label();
            this.lblDatumFilter = new System.Windows.Forms.Label();
            this.btnÖffnen = new System.Windows.Forms.Button();
            this.lblHinweis = new System.Windows.Forms.Label();
            this.dgvBuchen = new System.Windows.Forms.DataGridView();
            this.btnBuchen = new System.Windows.Forms.Button();
            this.label1 = new System.Windows.Forms.Label();
            this.lblHeader = new System.Windows.Forms.Label();
            this.tabBuchen.SuspendLayout();
            this.tabBuchenEinzel.SuspendLayout();
            this.TabBuchenSplitt.SuspendLayout();
            this.TabBuchenFilter.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvBuchen)).BeginInit();
            this.SuspendLayout();
            // 
            // clDatumSplitt
            // 
            this.clDatumSplitt.Location = new System.Drawing.Point(237, 17);
            this.clDatumSplitt.Name = "clDatumSplitt";
            this.clDatumSplitt.TabIndex = 2;
            this.clDatumSplitt.Visible = false;
            this.clDatumSplitt.DateSelected += new System.Windows.Forms.DateRangeEventHandler(this.clKalender_DateSelected);
            // 
            // tabBuchen
            // 
            this.tabBuchen.Controls.Add(this.tabBuchenEinzel);
            this.tabBuchen.Controls.Add(this.TabBuchenSplitt);
            this.tabBuchen.Controls.Add(this.TabBuchenFilter);
            this.tabBuchen.Location = new System.Drawing.Point(17, 96);
            this.tabBuchen.Name = "tabBuchen";
            this.tabBuchen.SelectedIndex = 0;
            this.tabBuchen.Size = new System.Drawing.Size(704, 305);
            this.tabBuchen.TabIndex = 19;
            this.tabBuchen.Deselecting += new System.Windows.Forms.TabControlCancelEventHandler(this.tabBuchen_Deselecting);
            this.tabBuchen.SelectedIndexChanged += new System.EventHandler(this.Tab_SelectedIndexChanged);
            // 
            // tabBuchenEinzel
            // 
            this.tabBuchenEinzel.BackColor = System.Drawing.Color.White;
            this.tabBuchenEinzel.Controls.Add(this.cbxPlatzhalter);
            this.tabBuchenEinzel.Controls.Add(this.lblEALang);
            this.tabBuchenEinzel.Controls.Add(this.clDatum);
            this.tabBuchenEinzel.Controls.Add(this.tbxDatum);
            this.tabBuchenEinzel.Controls.Add(this.btnAdressen);
            this.tabBuchenEinzel.Controls.Add(this.btnVerwerfen);
            this.tabBuchenEinzel.Controls.Add(this.btnErfassen);
            this.tabBuchenEinzel.Controls.Add(this.cbxZuwendung);
            this.tabBuchenEinzel.Controls.Add(this.tbxText);
            this.tabBuchenEinzel.Controls.Add(this.cbxEA);
            this.tabBuchenEinzel.Controls.Add(this.tbxBeleg2);
            this.tabBuchenEinzel.Controls.Add(this.tbxBeleg);
            this.tabBuchenEinzel.Controls.Add(this.cbxProjekt);
            this.tabBuchenEinzel.Controls.Add(this.cbxSteuer);
            this.tabBuchenEinzel.Controls.Add(this.cbxBestand);
            this.tabBuchenEinzel.Controls.Add(this.tbxBetrag);
            this.tabBuchenEinzel.Controls.Add(this.ckbStandard);
            this.tabBuchenEinzel.Controls.Add(this.lblProjekt);
            this.tabBuchenEinzel.Controls.Add(this.lblEA);
            this.tabBuchenEinzel.Controls.Add(this.lblText);
            this.tabBuchenEinzel.Controls.Add(this.lblBeleg2);
            this.tabBuchenEinzel.Controls.Add(this.lblBeleg);
            this.tabBuchenEinzel.Controls.Add(this.lblSteuer);
            this.tabBuchenEinzel.Controls.Add(this.lblBetrag);
            this.tabBuchenEinzel.Controls.Add(this.lblZuwendung);
            this.tabBuchenEinzel.Controls.Add(this.lblBestand);
            this.tabBuchenEinzel.Controls.Add(this.lblDatum);
            this.tabBuchenEinzel.Location = new System.Drawing.Point(4, 22);
            this.tabBuchenEinzel.Name = "tabBuchenEinzel";
            this.tabBuchenEinzel.Padding = new System.Windows.Forms.Padding(3);
            this.tabBuchenEinzel.Size = new System.Drawing.Size(696, 279);
            this.tabBuchenEinzel.TabIndex = 0;
            this.tabBuchenEinzel.Text = "Einzelbuchung";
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
            this.cbxPlatzhalter.Location = new System.Drawing.Point(546, 81);
            this.cbxPlatzhalter.Name = "cbxPlatzhalter";
            this.cbxPlatzhalter.Size = new System.Drawing.Size(144, 21);
            this.cbxPlatzhalter.TabIndex = 16;
            this.cbxPlatzhalter.DropDownClosed += new System.EventHandler(this.cbxPlatzhalter_DropDownClosed);
            // 
            // lblEALang
            // 
            this.lblEALang.AutoSize = true;
            this.lblEALang.Location = new System.Drawing.Point(444, 56);
            this.lblEALang.Name = "lblEALang";
            this.lblEALang.Size = new System.Drawing.Size(0, 13);
            this.lblEALang.TabIndex = 17;
            // 
            // clDatum
            // 
            this.clDatum.Location = new System.Drawing.Point(193, 27);
            this.clDatum.Name = "clDatum";
            this.clDatum.TabIndex = 2;
            this.clDatum.Visible = false;
            this.clDatum.DateSelected += new System.Windows.Forms.DateRangeEventHandler(this.clKalender_DateSelected);
            // 
            // tbxDatum
            // 
            this.tbxDatum.Location = new System.Drawing.Point(93, 27);
            this.tbxDatum.Name = "tbxDatum";
            this.tbxDatum.Size = new System.Drawing.Size(100, 20);
            this.tbxDatum.TabIndex = 1;
            this.tbxDatum.DoubleClick += new System.EventHandler(this.Datum_DoubleClick);
            this.tbxDatum.Click += new System.EventHandler(this.Datum_Click);
            this.tbxDatum.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Datum_KeyDown);
            this.tbxDatum.Leave += new System.EventHandler(this.Datum_Leave);
            // 
            // btnAdressen
            // 
            this.btnAdressen.Location = new System.Drawing.Point(188, 233);
            this.btnAdressen.Name = "btnAdressen";
            this.btnAdressen.Size = new System.Drawing.Size(85, 40);
            this.btnAdressen.TabIndex = 15;
            this.btnAdressen.Text = "Adresse hinzufügen*";
            this.btnAdressen.UseVisualStyleBackColor = true;
            this.btnAdressen.Visible = false;
            this.btnAdressen.Click += new System.EventHandler(this.btnAdressen_Click);
            // 
            // btnVerwerfen
            // 
            this.btnVerwerfen.Location = new System.Drawing.Point(97, 233);
            this.btnVerwerfen.Name = "btnVerwerfen";
            this.btnVerwerfen.Size = new System.Drawing.Size(85, 40);
            this.btnVerwerfen.TabIndex = 14;
            this.btnVerwerfen.Text = "Verwerfen";
            this.btnVerwerfen.UseVisualStyleBackColor = true;
            this.btnVerwerfen.Click += new System.EventHandler(this.btnVerwerfen_Click);
            // 
            // btnErfassen
            // 
            this.btnErfassen.Location = new System.Drawing.Point(6, 233);
            this.btnErfassen.Name = "btnErfassen";
            this.btnErfassen.Size = new System.Drawing.Size(85, 40);
            this.btnErfassen.TabIndex = 13;
            this.btnErfassen.Text = "Erfassen";
            this.btnErfassen.UseVisualStyleBackColor = true;
            this.btnErfassen.Click += new System.EventHandler(this.btnErfassen_Click);
            // 
            // cbxZuwendung
            // 
            this.cbxZuwendung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxZuwendung.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxZuwendung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxZuwendung.DropDownWidth = 250;
            this.cbxZuwendung.FormattingEnabled = true;
            this.cbxZuwendung.Items.AddRange(new object[] {
            "Mandatsträgerbeitrag"});
            this.cbxZuwendung.Location = new System.Drawing.Point(93, 81);
            this.cbxZuwendung.Name = "cbxZuwendung";
            this.cbxZuwendung.Size = new System.Drawing.Size(100, 21);
            this.cbxZuwendung.TabIndex = 7;
            // 
            // tbxText
            // 
            this.tbxText.Location = new System.Drawing.Point(338, 80);
            this.tbxText.Multiline = true;
            this.tbxText.Name = "tbxText";
            this.tbxText.Size = new System.Drawing.Size(202, 22);
            this.tbxText.TabIndex = 8;
            this.tbxText.WordWrap = false;
            this.tbxText.Leave += new System.EventHandler(this.tbxText_Leave);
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
            this.cbxEA.Location = new System.Drawing.Point(338, 53);
            this.cbxEA.Name = "cbxEA";
            this.cbxEA.Size = new System.Drawing.Size(100, 21);
            this.cbxEA.TabIndex = 6;
            this.cbxEA.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxEA.DropDownClosed += new System.EventHandler(this.DataSource_EANr);
            this.cbxEA.DropDown += new System.EventHandler(this.DataSource_EA);
            // 
            // tbxBeleg2
            // 
            this.tbxBeleg2.Location = new System.Drawing.Point(511, 27);
            this.tbxBeleg2.Name = "tbxBeleg2";
            this.tbxBeleg2.Size = new System.Drawing.Size(100, 20);
            this.tbxBeleg2.TabIndex = 4;
            this.tbxBeleg2.Leave += new System.EventHandler(this.tbxBeleg2Splitt_Leave);
            // 
            // tbxBeleg
            // 
            this.tbxBeleg.ForeColor = System.Drawing.SystemColors.WindowText;
            this.tbxBeleg.Location = new System.Drawing.Point(338, 27);
            this.tbxBeleg.Name = "tbxBeleg";
            this.tbxBeleg.Size = new System.Drawing.Size(100, 20);
            this.tbxBeleg.TabIndex = 3;
            this.tbxBeleg.Leave += new System.EventHandler(this.Leave_Beleg);
            // 
            // cbxProjekt
            // 
            this.cbxProjekt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxProjekt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxProjekt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxProjekt.DropDownWidth = 250;
            this.cbxProjekt.FormattingEnabled = true;
            this.cbxProjekt.Location = new System.Drawing.Point(93, 161);
            this.cbxProjekt.Name = "cbxProjekt";
            this.cbxProjekt.Size = new System.Drawing.Size(100, 21);
            this.cbxProjekt.TabIndex = 11;
            // 
            // cbxSteuer
            // 
            this.cbxSteuer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxSteuer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxSteuer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxSteuer.FormattingEnabled = true;
            this.cbxSteuer.Location = new System.Drawing.Point(93, 134);
            this.cbxSteuer.Name = "cbxSteuer";
            this.cbxSteuer.Size = new System.Drawing.Size(100, 21);
            this.cbxSteuer.TabIndex = 10;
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
            this.cbxBestand.Location = new System.Drawing.Point(93, 54);
            this.cbxBestand.Name = "cbxBestand";
            this.cbxBestand.Size = new System.Drawing.Size(100, 21);
            this.cbxBestand.TabIndex = 5;
            this.cbxBestand.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxBestand.DropDownClosed += new System.EventHandler(this.DataSource_BestandNr);
            this.cbxBestand.DropDown += new System.EventHandler(this.DataSource_Bestand);
            // 
            // tbxBetrag
            // 
            this.tbxBetrag.Location = new System.Drawing.Point(93, 108);
            this.tbxBetrag.Name = "tbxBetrag";
            this.tbxBetrag.Size = new System.Drawing.Size(100, 20);
            this.tbxBetrag.TabIndex = 9;
            // 
            // ckbStandard
            // 
            this.ckbStandard.AutoSize = true;
            this.ckbStandard.Location = new System.Drawing.Point(514, 160);
            this.ckbStandard.Name = "ckbStandard";
            this.ckbStandard.Size = new System.Drawing.Size(135, 17);
            this.ckbStandard.TabIndex = 12;
            this.ckbStandard.Text = "Als Standard speichern";
            this.ckbStandard.UseVisualStyleBackColor = true;
            // 
            // lblProjekt
            // 
            this.lblProjekt.AutoSize = true;
            this.lblProjekt.Location = new System.Drawing.Point(3, 164);
            this.lblProjekt.Name = "lblProjekt";
            this.lblProjekt.Size = new System.Drawing.Size(43, 13);
            this.lblProjekt.TabIndex = 9;
            this.lblProjekt.Text = "Projekt:";
            // 
            // lblEA
            // 
            this.lblEA.AutoSize = true;
            this.lblEA.Location = new System.Drawing.Point(202, 57);
            this.lblEA.Name = "lblEA";
            this.lblEA.Size = new System.Drawing.Size(134, 13);
            this.lblEA.TabIndex = 8;
            this.lblEA.Text = "E/A- oder Bestandskonto:*";
            // 
            // lblText
            // 
            this.lblText.AutoSize = true;
            this.lblText.Location = new System.Drawing.Point(202, 83);
            this.lblText.Name = "lblText";
            this.lblText.Size = new System.Drawing.Size(79, 13);
            this.lblText.TabIndex = 7;
            this.lblText.Text = "Buchungstext:*";
            // 
            // lblBeleg2
            // 
            this.lblBeleg2.AutoSize = true;
            this.lblBeleg2.Location = new System.Drawing.Point(444, 30);
            this.lblBeleg2.Name = "lblBeleg2";
            this.lblBeleg2.Size = new System.Drawing.Size(58, 13);
            this.lblBeleg2.TabIndex = 6;
            this.lblBeleg2.Text = "Belegnr. 2:";
            // 
            // lblBeleg
            // 
            this.lblBeleg.AutoSize = true;
            this.lblBeleg.Location = new System.Drawing.Point(202, 30);
            this.lblBeleg.Name = "lblBeleg";
            this.lblBeleg.Size = new System.Drawing.Size(53, 13);
            this.lblBeleg.TabIndex = 5;
            this.lblBeleg.Text = "Belegnr.:*";
            // 
            // lblSteuer
            // 
            this.lblSteuer.AutoSize = true;
            this.lblSteuer.Location = new System.Drawing.Point(3, 138);
            this.lblSteuer.Name = "lblSteuer";
            this.lblSteuer.Size = new System.Drawing.Size(41, 13);
            this.lblSteuer.TabIndex = 4;
            this.lblSteuer.Text = "Steuer:";
            // 
            // lblBetrag
            // 
            this.lblBetrag.AutoSize = true;
            this.lblBetrag.Location = new System.Drawing.Point(3, 111);
            this.lblBetrag.Name = "lblBetrag";
            this.lblBetrag.Size = new System.Drawing.Size(45, 13);
            this.lblBetrag.TabIndex = 3;
            this.lblBetrag.Text = "Betrag:*";
            // 
            // lblZuwendung
            // 
            this.lblZuwendung.AutoSize = true;
            this.lblZuwendung.Location = new System.Drawing.Point(3, 84);
            this.lblZuwendung.Name = "lblZuwendung";
            this.lblZuwendung.Size = new System.Drawing.Size(84, 13);
            this.lblZuwendung.TabIndex = 2;
            this.lblZuwendung.Text = "Zuwendungsart:";
            // 
            // lblBestand
            // 
            this.lblBestand.AutoSize = true;
            this.lblBestand.Location = new System.Drawing.Point(3, 57);
            this.lblBestand.Name = "lblBestand";
            this.lblBestand.Size = new System.Drawing.Size(85, 13);
            this.lblBestand.TabIndex = 1;
            this.lblBestand.Text = "Bestandskonto:*";
            // 
            // lblDatum
            // 
            this.lblDatum.AutoSize = true;
            this.lblDatum.Location = new System.Drawing.Point(3, 30);
            this.lblDatum.Name = "lblDatum";
            this.lblDatum.Size = new System.Drawing.Size(45, 13);
            this.lblDatum.TabIndex = 0;
            this.lblDatum.Text = "Datum:*";
            // 
            // TabBuchenSplitt
            // 
            this.TabBuchenSplitt.BackColor = System.Drawing.Color.White;
            this.TabBuchenSplitt.Controls.Add(this.cbxPlatzhalterSplitt);
            this.TabBuchenSplitt.Controls.Add(this.lblEALangSplitt);
            this.TabBuchenSplitt.Controls.Add(this.clDatumSplitt);
            this.TabBuchenSplitt.Controls.Add(this.tbxDatumSplitt);
            this.TabBuchenSplitt.Controls.Add(this.btnAdressenSplitt);
            this.TabBuchenSplitt.Controls.Add(this.tbxRestSplitt);
            this.TabBuchenSplitt.Controls.Add(this.tbxGesamtBetragSplitt);
            this.TabBuchenSplitt.Controls.Add(this.lblRestSplitt);
            this.TabBuchenSplitt.Controls.Add(this.lblGesamtBetragSplitt);
            this.TabBuchenSplitt.Controls.Add(this.btnVerwerfenSplitt);
            this.TabBuchenSplitt.Controls.Add(this.btnHinzufügen);
            this.TabBuchenSplitt.Controls.Add(this.cbxZuwendungSplitt);
            this.TabBuchenSplitt.Controls.Add(this.tbxTextSplitt);
            this.TabBuchenSplitt.Controls.Add(this.cbxEASplitt);
            this.TabBuchenSplitt.Controls.Add(this.tbxBeleg2Splitt);
            this.TabBuchenSplitt.Controls.Add(this.tbxBelegSplitt);
            this.TabBuchenSplitt.Controls.Add(this.cbxProjektSplitt);
            this.TabBuchenSplitt.Controls.Add(this.cbxSteuerSplitt);
            this.TabBuchenSplitt.Controls.Add(this.cbxBestandSplitt);
            this.TabBuchenSplitt.Controls.Add(this.tbxBetragSplitt);
            this.TabBuchenSplitt.Controls.Add(this.ckbStandardSplitt);
            this.TabBuchenSplitt.Controls.Add(this.lblProjektSplitt);
            this.TabBuchenSplitt.Controls.Add(this.lblEASplitt);
            this.TabBuchenSplitt.Controls.Add(this.lblTextSplitt);
            this.TabBuchenSplitt.Controls.Add(this.lblBeleg2Splitt);
            this.TabBuchenSplitt.Controls.Add(this.lblBelegSplitt);
            this.TabBuchenSplitt.Controls.Add(this.lblSteuerSplitt);
            this.TabBuchenSplitt.Controls.Add(this.lblBetragSplitt);
            this.TabBuchenSplitt.Controls.Add(this.lblZuwendungSplitt);
            this.TabBuchenSplitt.Controls.Add(this.lblBestandSplitt);
            this.TabBuchenSplitt.Controls.Add(this.lblDatumSplit);
            this.TabBuchenSplitt.Location = new System.Drawing.Point(4, 22);
            this.TabBuchenSplitt.Name = "TabBuchenSplitt";
            this.TabBuchenSplitt.Padding = new System.Windows.Forms.Padding(3);
            this.TabBuchenSplitt.Size = new System.Drawing.Size(696, 279);
            this.TabBuchenSplitt.TabIndex = 1;
            this.TabBuchenSplitt.Text = "Splittbuchung";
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
            this.cbxPlatzhalterSplitt.Location = new System.Drawing.Point(555, 116);
            this.cbxPlatzhalterSplitt.Name = "cbxPlatzhalterSplitt";
            this.cbxPlatzhalterSplitt.Size = new System.Drawing.Size(138, 21);
            this.cbxPlatzhalterSplitt.TabIndex = 51;
            this.cbxPlatzhalterSplitt.DropDownClosed += new System.EventHandler(this.cbxPlatzhalter_DropDownClosed);
            // 
            // lblEALangSplitt
            // 
            this.lblEALangSplitt.AutoSize = true;
            this.lblEALangSplitt.Location = new System.Drawing.Point(247, 95);
            this.lblEALangSplitt.Name = "lblEALangSplitt";
            this.lblEALangSplitt.Size = new System.Drawing.Size(0, 13);
            this.lblEALangSplitt.TabIndex = 45;
            // 
            // tbxDatumSplitt
            // 
            this.tbxDatumSplitt.Location = new System.Drawing.Point(138, 17);
            this.tbxDatumSplitt.Name = "tbxDatumSplitt";
            this.tbxDatumSplitt.Size = new System.Drawing.Size(100, 20);
            this.tbxDatumSplitt.TabIndex = 1;
            this.tbxDatumSplitt.DoubleClick += new System.EventHandler(this.Datum_DoubleClick);
            this.tbxDatumSplitt.Click += new System.EventHandler(this.Datum_Click);
            this.tbxDatumSplitt.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Datum_KeyDown);
            this.tbxDatumSplitt.Leave += new System.EventHandler(this.Datum_Leave);
            // 
            // btnAdressenSplitt
            // 
            this.btnAdressenSplitt.Location = new System.Drawing.Point(188, 233);
            this.btnAdressenSplitt.Name = "btnAdressenSplitt";
            this.btnAdressenSplitt.Size = new System.Drawing.Size(85, 40);
            this.btnAdressenSplitt.TabIndex = 16;
            this.btnAdressenSplitt.Text = "Adresse hinzufügen*";
            this.btnAdressenSplitt.UseVisualStyleBackColor = true;
            this.btnAdressenSplitt.Click += new System.EventHandler(this.btnAdressen_Click);
            // 
            // tbxRestSplitt
            // 
            this.tbxRestSplitt.Location = new System.Drawing.Point(517, 42);
            this.tbxRestSplitt.Name = "tbxRestSplitt";
            this.tbxRestSplitt.ReadOnly = true;
            this.tbxRestSplitt.Size = new System.Drawing.Size(100, 20);
            this.tbxRestSplitt.TabIndex = 17;
            // 
            // tbxGesamtBetragSplitt
            // 
            this.tbxGesamtBetragSplitt.Location = new System.Drawing.Point(347, 42);
            this.tbxGesamtBetragSplitt.Name = "tbxGesamtBetragSplitt";
            this.tbxGesamtBetragSplitt.Size = new System.Drawing.Size(100, 20);
            this.tbxGesamtBetragSplitt.TabIndex = 6;
            this.tbxGesamtBetragSplitt.Leave += new System.EventHandler(this.tbxGesamtBetragSplitt_Leave);
            // 
            // lblRestSplitt
            // 
            this.lblRestSplitt.AutoSize = true;
            this.lblRestSplitt.Location = new System.Drawing.Point(453, 45);
            this.lblRestSplitt.Name = "lblRestSplitt";
            this.lblRestSplitt.Size = new System.Drawing.Size(62, 13);
            this.lblRestSplitt.TabIndex = 38;
            this.lblRestSplitt.Text = "Restbetrag:";
            // 
            // lblGesamtBetragSplitt
            // 
            this.lblGesamtBetragSplitt.AutoSize = true;
            this.lblGesamtBetragSplitt.Location = new System.Drawing.Point(247, 45);
            this.lblGesamtBetragSplitt.Name = "lblGesamtBetragSplitt";
            this.lblGesamtBetragSplitt.Size = new System.Drawing.Size(80, 13);
            this.lblGesamtBetragSplitt.TabIndex = 37;
            this.lblGesamtBetragSplitt.Text = "Gesamtbetrag:*";
            // 
            // btnVerwerfenSplitt
            // 
            this.btnVerwerfenSplitt.Location = new System.Drawing.Point(97, 233);
            this.btnVerwerfenSplitt.Name = "btnVerwerfenSplitt";
            this.btnVerwerfenSplitt.Size = new System.Drawing.Size(85, 40);
            this.btnVerwerfenSplitt.TabIndex = 15;
            this.btnVerwerfenSplitt.Text = "Verwerfen";
            this.btnVerwerfenSplitt.UseVisualStyleBackColor = true;
            this.btnVerwerfenSplitt.Click += new System.EventHandler(this.btnVerwerfenSplitt_Click);
            // 
            // btnHinzufügen
            // 
            this.btnHinzufügen.Location = new System.Drawing.Point(6, 233);
            this.btnHinzufügen.Name = "btnHinzufügen";
            this.btnHinzufügen.Size = new System.Drawing.Size(85, 40);
            this.btnHinzufügen.TabIndex = 14;
            this.btnHinzufügen.Text = "Erfassen";
            this.btnHinzufügen.UseVisualStyleBackColor = true;
            this.btnHinzufügen.Click += new System.EventHandler(this.btnHinzufügen_Click);
            // 
            // cbxZuwendungSplitt
            // 
            this.cbxZuwendungSplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxZuwendungSplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxZuwendungSplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxZuwendungSplitt.DropDownWidth = 250;
            this.cbxZuwendungSplitt.FormattingEnabled = true;
            this.cbxZuwendungSplitt.Items.AddRange(new object[] {
            "Mandatsträgerbeitrag"});
            this.cbxZuwendungSplitt.Location = new System.Drawing.Point(138, 119);
            this.cbxZuwendungSplitt.Name = "cbxZuwendungSplitt";
            this.cbxZuwendungSplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxZuwendungSplitt.TabIndex = 8;
            // 
            // tbxTextSplitt
            // 
            this.tbxTextSplitt.Location = new System.Drawing.Point(349, 116);
            this.tbxTextSplitt.Multiline = true;
            this.tbxTextSplitt.Name = "tbxTextSplitt";
            this.tbxTextSplitt.Size = new System.Drawing.Size(200, 21);
            this.tbxTextSplitt.TabIndex = 9;
            this.tbxTextSplitt.WordWrap = false;
            this.tbxTextSplitt.Leave += new System.EventHandler(this.tbxText_Leave);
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
            this.cbxEASplitt.Location = new System.Drawing.Point(138, 92);
            this.cbxEASplitt.Name = "cbxEASplitt";
            this.cbxEASplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxEASplitt.TabIndex = 7;
            this.cbxEASplitt.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxEASplitt.DropDownClosed += new System.EventHandler(this.DataSource_EANr);
            this.cbxEASplitt.DropDown += new System.EventHandler(this.DataSource_EA);
            // 
            // tbxBeleg2Splitt
            // 
            this.tbxBeleg2Splitt.Location = new System.Drawing.Point(517, 17);
            this.tbxBeleg2Splitt.Name = "tbxBeleg2Splitt";
            this.tbxBeleg2Splitt.Size = new System.Drawing.Size(100, 20);
            this.tbxBeleg2Splitt.TabIndex = 4;
            // 
            // tbxBelegSplitt
            // 
            this.tbxBelegSplitt.Location = new System.Drawing.Point(347, 17);
            this.tbxBelegSplitt.Name = "tbxBelegSplitt";
            this.tbxBelegSplitt.Size = new System.Drawing.Size(100, 20);
            this.tbxBelegSplitt.TabIndex = 3;
            this.tbxBelegSplitt.Leave += new System.EventHandler(this.Leave_Beleg);
            // 
            // cbxProjektSplitt
            // 
            this.cbxProjektSplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxProjektSplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxProjektSplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxProjektSplitt.DropDownWidth = 250;
            this.cbxProjektSplitt.FormattingEnabled = true;
            this.cbxProjektSplitt.Location = new System.Drawing.Point(138, 199);
            this.cbxProjektSplitt.Name = "cbxProjektSplitt";
            this.cbxProjektSplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxProjektSplitt.TabIndex = 12;
            // 
            // cbxSteuerSplitt
            // 
            this.cbxSteuerSplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxSteuerSplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxSteuerSplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxSteuerSplitt.FormattingEnabled = true;
            this.cbxSteuerSplitt.Location = new System.Drawing.Point(138, 172);
            this.cbxSteuerSplitt.Name = "cbxSteuerSplitt";
            this.cbxSteuerSplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxSteuerSplitt.TabIndex = 11;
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
            this.cbxBestandSplitt.Location = new System.Drawing.Point(138, 43);
            this.cbxBestandSplitt.Name = "cbxBestandSplitt";
            this.cbxBestandSplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxBestandSplitt.TabIndex = 5;
            this.cbxBestandSplitt.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxBestandSplitt.DropDownClosed += new System.EventHandler(this.DataSource_BestandNr);
            this.cbxBestandSplitt.DropDown += new System.EventHandler(this.DataSource_Bestand);
            // 
            // tbxBetragSplitt
            // 
            this.tbxBetragSplitt.Location = new System.Drawing.Point(138, 146);
            this.tbxBetragSplitt.Name = "tbxBetragSplitt";
            this.tbxBetragSplitt.Size = new System.Drawing.Size(100, 20);
            this.tbxBetragSplitt.TabIndex = 10;
            // 
            // ckbStandardSplitt
            // 
            this.ckbStandardSplitt.AutoSize = true;
            this.ckbStandardSplitt.Location = new System.Drawing.Point(440, 161);
            this.ckbStandardSplitt.Name = "ckbStandardSplitt";
            this.ckbStandardSplitt.Size = new System.Drawing.Size(156, 17);
            this.ckbStandardSplitt.TabIndex = 13;
            this.ckbStandardSplitt.Text = "Als Standardsplitt speichern";
            this.ckbStandardSplitt.UseVisualStyleBackColor = true;
            // 
            // lblProjektSplitt
            // 
            this.lblProjektSplitt.AutoSize = true;
            this.lblProjektSplitt.Location = new System.Drawing.Point(2, 199);
            this.lblProjektSplitt.Name = "lblProjektSplitt";
            this.lblProjektSplitt.Size = new System.Drawing.Size(43, 13);
            this.lblProjektSplitt.TabIndex = 31;
            this.lblProjektSplitt.Text = "Projekt:";
            // 
            // lblEASplitt
            // 
            this.lblEASplitt.AutoSize = true;
            this.lblEASplitt.Location = new System.Drawing.Point(2, 92);
            this.lblEASplitt.Name = "lblEASplitt";
            this.lblEASplitt.Size = new System.Drawing.Size(134, 13);
            this.lblEASplitt.TabIndex = 30;
            this.lblEASplitt.Text = "E/A- oder Bestandskonto:*";
            // 
            // lblTextSplitt
            // 
            this.lblTextSplitt.AutoSize = true;
            this.lblTextSplitt.Location = new System.Drawing.Point(247, 119);
            this.lblTextSplitt.Name = "lblTextSplitt";
            this.lblTextSplitt.Size = new System.Drawing.Size(79, 13);
            this.lblTextSplitt.TabIndex = 27;
            this.lblTextSplitt.Text = "Buchungstext:*";
            // 
            // lblBeleg2Splitt
            // 
            this.lblBeleg2Splitt.AutoSize = true;
            this.lblBeleg2Splitt.Location = new System.Drawing.Point(453, 20);
            this.lblBeleg2Splitt.Name = "lblBeleg2Splitt";
            this.lblBeleg2Splitt.Size = new System.Drawing.Size(58, 13);
            this.lblBeleg2Splitt.TabIndex = 25;
            this.lblBeleg2Splitt.Text = "Belegnr. 2:";
            // 
            // lblBelegSplitt
            // 
            this.lblBelegSplitt.AutoSize = true;
            this.lblBelegSplitt.Location = new System.Drawing.Point(247, 20);
            this.lblBelegSplitt.Name = "lblBelegSplitt";
            this.lblBelegSplitt.Size = new System.Drawing.Size(53, 13);
            this.lblBelegSplitt.TabIndex = 23;
            this.lblBelegSplitt.Text = "Belegnr.:*";
            // 
            // lblSteuerSplitt
            // 
            this.lblSteuerSplitt.AutoSize = true;
            this.lblSteuerSplitt.Location = new System.Drawing.Point(2, 172);
            this.lblSteuerSplitt.Name = "lblSteuerSplitt";
            this.lblSteuerSplitt.Size = new System.Drawing.Size(65, 13);
            this.lblSteuerSplitt.TabIndex = 22;
            this.lblSteuerSplitt.Text = "Steuercode:";
            // 
            // lblBetragSplitt
            // 
            this.lblBetragSplitt.AutoSize = true;
            this.lblBetragSplitt.Location = new System.Drawing.Point(2, 146);
            this.lblBetragSplitt.Name = "lblBetragSplitt";
            this.lblBetragSplitt.Size = new System.Drawing.Size(45, 13);
            this.lblBetragSplitt.TabIndex = 20;
            this.lblBetragSplitt.Text = "Betrag:*";
            // 
            // lblZuwendungSplitt
            // 
            this.lblZuwendungSplitt.AutoSize = true;
            this.lblZuwendungSplitt.Location = new System.Drawing.Point(2, 119);
            this.lblZuwendungSplitt.Name = "lblZuwendungSplitt";
            this.lblZuwendungSplitt.Size = new System.Drawing.Size(84, 13);
            this.lblZuwendungSplitt.TabIndex = 18;
            this.lblZuwendungSplitt.Text = "Zuwendungsart:";
            // 
            // lblBestandSplitt
            // 
            this.lblBestandSplitt.AutoSize = true;
            this.lblBestandSplitt.Location = new System.Drawing.Point(2, 45);
            this.lblBestandSplitt.Name = "lblBestandSplitt";
            this.lblBestandSplitt.Size = new System.Drawing.Size(85, 13);
            this.lblBestandSplitt.TabIndex = 16;
            this.lblBestandSplitt.Text = "Bestandskonto:*";
            // 
            // lblDatumSplit
            // 
            this.lblDatumSplit.AutoSize = true;
            this.lblDatumSplit.Location = new System.Drawing.Point(2, 20);
            this.lblDatumSplit.Name = "lblDatumSplit";
            this.lblDatumSplit.Size = new System.Drawing.Size(45, 13);
            this.lblDatumSplit.TabIndex = 14;
            this.lblDatumSplit.Text = "Datum:*";
            // 
            // TabBuchenFilter
            // 
            this.TabBuchenFilter.BackColor = System.Drawing.Color.White;
            this.TabBuchenFilter.Controls.Add(this.clDatumFilter);
            this.TabBuchenFilter.Controls.Add(this.tbxDatumFilter);
            this.TabBuchenFilter.Controls.Add(this.btnFiltern);
            this.TabBuchenFilter.Controls.Add(this.btnAlleAnzeigen);
            this.TabBuchenFilter.Controls.Add(this.cbxZuwendungFilter);
            this.TabBuchenFilter.Controls.Add(this.tbxTextFilter);
            this.TabBuchenFilter.Controls.Add(this.cbxEAFilter);
            this.TabBuchenFilter.Controls.Add(this.tbxBeleg2Filter);
            this.TabBuchenFilter.Controls.Add(this.tbxBelegFilter);
            this.TabBuchenFilter.Controls.Add(this.cbxProjektFilter);
            this.TabBuchenFilter.Controls.Add(this.cbxSteuerFilter);
            this.TabBuchenFilter.Controls.Add(this.cbxBestandFilter);
            this.TabBuchenFilter.Controls.Add(this.tbxBetragFilter);
            this.TabBuchenFilter.Controls.Add(this.lblProjektFilter);
            this.TabBuchenFilter.Controls.Add(this.lblEAFilter);
            this.TabBuchenFilter.Controls.Add(this.lblTextFilter);
            this.TabBuchenFilter.Controls.Add(this.lblBeleg2Filter);
            this.TabBuchenFilter.Controls.Add(this.lblBelegFilter);
            this.TabBuchenFilter.Controls.Add(this.lblSteuerFilter);
            this.TabBuchenFilter.Controls.Add(this.lblBetragFilter);
            this.TabBuchenFilter.Controls.Add(this.lblZuwendungFilter);
            this.TabBuchenFilter.Controls.Add(this.lblBestandFilter);
            this.TabBuchenFilter.Controls.Add(this.lblDatumFilter);
            this.TabBuchenFilter.Location = new System.Drawing.Point(4, 22);
            this.TabBuchenFilter.Name = "TabBuchenFilter";
            this.TabBuchenFilter.Padding = new System.Windows.Forms.Padding(3);
            this.TabBuchenFilter.Size = new System.Drawing.Size(696, 279);
            this.TabBuchenFilter.TabIndex = 2;
            this.TabBuchenFilter.Text = "Suchen";
            // 
            // clDatumFilter
            // 
            this.clDatumFilter.Location = new System.Drawing.Point(190, 27);
            this.clDatumFilter.Name = "clDatumFilter";
            this.clDatumFilter.TabIndex = 2;
            this.clDatumFilter.Visible = false;
            this.clDatumFilter.DateSelected += new System.Windows.Forms.DateRangeEventHandler(this.clKalender_DateSelected);
            // 
            // tbxDatumFilter
            // 
            this.tbxDatumFilter.Location = new System.Drawing.Point(93, 27);
            this.tbxDatumFilter.Name = "tbxDatumFilter";
            this.tbxDatumFilter.Size = new System.Drawing.Size(100, 20);
            this.tbxDatumFilter.TabIndex = 1;
            this.tbxDatumFilter.DoubleClick += new System.EventHandler(this.Datum_DoubleClick);
            this.tbxDatumFilter.Click += new System.EventHandler(this.Datum_Click);
            this.tbxDatumFilter.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Datum_KeyDown);
            this.tbxDatumFilter.Leave += new System.EventHandler(this.Datum_Leave);
            // 
            // btnFiltern
            // 
            this.btnFiltern.Location = new System.Drawing.Point(6, 233);
            this.btnFiltern.Name = "btnFiltern";
            this.btnFiltern.Size = new System.Drawing.Size(85, 40);
            this.btnFiltern.TabIndex = 12;
            this.btnFiltern.Text = "Suchen";
            this.btnFiltern.UseVisualStyleBackColor = true;
            this.btnFiltern.Click += new System.EventHandler(this.btnFiltern_Click);
            // 
            // btnAlleAnzeigen
            // 
            this.btnAlleAnzeigen.Location = new System.Drawing.Point(97, 233);
            this.btnAlleAnzeigen.Name = "btnAlleAnzeigen";
            this.btnAlleAnzeigen.Size = new System.Drawing.Size(85, 40);
            this.btnAlleAnzeigen.TabIndex = 13;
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
            this.cbxZuwendungFilter.FormattingEnabled = true;
            this.cbxZuwendungFilter.Items.AddRange(new object[] {
            "Mandatsträgerbeitrag"});
            this.cbxZuwendungFilter.Location = new System.Drawing.Point(93, 80);
            this.cbxZuwendungFilter.Name = "cbxZuwendungFilter";
            this.cbxZuwendungFilter.Size = new System.Drawing.Size(100, 21);
            this.cbxZuwendungFilter.TabIndex = 7;
            // 
            // tbxTextFilter
            // 
            this.tbxTextFilter.Location = new System.Drawing.Point(338, 80);
            this.tbxTextFilter.Multiline = true;
            this.tbxTextFilter.Name = "tbxTextFilter";
            this.tbxTextFilter.Size = new System.Drawing.Size(270, 22);
            this.tbxTextFilter.TabIndex = 8;
            this.tbxTextFilter.WordWrap = false;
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
            this.cbxEAFilter.Location = new System.Drawing.Point(338, 53);
            this.cbxEAFilter.Name = "cbxEAFilter";
            this.cbxEAFilter.Size = new System.Drawing.Size(100, 21);
            this.cbxEAFilter.TabIndex = 6;
            this.cbxEAFilter.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxEAFilter.DropDownClosed += new System.EventHandler(this.DataSource_EANr);
            this.cbxEAFilter.DropDown += new System.EventHandler(this.DataSource_EA);
            // 
            // tbxBeleg2Filter
            // 
            this.tbxBeleg2Filter.Location = new System.Drawing.Point(508, 27);
            this.tbxBeleg2Filter.Name = "tbxBeleg2Filter";
            this.tbxBeleg2Filter.Size = new System.Drawing.Size(100, 20);
            this.tbxBeleg2Filter.TabIndex = 4;
            // 
            // tbxBelegFilter
            // 
            this.tbxBelegFilter.ForeColor = System.Drawing.SystemColors.WindowText;
            this.tbxBelegFilter.Location = new System.Drawing.Point(338, 27);
            this.tbxBelegFilter.Name = "tbxBelegFilter";
            this.tbxBelegFilter.Size = new System.Drawing.Size(100, 20);
            this.tbxBelegFilter.TabIndex = 3;
            // 
            // cbxProjektFilter
            // 
            this.cbxProjektFilter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxProjektFilter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxProjektFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxProjektFilter.DropDownWidth = 250;
            this.cbxProjektFilter.FormattingEnabled = true;
            this.cbxProjektFilter.Location = new System.Drawing.Point(93, 160);
            this.cbxProjektFilter.Name = "cbxProjektFilter";
            this.cbxProjektFilter.Size = new System.Drawing.Size(100, 21);
            this.cbxProjektFilter.TabIndex = 11;
            // 
            // cbxSteuerFilter
            // 
            this.cbxSteuerFilter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxSteuerFilter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxSteuerFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxSteuerFilter.FormattingEnabled = true;
            this.cbxSteuerFilter.Location = new System.Drawing.Point(93, 133);
            this.cbxSteuerFilter.Name = "cbxSteuerFilter";
            this.cbxSteuerFilter.Size = new System.Drawing.Size(100, 21);
            this.cbxSteuerFilter.TabIndex = 10;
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
            this.cbxBestandFilter.Location = new System.Drawing.Point(93, 53);
            this.cbxBestandFilter.Name = "cbxBestandFilter";
            this.cbxBestandFilter.Size = new System.Drawing.Size(100, 21);
            this.cbxBestandFilter.TabIndex = 5;
            this.cbxBestandFilter.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxBestandFilter.DropDownClosed += new System.EventHandler(this.DataSource_BestandNr);
            this.cbxBestandFilter.DropDown += new System.EventHandler(this.DataSource_Bestand);
            // 
            // tbxBetragFilter
            // 
            this.tbxBetragFilter.Location = new System.Drawing.Point(93, 107);
            this.tbxBetragFilter.Name = "tbxBetragFilter";
            this.tbxBetragFilter.Size = new System.Drawing.Size(100, 20);
            this.tbxBetragFilter.TabIndex = 9;
            // 
            // lblProjektFilter
            // 
            this.lblProjektFilter.AutoSize = true;
            this.lblProjektFilter.Location = new System.Drawing.Point(3, 163);
            this.lblProjektFilter.Name = "lblProjektFilter";
            this.lblProjektFilter.Size = new System.Drawing.Size(43, 13);
            this.lblProjektFilter.TabIndex = 31;
            this.lblProjektFilter.Text = "Projekt:";
            // 
            // lblEAFilter
            // 
            this.lblEAFilter.AutoSize = true;
            this.lblEAFilter.Location = new System.Drawing.Point(202, 56);
            this.lblEAFilter.Name = "lblEAFilter";
            this.lblEAFilter.Size = new System.Drawing.Size(134, 13);
            this.lblEAFilter.TabIndex = 30;
            this.lblEAFilter.Text = "E/A- oder Bestandskonto:*";
            // 
            // lblTextFilter
            // 
            this.lblTextFilter.AutoSize = true;
            this.lblTextFilter.Location = new System.Drawing.Point(202, 83);
            this.lblTextFilter.Name = "lblTextFilter";
            this.lblTextFilter.Size = new System.Drawing.Size(75, 13);
            this.lblTextFilter.TabIndex = 27;
            this.lblTextFilter.Text = "Buchungstext:";
            // 
            // lblBeleg2Filter
            // 
            this.lblBeleg2Filter.AutoSize = true;
            this.lblBeleg2Filter.Location = new System.Drawing.Point(444, 30);
            this.lblBeleg2Filter.Name = "lblBeleg2Filter";
            this.lblBeleg2Filter.Size = new System.Drawing.Size(58, 13);
            this.lblBeleg2Filter.TabIndex = 25;
            this.lblBeleg2Filter.Text = "Belegnr. 2:";
            // 
            // lblBelegFilter
            // 
            this.lblBelegFilter.AutoSize = true;
            this.lblBelegFilter.Location = new System.Drawing.Point(202, 30);
            this.lblBelegFilter.Name = "lblBelegFilter";
            this.lblBelegFilter.Size = new System.Drawing.Size(49, 13);
            this.lblBelegFilter.TabIndex = 23;
            this.lblBelegFilter.Text = "Belegnr.:";
            // 
            // lblSteuerFilter
            // 
            this.lblSteuerFilter.AutoSize = true;
            this.lblSteuerFilter.Location = new System.Drawing.Point(3, 137);
            this.lblSteuerFilter.Name = "lblSteuerFilter";
            this.lblSteuerFilter.Size = new System.Drawing.Size(41, 13);
            this.lblSteuerFilter.TabIndex = 22;
            this.lblSteuerFilter.Text = "Steuer:";
            // 
            // lblBetragFilter
            // 
            this.lblBetragFilter.AutoSize = true;
            this.lblBetragFilter.Location = new System.Drawing.Point(3, 110);
            this.lblBetragFilter.Name = "lblBetragFilter";
            this.lblBetragFilter.Size = new System.Drawing.Size(41, 13);
            this.lblBetragFilter.TabIndex = 20;
            this.lblBetragFilter.Text = "Betrag:";
            // 
            // lblZuwendungFilter
            // 
            this.lblZuwendungFilter.AutoSize = true;
            this.lblZuwendungFilter.Location = new System.Drawing.Point(3, 83);
            this.lblZuwendungFilter.Name = "lblZuwendungFilter";
            this.lblZuwendungFilter.Size = new System.Drawing.Size(84, 13);
            this.lblZuwendungFilter.TabIndex = 18;
            this.lblZuwendungFilter.Text = "Zuwendungsart:";
            // 
            // lblBestandFilter
            // 
            this.lblBestandFilter.AutoSize = true;
            this.lblBestandFilter.Location = new System.Drawing.Point(3, 56);
            this.lblBestandFilter.Name = "lblBestandFilter";
            this.lblBestandFilter.Size = new System.Drawing.Size(81, 13);
            this.lblBestandFilter.TabIndex = 16;
            this.lblBestandFilter.Text = "Bestandskonto:";
            // 
            // lblDatumFilter
            // 
            this.lblDatumFilter.AutoSize = true;
            this.lblDatumFilter.Location = new System.Drawing.Point(3, 30);
            this.lblDatumFilter.Name = "lblDatumFilter";
            this.lblDatumFilter.Size = new System.Drawing.Size(41, 13);
            this.lblDatumFilter.TabIndex = 14;
            this.lblDatumFilter.Text = "Datum:";
            // 
            // btnÖffnen
            // 
            this.btnÖffnen.Location = new System.Drawing.Point(17, 50);
            this.btnÖffnen.Name = "btnÖffnen";
            this.btnÖffnen.Size = new System.Drawing.Size(100, 40);
            this.btnÖffnen.TabIndex = 22;
            this.btnÖffnen.Text = "Standard öffnen";
            this.btnÖffnen.UseVisualStyleBackColor = true;
            this.btnÖffnen.Click += new System.EventHandler(this.btnÖffnen_Click);
            // 
            // lblHinweis
            // 
            this.lblHinweis.AccessibleRole = System.Windows.Forms.AccessibleRole.None;
            this.lblHinweis.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHinweis.ForeColor = System.Drawing.Color.Red;
            this.lblHinweis.Location = new System.Drawing.Point(229, 50);
            this.lblHinweis.Name = "lblHinweis";
            this.lblHinweis.Size = new System.Drawing.Size(224, 43);
            this.lblHinweis.TabIndex = 23;
            this.lblHinweis.Text = "Hinweis: Die hier aufgeführten Datensätze sind noch nicht gebucht.";
            // 
            // dgvBuchen
            // 
            this.dgvBuchen.AllowUserToAddRows = false;
            this.dgvBuchen.AllowUserToDeleteRows = false;
            this.dgvBuchen.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dgvBuchen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvBuchen.Location = new System.Drawing.Point(17, 429);
            this.dgvBuchen.Name = "dgvBuchen";
            this.dgvBuchen.ReadOnly = true;
            this.dgvBuchen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvBuchen.Size = new System.Drawing.Size(703, 259);
            this.dgvBuchen.TabIndex = 20;
            this.dgvBuchen.Sorted += new System.EventHandler(this.dgvBuchen_Sorted);
            this.dgvBuchen.CellMouseDoubleClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.dgvBuchen_CellMouseDoubleClick);
            // 
            // btnBuchen
            // 
            this.btnBuchen.Location = new System.Drawing.Point(123, 50);
            this.btnBuchen.Name = "btnBuchen";
            this.btnBuchen.Size = new System.Drawing.Size(100, 40);
            this.btnBuchen.TabIndex = 21;
            this.btnBuchen.Text = "Alle buchen";
            this.btnBuchen.UseVisualStyleBackColor = true;
            this.btnBuchen.Click += new System.EventHandler(this.btnBuchen_Click);
            // 
            // label1
            // 
            this.label1.AccessibleRole = System.Windows.Forms.AccessibleRole.None;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.ForeColor = System.Drawing.Color.Black;
            this.label1.Location = new System.Drawing.Point(14, 404);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(454, 22);
            this.label1.TabIndex = 24;
            this.label1.Text = "Zum Öffnen/Bearbeiten Doppelklick auf den gewünschten Datensatz";
            // 
            // lblHeader
            // 
            this.lblHeader.AutoSize = true;
            this.lblHeader.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeader.Location = new System.Drawing.Point(12, 9);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Size = new System.Drawing.Size(187, 26);
            this.lblHeader.TabIndex = 25;
            this.lblHeader.Text = "Buchung erfassen";
            // 
            // Booking
            // 
            this.AcceptButton = this.btnErfassen;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(732, 700);
            this.Controls.Add(this.lblHeader);
            this.Controls.Add(this.tabBuchen);
            this.Controls.Add(this.btnÖffnen);
            this.Controls.Add(this.lblHinweis);
            this.Controls.Add(this.dgvBuchen);
            this.Controls.Add(this.btnBuchen);
            this.Controls.Add(this.label1);
            this.Location = new System.Drawing.Point(200, 0);
            this.Name = "Booking";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "Buchung erfassen";
            this.Load += new System.EventHandler(this.Booking_Load);
            this.Activated += new System.EventHandler(this.Booking_Activated);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Booking_FormClosing);
            this.tabBuchen.ResumeLayout(false);
            this.tabBuchenEinzel.ResumeLayout(false);
            this.tabBuchenEinzel.PerformLayout();
            this.TabBuchenSplitt.ResumeLayout(false);
            this.TabBuchenSplitt.PerformLayout();
            this.TabBuchenFilter.ResumeLayout(false);
            this.TabBuchenFilter.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvBuchen)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private System.Windows.Forms.TextBox boxDatum;
        private System.Windows.Forms.MonthCalendar clDatumSplitt;
        private System.Windows.Forms.TabControl tabBuchen;
        private System.Windows.Forms.TabPage tabBuchenEinzel;
        private System.Windows.Forms.MonthCalendar clDatum;
        private System.Windows.Forms.TextBox tbxDatum;
        private System.Windows.Forms.Button btnAdressen;
        private System.Windows.Forms.Button btnVerwerfen;
        private System.Windows.Forms.Button btnErfassen;
        private System.Windows.Forms.ComboBox cbxZuwendung;
        private System.Windows.Forms.TextBox tbxText;
        private System.Windows.Forms.ComboBox cbxEA;
        private System.Windows.Forms.TextBox tbxBeleg2;
        private System.Windows.Forms.TextBox tbxBeleg;
        private System.Windows.Forms.ComboBox cbxProjekt;
        private System.Windows.Forms.ComboBox cbxSteuer;
        private System.Windows.Forms.ComboBox cbxBestand;
        private System.Windows.Forms.TextBox tbxBetrag;
        private System.Windows.Forms.CheckBox ckbStandard;
        private System.Windows.Forms.Label lblProjekt;
        private System.Windows.Forms.Label lblEA;
        public System.Windows.Forms.Label lblText;
        private System.Windows.Forms.Label lblBeleg2;
        private System.Windows.Forms.Label lblBeleg;
        private System.Windows.Forms.Label lblSteuer;
        private System.Windows.Forms.Label lblBetrag;
        private System.Windows.Forms.Label lblZuwendung;
        private System.Windows.Forms.Label lblBestand;
        private System.Windows.Forms.Label lblDatum;
        private System.Windows.Forms.TabPage TabBuchenSplitt;
        private System.Windows.Forms.TextBox tbxDatumSplitt;
        private System.Windows.Forms.Button btnAdressenSplitt;
        private System.Windows.Forms.TextBox tbxRestSplitt;
        private System.Windows.Forms.TextBox tbxGesamtBetragSplitt;
        private System.Windows.Forms.Label lblRestSplitt;
        private System.Windows.Forms.Label lblGesamtBetragSplitt;
        private System.Windows.Forms.Button btnVerwerfenSplitt;
        private System.Windows.Forms.Button btnHinzufügen;
        private System.Windows.Forms.ComboBox cbxZuwendungSplitt;
        private System.Windows.Forms.TextBox tbxTextSplitt;
        private System.Windows.Forms.ComboBox cbxEASplitt;
        private System.Windows.Forms.TextBox tbxBeleg2Splitt;
        private System.Windows.Forms.TextBox tbxBelegSplitt;
        private System.Windows.Forms.ComboBox cbxProjektSplitt;
        private System.Windows.Forms.ComboBox cbxSteuerSplitt;
        private System.Windows.Forms.ComboBox cbxBestandSplitt;
        private System.Windows.Forms.TextBox tbxBetragSplitt;
        private System.Windows.Forms.CheckBox ckbStandardSplitt;
        private System.Windows.Forms.Label lblProjektSplitt;
        private System.Windows.Forms.Label lblEASplitt;
        private System.Windows.Forms.Label lblTextSplitt;
        private System.Windows.Forms.Label lblBeleg2Splitt;
        private System.Windows.Forms.Label lblBelegSplitt;
        private System.Windows.Forms.Label lblSteuerSplitt;
        private System.Windows.Forms.Label lblBetragSplitt;
        private System.Windows.Forms.Label lblZuwendungSplitt;
        private System.Windows.Forms.Label lblBestandSplitt;
        private System.Windows.Forms.Label lblDatumSplit;
        private System.Windows.Forms.TabPage TabBuchenFilter;
        private System.Windows.Forms.MonthCalendar clDatumFilter;
        private System.Windows.Forms.TextBox tbxDatumFilter;
        private System.Windows.Forms.Button btnFiltern;
        private System.Windows.Forms.Button btnAlleAnzeigen;
        private System.Windows.Forms.ComboBox cbxZuwendungFilter;
        private System.Windows.Forms.TextBox tbxTextFilter;
        private System.Windows.Forms.ComboBox cbxEAFilter;
        private System.Windows.Forms.TextBox tbxBeleg2Filter;
        private System.Windows.Forms.TextBox tbxBelegFilter;
        private System.Windows.Forms.ComboBox cbxProjektFilter;
        private System.Windows.Forms.ComboBox cbxSteuerFilter;
        private System.Windows.Forms.ComboBox cbxBestandFilter;
        private System.Windows.Forms.TextBox tbxBetragFilter;
        private System.Windows.Forms.Label lblProjektFilter;
        private System.Windows.Forms.Label lblEAFilter;
        private System.Windows.Forms.Label lblTextFilter;
        private System.Windows.Forms.Label lblBeleg2Filter;
        private System.Windows.Forms.Label lblBelegFilter;
        private System.Windows.Forms.Label lblSteuerFilter;
        private System.Windows.Forms.Label lblBetragFilter;
        private System.Windows.Forms.Label lblZuwendungFilter;
        private System.Windows.Forms.Label lblBestandFilter;
        private System.Windows.Forms.Label lblDatumFilter;
        private System.Windows.Forms.Button btnÖffnen;
        private System.Windows.Forms.Label lblHinweis;
        private System.Windows.Forms.DataGridView dgvBuchen;
        private System.Windows.Forms.Button btnBuchen;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label lblHeader;
        private System.Windows.Forms.Label lblEALang;
        private System.Windows.Forms.Label lblEALangSplitt;
        private System.Windows.Forms.ComboBox cbxPlatzhalter;
        private System.Windows.Forms.ComboBox cbxPlatzhalterSplitt;
    }
}
