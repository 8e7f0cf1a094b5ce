/*
 * Imports address records from a delimited text file into Person records, in one of two modes
 * picked by the radio buttons. In the fixed mode, Import_Click reads the file with the '~'
 * separator into dt through FülleDataTable, and importMavis walks its rows by fixed field
 * positions, inserting or updating each person over one open database connection. In the other
 * mode, btnZuordnen_Click loads the file with a user-typed separator, turns the first line into
 * column names and shows it in dgvImport. There the user drags columns into the order shown by the
 * label row in tlImport and can add empty placeholder columns through the checkboxes. Import_Click
 * then reads the columns in display order, runs CheckConsistence over every row and, only if no
 * error is flagged, writes each row through person.SetPerson. The fields dt, count and trenn and
 * the single person object are shared by all these steps, and person is overwritten for each row.
 */
namespace Kassenbuch
{
    using Classes;
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Data;
    using System.IO;
    using System.Text;
    using System.Windows.Forms;

    public class ImportPersons : Form
    {
        private IContainer components = null;
        private Label lblHinweis2;
        private Label lblZuordnung;
        private Label lblhinweis;
        private Button btnZuordnen;
        private Label lblAnleitung;
        private Panel pnImport;
        private RadioButton rdAndere;
        private RadioButton rdMavis;
        private Label lblTrennzeichen;
        private TextBox tbxTrennzeichen;
        private TextBox tbxPfad;
        private Button btnDurchsuchen;
        private Label lblTipp;
        private CheckBox cbxTitel;
        private CheckBox cbxHnr;
        /// <summary>
        /// Single row of 14 labels that shows the target field for each display position from 0 to
        /// 13; Import_Click maps by position, not by these labels.
        /// </summary>
        private TableLayoutPanel tlImport;
        private Label lblNr;
        private Label lblMgl;
        private Label lblAdr;
        private Label lblGeb;
        private Label lblOrt;
        private Label lblPLZ;
        private Label lblLKZ;
        private Label lblHnr;
        private Label lblStr;
        private Label lblNach;
        private Label lblVor;
        private Label lblTit;
        private Button btnImport;
        /// <summary>
        /// AllowUserToOrderColumns lets the user drag columns, and their DisplayIndex, not their
        /// data order, decides which field each column feeds.
        /// </summary>
        private DataGridView dgvImport;
        private Label lblHeader;
        private Label lblGl;
        private CheckBox ckbAnrede;
        private CheckBox ckbLKZ;
        /// <summary>
        /// When checked, importMavis passes the ids gathered from the file to
        /// person.DeleteMavisPersons after its loop.
        /// </summary>
        private CheckBox ckbdelete;
        private ProgressBar progressBar;
        /// <summary>
        /// Holds the placeholder checkboxes and mapping hints; it is shown only after
        /// btnZuordnen_Click loads a file.
        /// </summary>
        private Panel pOther;
        private Label lblOrtsteil;
        private CheckBox cbxOrtsteil;
        /// <summary>
        /// Number of lines read by the last FülleDataTable call, header line included; used as the
        /// progress maximum in the fixed mode before importMavis overwrites it.
        /// </summary>
        private int count;
        /// <summary>
        /// Column count of dt so far; AddDataRowToTable raises it when a line has more fields than
        /// any earlier line.
        /// </summary>
        private int m_iColumnCount;
        /// <summary>
        /// Field separator for both modes: '~' in the fixed mode, replaced by tbxTrennzeichen_Leave
        /// and restored to '~' when the fixed mode is chosen again.
        /// </summary>
        private char trenn = '~';
        /// <summary>
        /// Rebuilt by FülleDataTable on each read; in the mapping mode it is also the grid's data
        /// source.
        /// </summary>
        private DataTable dt = new DataTable();
        public Client client = new Client();
        /// <summary>
        /// One Person instance reused for every imported row; each row overwrites its fields before
        /// SetPerson, SetLotOfPerson or the update calls.
        /// </summary>
        public Person person = new Person();
        /// <summary>
        /// Supplies the IsNumber64 and IsDate checks applied to member numbers and birthdays.
        /// </summary>
        private Global global = new Global();

        ///////////////////////////////////////////////////////////////////////
        ///
        /// Constructor
        ///
        ///
        public ImportPersons()
        {
            // Builds every control and wires the event handlers; the Load handler then shrinks the
            // window and hides the mapping controls.
            InitializeComponent();
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        ///////////////////////////////////////////////////////////////////////
        ///
        /// Designer generated code
        ///
        ///
        private void InitializeComponent()
        {
            this.lblHinweis2 = new System.Windows.Forms.Label();
            this.lblZuordnung = new System.Windows.Forms.Label();
            this.lblhinweis = new System.Windows.Forms.Label();
            this.btnZuordnen = new System.Windows.Forms.Button();
            this.lblAnleitung = new System.Windows.Forms.Label();
            this.pnImport = new System.Windows.Forms.Panel();
            this.ckbdelete = new System.Windows.Forms.CheckBox();
            this.rdAndere = new System.Windows.Forms.RadioButton();
            this.rdMavis = new System.Windows.Forms.RadioButton();
            this.lblTrennzeichen = new System.Windows.Forms.Label();
            this.tbxTrennzeichen = new System.Windows.Forms.TextBox();
            this.tbxPfad = new System.Windows.Forms.TextBox();
            this.btnDurchsuchen = new System.Windows.Forms.Button();
            this.lblTipp = new System.Windows.Forms.Label();
            this.cbxTitel = new System.Windows.Forms.CheckBox();
            this.cbxHnr = new System.Windows.Forms.CheckBox();
            this.tlImport = new System.Windows.Forms.TableLayoutPanel();
            this.lblNr = new System.Windows.Forms.Label();
            this.lblMgl = new System.Windows.Forms.Label();
            this.lblGl = new System.Windows.Forms.Label();
            this.lblAdr = new System.Windows.Forms.Label();
            this.lblOrt = new System.Windows.Forms.Label();
            this.lblPLZ = new System.Windows.Forms.Label();
            this.lblLKZ = new System.Windows.Forms.Label();
            this.lblHnr = new System.Windows.Forms.Label();
            this.lblStr = new System.Windows.Forms.Label();
            this.lblNach = new System.Windows.Forms.Label();
            this.lblVor = new System.Windows.Forms.Label();
            this.lblTit = new System.Windows.Forms.Label();
            this.lblGeb = new System.Windows.Forms.Label();
            this.btnImport = new System.Windows.Forms.Button();
            this.dgvImport = new System.Windows.Forms.DataGridView();
            this.lblHeader = new System.Windows.Forms.Label();
            this.ckbAnrede = new System.Windows.Forms.CheckBox();
            this.ckbLKZ = new System.Windows.Forms.CheckBox();
            this.progressBar = new System.Windows.Forms.ProgressBar();
            this.pOther = new System.Windows.Forms.Panel();
            this.lblOrtsteil = new System.Windows.Forms.Label();
            this.cbxOrtsteil = new System.Windows.Forms.CheckBox();
            this.pnImport.SuspendLayout();
            this.tlImport.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvImport)).BeginInit();
            this.pOther.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblHinweis2
            // 
            this.lblHinweis2.AutoSize = true;
            this.lblHinweis2.ForeColor = System.Drawing.Color.Red;
            this.lblHinweis2.Location = new System.Drawing.Point(13, 195);
            this.lblHinweis2.Name = "lblHinweis2";
            this.lblHinweis2.Size = new System.Drawing.Size(447, 13);
            this.lblHinweis2.TabIndex = 50;
            this.lblHinweis2.Text = "Hinweis: Buchungs-Adressen werden solange mit aktualisiert, bis eine Quittung gedr" +
    "uckt wird.";
            // 
            // lblZuordnung
            // 
            this.lblZuordnung.AutoSize = true;
            this.lblZuordnung.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblZuordnung.Location = new System.Drawing.Point(0, 13);
            this.lblZuordnung.Name = "lblZuordnung";
            this.lblZuordnung.Size = new System.Drawing.Size(265, 20);
            this.lblZuordnung.TabIndex = 48;
            this.lblZuordnung.Text = "Zuordnung der importierten Spalten.";
            // 
            // lblhinweis
            // 
            this.lblhinweis.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblhinweis.ForeColor = System.Drawing.Color.Red;
            this.lblhinweis.Location = new System.Drawing.Point(227, 94);
            this.lblhinweis.Name = "lblhinweis";
            this.lblhinweis.Size = new System.Drawing.Size(201, 91);
            this.lblhinweis.TabIndex = 46;
            this.lblhinweis.Text = "Häkchen fügt eine leere Spalte für  \'Anrede\', \'Titel\', \'Hausnummer\'und/oder \'LKZ\'" +
    " hinzu, falls keine extra Spalte in der Importdatei vorhanden ist.";
            // 
            // btnZuordnen
            // 
            this.btnZuordnen.Location = new System.Drawing.Point(325, 87);
            this.btnZuordnen.Name = "btnZuordnen";
            this.btnZuordnen.Size = new System.Drawing.Size(100, 40);
            this.btnZuordnen.TabIndex = 13;
            this.btnZuordnen.Text = "Öffnen";
            this.btnZuordnen.UseVisualStyleBackColor = true;
            this.btnZuordnen.Visible = false;
            this.btnZuordnen.Click += new System.EventHandler(this.btnZuordnen_Click);
            // 
            // lblAnleitung
            // 
            this.lblAnleitung.Location = new System.Drawing.Point(8, 44);
            this.lblAnleitung.Name = "lblAnleitung";
            this.lblAnleitung.Size = new System.Drawing.Size(453, 43);
            this.lblAnleitung.TabIndex = 49;
            this.lblAnleitung.Text = "Zum Zuordnen werden die eingelesenen Spalten mit der Maus nach der vorgegebenen R" +
    "eihenfolge sortiert. Dazu klickt man auf den Spaltenname der importierten Spalte" +
    " und verschiebt sie.";
            // 
            // pnImport
            // 
            this.pnImport.BackColor = System.Drawing.Color.White;
            this.pnImport.Controls.Add(this.ckbdelete);
            this.pnImport.Controls.Add(this.btnZuordnen);
            this.pnImport.Controls.Add(this.rdAndere);
            this.pnImport.Controls.Add(this.rdMavis);
            this.pnImport.Controls.Add(this.lblTrennzeichen);
            this.pnImport.Controls.Add(this.tbxTrennzeichen);
            this.pnImport.Controls.Add(this.tbxPfad);
            this.pnImport.Controls.Add(this.btnDurchsuchen);
            this.pnImport.Location = new System.Drawing.Point(12, 53);
            this.pnImport.Name = "pnImport";
            this.pnImport.Size = new System.Drawing.Size(450, 139);
            this.pnImport.TabIndex = 47;
            // 
            // ckbdelete
            // 
            this.ckbdelete.AutoSize = true;
            this.ckbdelete.Location = new System.Drawing.Point(49, 71);
            this.ckbdelete.Name = "ckbdelete";
            this.ckbdelete.Size = new System.Drawing.Size(201, 17);
            this.ckbdelete.TabIndex = 15;
            this.ckbdelete.Text = "vorhandene Mavis Adressen löschen";
            this.ckbdelete.UseVisualStyleBackColor = true;
            // 
            // rdAndere
            // 
            this.rdAndere.AutoSize = true;
            this.rdAndere.Location = new System.Drawing.Point(30, 94);
            this.rdAndere.Name = "rdAndere";
            this.rdAndere.Size = new System.Drawing.Size(59, 17);
            this.rdAndere.TabIndex = 7;
            this.rdAndere.Text = "Andere";
            this.rdAndere.UseVisualStyleBackColor = true;
            this.rdAndere.CheckedChanged += new System.EventHandler(this.rdAndere_CheckedChanged);
            // 
            // rdMavis
            // 
            this.rdMavis.AutoSize = true;
            this.rdMavis.Checked = true;
            this.rdMavis.Location = new System.Drawing.Point(30, 48);
            this.rdMavis.Name = "rdMavis";
            this.rdMavis.Size = new System.Drawing.Size(97, 17);
            this.rdMavis.TabIndex = 6;
            this.rdMavis.TabStop = true;
            this.rdMavis.Text = "MavisII - Import";
            this.rdMavis.UseVisualStyleBackColor = true;
            // 
            // lblTrennzeichen
            // 
            this.lblTrennzeichen.AutoSize = true;
            this.lblTrennzeichen.Location = new System.Drawing.Point(47, 114);
            this.lblTrennzeichen.Name = "lblTrennzeichen";
            this.lblTrennzeichen.Size = new System.Drawing.Size(75, 13);
            this.lblTrennzeichen.TabIndex = 4;
            this.lblTrennzeichen.Text = "Trennzeichen:";
            // 
            // tbxTrennzeichen
            // 
            this.tbxTrennzeichen.Enabled = false;
            this.tbxTrennzeichen.Location = new System.Drawing.Point(128, 111);
            this.tbxTrennzeichen.Name = "tbxTrennzeichen";
            this.tbxTrennzeichen.Size = new System.Drawing.Size(46, 20);
            this.tbxTrennzeichen.TabIndex = 3;
            this.tbxTrennzeichen.Leave += new System.EventHandler(this.tbxTrennzeichen_Leave);
            // 
            // tbxPfad
            // 
            this.tbxPfad.Location = new System.Drawing.Point(17, 16);
            this.tbxPfad.Name = "tbxPfad";
            this.tbxPfad.Size = new System.Drawing.Size(279, 20);
            this.tbxPfad.TabIndex = 1;
            // 
            // btnDurchsuchen
            // 
            this.btnDurchsuchen.Location = new System.Drawing.Point(325, 5);
            this.btnDurchsuchen.Name = "btnDurchsuchen";
            this.btnDurchsuchen.Size = new System.Drawing.Size(100, 40);
            this.btnDurchsuchen.TabIndex = 0;
            this.btnDurchsuchen.Text = "Durchsuchen";
            this.btnDurchsuchen.UseVisualStyleBackColor = true;
            this.btnDurchsuchen.Click += new System.EventHandler(this.Durchsuchen_Click);
            // 
            // lblTipp
            // 
            this.lblTipp.AutoSize = true;
            this.lblTipp.ForeColor = System.Drawing.Color.Red;
            this.lblTipp.Location = new System.Drawing.Point(12, 210);
            this.lblTipp.Name = "lblTipp";
            this.lblTipp.Size = new System.Drawing.Size(547, 13);
            this.lblTipp.TabIndex = 51;
            this.lblTipp.Text = "Tipp: Drucken Sie die Quittungen so spät wie möglich um die Buchungs-Adressen so " +
    "aktuell wie möglich zu halten.";
            // 
            // cbxTitel
            // 
            this.cbxTitel.AutoSize = true;
            this.cbxTitel.Location = new System.Drawing.Point(11, 118);
            this.cbxTitel.Name = "cbxTitel";
            this.cbxTitel.Size = new System.Drawing.Size(172, 17);
            this.cbxTitel.TabIndex = 45;
            this.cbxTitel.Text = "Leere Spalte für \'Titel\' einfügen";
            this.cbxTitel.UseVisualStyleBackColor = true;
            this.cbxTitel.CheckedChanged += new System.EventHandler(this.cbxTitel_CheckedChanged);
            // 
            // cbxHnr
            // 
            this.cbxHnr.AutoSize = true;
            this.cbxHnr.Location = new System.Drawing.Point(11, 141);
            this.cbxHnr.Name = "cbxHnr";
            this.cbxHnr.Size = new System.Drawing.Size(210, 17);
            this.cbxHnr.TabIndex = 44;
            this.cbxHnr.Text = "Leere Spalte für Hausnummer einfügen";
            this.cbxHnr.UseVisualStyleBackColor = true;
            this.cbxHnr.CheckedChanged += new System.EventHandler(this.cbxHnr_CheckedChanged);
            // 
            // tlImport
            // 
            this.tlImport.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single;
            this.tlImport.ColumnCount = 14;
            this.tlImport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98F));
            this.tlImport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98F));
            this.tlImport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98F));
            this.tlImport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98F));
            this.tlImport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98F));
            this.tlImport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98F));
            this.tlImport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98F));
            this.tlImport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98F));
            this.tlImport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98F));
            this.tlImport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98F));
            this.tlImport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98F));
            this.tlImport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98F));
            this.tlImport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98F));
            this.tlImport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98F));
            this.tlImport.Controls.Add(this.lblOrtsteil, 12, 0);
            this.tlImport.Controls.Add(this.lblNr, 0, 0);
            this.tlImport.Controls.Add(this.lblMgl, 1, 0);
            this.tlImport.Controls.Add(this.lblGl, 2, 0);
            this.tlImport.Controls.Add(this.lblAdr, 3, 0);
            this.tlImport.Controls.Add(this.lblOrt, 11, 0);
            this.tlImport.Controls.Add(this.lblPLZ, 10, 0);
            this.tlImport.Controls.Add(this.lblLKZ, 9, 0);
            this.tlImport.Controls.Add(this.lblHnr, 8, 0);
            this.tlImport.Controls.Add(this.lblStr, 7, 0);
            this.tlImport.Controls.Add(this.lblNach, 6, 0);
            this.tlImport.Controls.Add(this.lblVor, 5, 0);
            this.tlImport.Controls.Add(this.lblTit, 4, 0);
            this.tlImport.Controls.Add(this.lblGeb, 13, 0);
            this.tlImport.Location = new System.Drawing.Point(42, 473);
            this.tlImport.Name = "tlImport";
            this.tlImport.RowCount = 1;
            this.tlImport.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tlImport.Size = new System.Drawing.Size(1390, 48);
            this.tlImport.TabIndex = 43;
            // 
            // lblNr
            // 
            this.lblNr.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblNr.AutoSize = true;
            this.lblNr.Location = new System.Drawing.Point(7, 17);
            this.lblNr.Name = "lblNr";
            this.lblNr.Size = new System.Drawing.Size(85, 13);
            this.lblNr.TabIndex = 0;
            this.lblNr.Text = "Mitgliedsnummer";
            // 
            // lblMgl
            // 
            this.lblMgl.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblMgl.AutoSize = true;
            this.lblMgl.Location = new System.Drawing.Point(127, 17);
            this.lblMgl.Name = "lblMgl";
            this.lblMgl.Size = new System.Drawing.Size(43, 13);
            this.lblMgl.TabIndex = 1;
            this.lblMgl.Text = "Mitglied";
            // 
            // lblGl
            // 
            this.lblGl.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblGl.AutoSize = true;
            this.lblGl.Location = new System.Drawing.Point(222, 17);
            this.lblGl.Name = "lblGl";
            this.lblGl.Size = new System.Drawing.Size(51, 13);
            this.lblGl.TabIndex = 2;
            this.lblGl.Text = "Adressart";
            // 
            // lblAdr
            // 
            this.lblAdr.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblAdr.AutoSize = true;
            this.lblAdr.Location = new System.Drawing.Point(326, 17);
            this.lblAdr.Name = "lblAdr";
            this.lblAdr.Size = new System.Drawing.Size(41, 13);
            this.lblAdr.TabIndex = 3;
            this.lblAdr.Text = "Anrede";
            // 
            // lblOrt
            // 
            this.lblOrt.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblOrt.AutoSize = true;
            this.lblOrt.Location = new System.Drawing.Point(1128, 17);
            this.lblOrt.Name = "lblOrt";
            this.lblOrt.Size = new System.Drawing.Size(21, 13);
            this.lblOrt.TabIndex = 10;
            this.lblOrt.Text = "Ort";
            // 
            // lblPLZ
            // 
            this.lblPLZ.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblPLZ.AutoSize = true;
            this.lblPLZ.Location = new System.Drawing.Point(1010, 17);
            this.lblPLZ.Name = "lblPLZ";
            this.lblPLZ.Size = new System.Drawing.Size(60, 13);
            this.lblPLZ.TabIndex = 9;
            this.lblPLZ.Text = "Postleitzahl";
            // 
            // lblLKZ
            // 
            this.lblLKZ.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblLKZ.AutoSize = true;
            this.lblLKZ.Location = new System.Drawing.Point(906, 11);
            this.lblLKZ.Name = "lblLKZ";
            this.lblLKZ.Size = new System.Drawing.Size(70, 26);
            this.lblLKZ.TabIndex = 8;
            this.lblLKZ.Text = "Länderkenn-\r\nzeichen";
            // 
            // lblHnr
            // 
            this.lblHnr.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblHnr.AutoSize = true;
            this.lblHnr.Location = new System.Drawing.Point(801, 11);
            this.lblHnr.Name = "lblHnr";
            this.lblHnr.Size = new System.Drawing.Size(81, 26);
            this.lblHnr.TabIndex = 7;
            this.lblHnr.Text = "Hausnummer \r\n(wenn getrennt)";
            // 
            // lblStr
            // 
            this.lblStr.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblStr.AutoSize = true;
            this.lblStr.Location = new System.Drawing.Point(722, 17);
            this.lblStr.Name = "lblStr";
            this.lblStr.Size = new System.Drawing.Size(42, 13);
            this.lblStr.TabIndex = 6;
            this.lblStr.Text = "Strasse";
            // 
            // lblNach
            // 
            this.lblNach.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblNach.AutoSize = true;
            this.lblNach.Location = new System.Drawing.Point(614, 17);
            this.lblNach.Name = "lblNach";
            this.lblNach.Size = new System.Drawing.Size(59, 13);
            this.lblNach.TabIndex = 5;
            this.lblNach.Text = "Nachname";
            // 
            // lblVor
            // 
            this.lblVor.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblVor.AutoSize = true;
            this.lblVor.Location = new System.Drawing.Point(520, 17);
            this.lblVor.Name = "lblVor";
            this.lblVor.Size = new System.Drawing.Size(49, 13);
            this.lblVor.TabIndex = 4;
            this.lblVor.Text = "Vorname";
            // 
            // lblTit
            // 
            this.lblTit.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblTit.AutoSize = true;
            this.lblTit.Location = new System.Drawing.Point(432, 17);
            this.lblTit.Name = "lblTit";
            this.lblTit.Size = new System.Drawing.Size(27, 13);
            this.lblTit.TabIndex = 12;
            this.lblTit.Text = "Titel";
            // 
            // lblGeb
            // 
            this.lblGeb.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblGeb.AutoSize = true;
            this.lblGeb.Location = new System.Drawing.Point(1309, 17);
            this.lblGeb.Name = "lblGeb";
            this.lblGeb.Size = new System.Drawing.Size(59, 13);
            this.lblGeb.TabIndex = 11;
            this.lblGeb.Text = "Geburtstag";
            // 
            // btnImport
            // 
            this.btnImport.Location = new System.Drawing.Point(468, 58);
            this.btnImport.Name = "btnImport";
            this.btnImport.Size = new System.Drawing.Size(100, 40);
            this.btnImport.TabIndex = 40;
            this.btnImport.Text = "Import starten";
            this.btnImport.UseVisualStyleBackColor = true;
            this.btnImport.Click += new System.EventHandler(this.Import_Click);
            // 
            // dgvImport
            // 
            this.dgvImport.AllowUserToAddRows = false;
            this.dgvImport.AllowUserToDeleteRows = false;
            this.dgvImport.AllowUserToOrderColumns = true;
            this.dgvImport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.dgvImport.Location = new System.Drawing.Point(18, 521);
            this.dgvImport.Name = "dgvImport";
            this.dgvImport.ReadOnly = true;
            this.dgvImport.RowHeadersWidth = 20;
            this.dgvImport.Size = new System.Drawing.Size(1426, 275);
            this.dgvImport.TabIndex = 41;
            // 
            // lblHeader
            // 
            this.lblHeader.AutoSize = true;
            this.lblHeader.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeader.Location = new System.Drawing.Point(12, 13);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Size = new System.Drawing.Size(219, 26);
            this.lblHeader.TabIndex = 52;
            this.lblHeader.Text = "Adressen importieren";
            // 
            // ckbAnrede
            // 
            this.ckbAnrede.AutoSize = true;
            this.ckbAnrede.Location = new System.Drawing.Point(11, 95);
            this.ckbAnrede.Name = "ckbAnrede";
            this.ckbAnrede.Size = new System.Drawing.Size(182, 17);
            this.ckbAnrede.TabIndex = 53;
            this.ckbAnrede.Text = "Leere Spalte für Anrede einfügen";
            this.ckbAnrede.UseVisualStyleBackColor = true;
            this.ckbAnrede.CheckedChanged += new System.EventHandler(this.ckbAnrede_CheckedChanged);
            // 
            // ckbLKZ
            // 
            this.ckbLKZ.AutoSize = true;
            this.ckbLKZ.Location = new System.Drawing.Point(11, 164);
            this.ckbLKZ.Name = "ckbLKZ";
            this.ckbLKZ.Size = new System.Drawing.Size(168, 17);
            this.ckbLKZ.TabIndex = 54;
            this.ckbLKZ.Text = "Leere Spalte für LKZ einfügen";
            this.ckbLKZ.UseVisualStyleBackColor = true;
            this.ckbLKZ.CheckedChanged += new System.EventHandler(this.ckbLKZ_CheckedChanged);
            // 
            // progressBar
            // 
            this.progressBar.Location = new System.Drawing.Point(237, 16);
            this.progressBar.Name = "progressBar";
            this.progressBar.Size = new System.Drawing.Size(225, 23);
            this.progressBar.TabIndex = 55;
            this.progressBar.Visible = false;
            // 
            // pOther
            // 
            this.pOther.Controls.Add(this.cbxOrtsteil);
            this.pOther.Controls.Add(this.ckbLKZ);
            this.pOther.Controls.Add(this.ckbAnrede);
            this.pOther.Controls.Add(this.lblZuordnung);
            this.pOther.Controls.Add(this.lblhinweis);
            this.pOther.Controls.Add(this.lblAnleitung);
            this.pOther.Controls.Add(this.cbxTitel);
            this.pOther.Controls.Add(this.cbxHnr);
            this.pOther.Location = new System.Drawing.Point(12, 244);
            this.pOther.Name = "pOther";
            this.pOther.Size = new System.Drawing.Size(489, 223);
            this.pOther.TabIndex = 56;
            // 
            // lblOrtsteil
            // 
            this.lblOrtsteil.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblOrtsteil.AutoSize = true;
            this.lblOrtsteil.Location = new System.Drawing.Point(1218, 17);
            this.lblOrtsteil.Name = "lblOrtsteil";
            this.lblOrtsteil.Size = new System.Drawing.Size(39, 13);
            this.lblOrtsteil.TabIndex = 57;
            this.lblOrtsteil.Text = "Ortsteil";
            // 
            // cbxOrtsteil
            // 
            this.cbxOrtsteil.AutoSize = true;
            this.cbxOrtsteil.Location = new System.Drawing.Point(11, 187);
            this.cbxOrtsteil.Name = "cbxOrtsteil";
            this.cbxOrtsteil.Size = new System.Drawing.Size(180, 17);
            this.cbxOrtsteil.TabIndex = 55;
            this.cbxOrtsteil.Text = "Leere Spalte für Ortsteil einfügen";
            this.cbxOrtsteil.UseVisualStyleBackColor = true;
            this.cbxOrtsteil.CheckedChanged += new System.EventHandler(this.cbxOrtsteil_CheckedChanged);
            // 
            // ImportPersons
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.ClientSize = new System.Drawing.Size(1118, 822);
            this.Controls.Add(this.pOther);
            this.Controls.Add(this.progressBar);
            this.Controls.Add(this.lblHeader);
            this.Controls.Add(this.lblHinweis2);
            this.Controls.Add(this.pnImport);
            this.Controls.Add(this.lblTipp);
            this.Controls.Add(this.tlImport);
            this.Controls.Add(this.btnImport);
            this.Controls.Add(this.dgvImport);
            this.Name = "ImportPersons";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Adressen importieren";
            this.Load += new System.EventHandler(this.ImportPersons_Load);
            this.pnImport.ResumeLayout(false);
            this.pnImport.PerformLayout();
            this.tlImport.ResumeLayout(false);
            this.tlImport.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvImport)).EndInit();
            this.pOther.ResumeLayout(false);
            this.pOther.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #region Logic


        ///////////////////////////////////////////////////////////////////////
        ///
        /// Eventhandlers
        ///
        ///
        private void ImportPersons_Load(object sender, EventArgs e)
        {
            // Links the shared person to client before any import uses it.
            person.client = client;

            // Starts small because the grid and mapping controls are hidden until a file is
            // loaded; btnZuordnen_Click maximises the window when it shows them.
            this.Size = new System.Drawing.Size(800, 300);
            this.MinimumSize = new System.Drawing.Size(800, 300);
            this.MinimumSize = new System.Drawing.Size(800, 300);
            this.AutoScroll = false;
            // A zero size means no maximum, so the window can still grow when maximised.
            this.MaximumSize = new System.Drawing.Size(0, 0);

            this.dgvImport.Visible = false;
            this.pOther.Visible = false;
            this.tlImport.Visible = false;
        }



        ///////////////////////////////////////////////////////////////////////
        ///
        /// Nutzerdefinierte CSV-Datei
        ///
        ///

        private DataTable CreateDataTableForCSVData(string strLine)
        {
            // Create DataTable for CSV
            DataTable CSVTable = new DataTable("CSVTable");

            // Get column value count of first line of CSV, needed for DataColumns creation
            string[] strCSVColumnValues = strLine.Split(trenn);
            // Stores the first line's field count so AddDataRowToTable can tell when a later line
            // needs extra columns.
            m_iColumnCount = strCSVColumnValues.Length;

            // From first line's column count create Data columns
            int iCnt = 0;
            // Adds one string column per field, named Column-0, Column-1 and so on; the first
            // line's values are not stored here, since AddDataRowToTable adds that line as a row.
            foreach (var i in strCSVColumnValues)
            {
                string strColumnName = string.Format("Column-{0}", iCnt++);
                CSVTable.Columns.Add(strColumnName, System.Type.GetType("System.String"));
            }

            // Return DataTable with columns
            return CSVTable;
        }

        /// <summary>
        /// Splits a line on trenn, widens the table if needed and appends the trimmed values as a
        /// new row. Example: a first line with 3 fields gives Column-0 to Column-2; a later line
        /// with 5 fields adds Column-3 and Column-4 and raises m_iColumnCount to 5. A line with
        /// fewer fields leaves its remaining cells as DBNull.
        /// </summary>
        private DataRow AddDataRowToTable(string strCSVLine, DataTable CSVTable)
        {
            string[] strCSVColumnValues = strCSVLine.Split(trenn);

            int iColumnValueCount = strCSVColumnValues.Length;
            if (iColumnValueCount > m_iColumnCount)
            {
                int iDiffColumns = iColumnValueCount - m_iColumnCount;
                for (int i = 0; i < iDiffColumns; ++i)
                {
                    // New names continue the numbering from the current count, so column names
                    // stay in step with field positions.
                    string strColName = string.Format("Column-{0}", m_iColumnCount + i);

                    CSVTable.Columns.Add(strColName, System.Type.GetType("System.String"));
                }
                m_iColumnCount = iColumnValueCount;
            }

            int iColumnIndex = 0;
            DataRow datarow = CSVTable.NewRow();
            foreach (var i in strCSVColumnValues)
            {
                // Get DataTable column name using it's ordinal number
                string strColumnName = string.Format("Column-{0}", iColumnIndex++);

                // Values are trimmed, so a field of spaces becomes an empty string.
                datarow[strColumnName] = i.Trim();
            }

            CSVTable.Rows.Add(datarow);
            return datarow;
        }


        ///////////////////////////////////////////////////////////////////////
        ///
        /// Eventhandler
        ///
        ///

        private void Durchsuchen_Click(object sender, EventArgs e)
        {
            // The dialog result is not checked; on cancel FileName stays empty and the path box is
            // cleared, which both import buttons then report as a missing file.
            OpenFileDialog file = new OpenFileDialog();
            file.Title = "Adressen importieren";
            file.ShowDialog();
            this.tbxPfad.Text = file.FileName;

        }

        /// <summary>
        /// Reads the file named in tbxPfad line by line into a fresh dt. The first line both
        /// creates the columns and is added as the first row, and count includes it. Any read error
        /// is shown in a message box and swallowed, so callers go on with whatever dt holds.
        /// </summary>
        private void FülleDataTable()
        {
            try
            {
                // Encoding.Default decodes the file with the system's default ANSI code page on
                // .NET Framework.
                using (StreamReader sr = new StreamReader(this.tbxPfad.Text, Encoding.Default))
                {
                    string zeile = "";
                    int intZaehler = 0;
                    this.count = 0;
                    while ((zeile = sr.ReadLine()) != null)
                    {
                        // Only the first line creates the table; an empty file leaves dt as it was
                        // before the call.
                        if (intZaehler++ == 0)
                        {
                            // Create new DataTable.
                            dt = CreateDataTableForCSVData(zeile);
                        }

                        AddDataRowToTable(zeile, dt);
                        this.count++;
                    }
                }
            }
            catch (Exception njer)
            {
                MessageBox.Show(njer.Message);
            }
        }

        /// <summary>
        /// Mapping mode: loads the file, shows it for column ordering and prepares the default
        /// placeholder columns.
        /// </summary>
        private void btnZuordnen_Click(object sender, EventArgs e)
        {
            try
            {
                if (this.tbxPfad.Text != "")
                {
                    this.dgvImport.Visible = true;
                    this.pOther.Visible = true;
                    this.tlImport.Visible = true;

                    this.WindowState = FormWindowState.Maximized;

                    FülleDataTable();

                    // 1. Zeile als Header verwenden:
                    foreach (DataRow rw in dt.Rows)
                    {
                        int tmpCounter = 0;
                        foreach (DataColumn col in dt.Columns)
                        {
                            // Renames each column to the matching value of the first row; the
                            // break below stops after that row, so only the header line is used. A
                            // repeated header value throws on rename and ends in the catch below.
                            dt.Columns[tmpCounter].ColumnName = rw[col.Ordinal].ToString();
                            tmpCounter++;
                        }
                        break;
                    }
                    // Entferne 1. Zeile:
                    dt.Rows.Remove(dt.Rows[0]);


                    // Hinzufügen der Tabelle zum Datagrid:
                    this.dgvImport.DataSource = dt;
                    this.btnImport.Visible = true;
                    // Setting Checked raises CheckedChanged only when the box was unchecked, and
                    // those handlers insert the empty LKZ and house number columns at display
                    // positions 9 and 8.
                    this.ckbLKZ.Checked = true;
                    this.cbxHnr.Checked = true;
                }
                else
                {
                    MessageBox.Show("Es wurde keine Importdatei ausgewählt",
                       "Fehlende Datei", MessageBoxButtons.OK, MessageBoxIcon.Stop);
                }
            }
            catch (Exception dfg)
            {
                MessageBox.Show(dfg.Message);
            }
        }

        /// <summary>
        /// In the fixed mode this rereads the file and hands over to importMavis; in the mapping
        /// mode it imports the grid rows already shown, reading each field through the column at a
        /// given display position.
        /// </summary>
        private void Import_Click(object sender, EventArgs e)
        {
            this.progressBar.Minimum = 0;
            this.progressBar.Value = 0;

            if (this.rdMavis.Checked)
            {
                if (this.tbxPfad.Text != "")
                {
                    Cursor.Current = Cursors.WaitCursor;

                    FülleDataTable();

                    // importMavis overwrites this with dt.Rows.Count, which equals count after a
                    // full read.
                    progressBar.Maximum = this.count;
                    this.importMavis();
                }
                else
                {
                    MessageBox.Show("Es wurde keine Importdatei ausgewählt",
                       "Fehlende Datei", MessageBoxButtons.OK, MessageBoxIcon.Stop);
                }

            }
            else
            {
                SortedDictionary<int, DataGridViewColumn> sortedDict = new SortedDictionary<int, DataGridViewColumn>();
                foreach (DataGridViewColumn col in this.dgvImport.Columns)
                {
                    // Visible is true for every column that is not hidden, on screen or scrolled
                    // out of view. DisplayIndex follows the user's drag order, so the sorted
                    // dictionary yields the columns left to right.
                    if (col.Visible)
                    {
                        sortedDict.Add(col.DisplayIndex, col);
                    }
                }
                // Position in display order decides the field: 0 member number, 1 member status, 2
                // address type, 3 title, 4 and 5 joined into the first name, 6 family name, 7 and
                // 8 joined into the street, 9 country code, 10 post code, 11 location, 12
                // district, 13 birthday. Columns after the 14th are not used.
                string[] sequence = new string[Math.Max(14, sortedDict.Count)];
                int z = 0;
                foreach (DataGridViewColumn dgvc in sortedDict.Values)
                {
                    sequence[z] = dgvc.Name;
                    z++;
                }

                // Counts all grid columns, hidden ones included; with fewer than 14 the user is
                // asked to add placeholder columns.
                if (this.dgvImport.Columns.Count >= 14)
                {
                    // CheckConsistence returns true when a row left person.error set; nothing is
                    // written then, and its message box has already listed the errors.
                    if (!CheckConsistence())
                    {
                        Cursor.Current = Cursors.WaitCursor;

                        this.progressBar.Maximum = this.dgvImport.Rows.Count;

                        for (int j = 0; j < this.dgvImport.Rows.Count; j++)
                        {
                            string member = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[1]].Value);
                            string member_no = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[0]].Value);

                            // Only these two exact strings are kept as member status. Example:
                            // 'Mitglied' with number '123' keeps code '123'; 'Gast' with '123'
                            // gives an empty status and an empty code.
                            if (member == "Mitglied" || member == "Kein Mitglied")
                            {
                                person.Member = member;
                            }
                            else
                            {
                                person.Member = "";
                            }

                            // A number is kept only if it passes IsNumber64 and a status was
                            // accepted above, so 'Kein Mitglied' rows keep their code too.
                            if (global.IsNumber64(member_no) && person.Member != "")
                            {
                                person.Member_code = member_no;
                            }
                            else
                            {
                                person.Member_code = "";
                            }


                            string member1 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[2]].Value);
                            person.Type = member1;

                            string member2 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[3]].Value);
                            person.Title = member2;

                            // Positions 4 and 5 form the first name, with a space only after a
                            // non-empty first part: 'Prof.' and 'Anna' give 'Prof. Anna', while an
                            // empty first part gives just 'Anna'.
                            string member3a = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[4]].Value);
                            if (member3a != "")
                            {
                                member3a = member3a + " ";
                            }
                            string member3b = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[5]].Value);
                            person.First_name = member3a + member3b;

                            string member4 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[6]].Value);
                            person.Family_name = member4;

                            string member5a = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[7]].Value);
                            string member5b = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[8]].Value);
                            // Positions 7 and 8 form the street, with a space only before a
                            // non-empty number: 'Hauptstr.' and '5' give 'Hauptstr. 5', and no
                            // number gives 'Hauptstr.'.
                            if (member5b != "")
                            {
                                member5b = " " + member5b;
                            }
                            person.Street = member5a + member5b;

                            string member6 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[9]].Value);
                            person.Country_code = member6;

                            string member7 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[10]].Value);
                            person.Post_code = Convert.ToString(member7);

                            string member8 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[11]].Value);
                            person.Location = member8;

                            string member9 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[12]].Value);
                            person.District = member9;

                            string member10 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[13]].Value);
                            // Unparsable or empty birthdays become null instead of failing the
                            // row.
                            if (global.IsDate(member10))
                            {
                                person.Birthday = Convert.ToDateTime(member10);
                            }
                            else
                            {
                                person.Birthday = null;
                            }


                            // Marks the record as not coming from the fixed-format import;
                            // importMavis sets this to true.
                            person.Mavis = false;


                            person.SetPerson();


                            // Progress runs from 1 up to the row count set as Maximum above.
                            this.progressBar.Value = j + 1;
                        }
                        this.progressBar.Visible = false;

                        Cursor.Current = Cursors.Default;
                        MessageBox.Show("Import der Adressdaten erfolgreich abgeschlossen",
                                       "Import", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                    // Clears the error state after both a finished import and a failed check, so
                    // the next attempt starts without earlier messages.
                    person.error = false;
                    person.error_msg = new List<string>();
                }
                else
                {
                    MessageBox.Show("Es wurden nicht zu allen Vorgaben Daten zugeordnet! " +
                        "Fügen Sie gegebenenfalls die Leerspalten für Titel, Anrede, Hausnummer und/oder LKZ wieder ein.",
                        "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Stop);
                }
            }
        }

        /// <summary>
        /// Fixed-position import of dt. Row 0, the file's header line, is skipped, rows with an
        /// empty status field are skipped, and each other row is either inserted or updated. All
        /// lookups and writes share one connection opened here and closed after the loop. The table
        /// needs at least 13 columns, because fields up to index 12 are read by position.
        /// </summary>
        private void importMavis()
        {
            int l = 0;
            // Collects the id of every accepted row for the optional delete step after the loop.
            List<long> mavis_ids = new List<long>();

            this.progressBar.Visible = true;
            this.progressBar.Minimum = 0;
            this.progressBar.Maximum = this.dt.Rows.Count;

            this.progressBar.Value = 0;


            person.db = new DBConnect();
            person.db.conn.Open();

            foreach (DataRow dataRow in this.dt.Rows)
            {
                // l is 0 only for the first row, which FülleDataTable kept as the header line.
                if (l > 0)
                {
                    int i = 0;
                    // Sized to the widest line in the file, so a short row yields empty strings
                    // for its missing fields.
                    string[] daten = new string[this.dt.Columns.Count];

                    foreach (DataColumn dataColumn in this.dt.Columns)
                    {
                        daten[i] = dataRow[dataColumn.Ordinal].ToString();
                        i++;
                    }

                    // Rows without a status value are skipped entirely and add no id.
                    if (daten[1] != "")
                    {
                        person.Member = daten[1];
                        // 'Kein Mitglied' rows store no member code; any other non-empty status
                        // keeps field 0 as the code.
                        if (daten[1] == "Kein Mitglied")
                        {
                            person.Member_code = "";
                        }
                        else
                        {
                            person.Member_code = daten[0];
                        }
                        person.Type = daten[2];
                        person.Title = daten[3];
                        person.First_name = daten[4];
                        person.Family_name = daten[5];
                        person.Street = daten[6];
                        person.Country_code = daten[7];
                        person.Post_code = Convert.ToString(daten[8]);
                        person.Location = daten[9];
                        // A non-numeric id throws out of this method. A birthday that is not a
                        // date is stored as null.
                        person.Mavis_id = Convert.ToInt64(daten[11]);
                        person.Birthday = global.IsDate(daten[10]) ? Convert.ToDateTime(daten[10]) : (DateTime?)null;
                        mavis_ids.Add(Convert.ToInt64(daten[11]));
                        person.District = daten[12];
                        person.Mavis = true;

                        // A result of 0 inserts the person; any other value, including null since
                        // null never equals 0, updates the stored person and its bookings.
                        long? mavisPerson = person.GetMavisPerson();
                        if (mavisPerson == 0)
                            person.SetLotOfPerson();
                        else
                        {
                            person.UpdateMavisPerson();
                            person.UpdateBookingMavisPerson();
                        }


                        person.error = false;
                    }
                }
                // Advances for skipped rows too and ends at dt.Rows.Count - 1.
                this.progressBar.Value = l;
                l++;
            }
            person.db.conn.Close();
            if (ckbdelete.Checked)
            {
                // Receives the ids of every accepted row in this file; what is removed is decided
                // by DeleteMavisPersons.
                person.DeleteMavisPersons(mavis_ids);
                mavis_ids = new List<long>();
            }
            this.progressBar.Visible = false;

            Cursor.Current = Cursors.Default;
            MessageBox.Show("Import der Adressdaten erfolgreich abgeschlossen",
                            "Import", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        /// <summary>
        /// Assigns every grid row to person in the same display order as Import_Click, without
        /// saving, and returns true if person.error is set afterwards. Nothing in this form sets
        /// that flag to true, so it is raised on the person object itself.
        /// </summary>
        private bool CheckConsistence()
        {
            SortedDictionary<int, DataGridViewColumn> sortedDict = new SortedDictionary<int, DataGridViewColumn>();
            foreach (DataGridViewColumn col in this.dgvImport.Columns)
            {
                if (col.Visible)
                {
                    sortedDict.Add(col.DisplayIndex, col);
                }
            }
            string[] sequence = new string[Math.Max(14, sortedDict.Count)];
            int z = 0;
            foreach (DataGridViewColumn dgvc in sortedDict.Values)
            {
                sequence[z] = dgvc.Name;
                z++;
            }

            for (int j = 0; j < this.dgvImport.Rows.Count; j++)
            {

                string member = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[1]].Value);
                string member_no = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[0]].Value);

                if (member == "Mitglied" || member == "Kein Mitglied")
                {
                    person.Member = member;
                }
                else
                {
                    person.Member = "";
                }

                if (global.IsNumber64(member_no) && person.Member != "")
                {
                    person.Member_code = member_no;
                }
                else
                {
                    person.Member_code = "";
                }


                string member1 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[2]].Value);
                person.Type = member1;

                string member2 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[3]].Value);
                person.Title = member2;

                string member3a = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[4]].Value);
                string member3b = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[5]].Value);
                // Joins differently from Import_Click, always adding a space here and none for the
                // street; these values serve only the check, and the import loop sets them again.
                person.First_name = member3a + " " + member3b;

                string member4 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[6]].Value);
                person.Family_name = member4;

                string member5a = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[7]].Value);
                string member5b = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[8]].Value);
                person.Street = member5a + member5b;

                string member6 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[9]].Value);
                person.Country_code = member6;

                string member7 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[10]].Value);
                person.Post_code = Convert.ToString(member7);

                string member8 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[11]].Value);
                person.Location = member8;

                string member9 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[12]].Value);
                person.District = member9;

                string member10 = Convert.ToString(this.dgvImport.Rows[j].Cells[sequence[13]].Value);
                if (global.IsDate(member10))
                {
                    person.Birthday = Convert.ToDateTime(member10);
                }
                else
                {
                    person.Birthday = null;
                }


                // Stops at the first row that raised the flag; later rows are not checked.
                if (person.error)
                {
                    break;
                }
            }

            if (person.error)
            {
                // Shows every collected message before returning true.
                MissedInfo();
            }
            
            return person.error;


        }

        /// <summary>
        /// Lists person.error_msg in one message box under a heading, as numbered lines starting at
        /// '[1] '.
        /// </summary>
        private void MissedInfo()
        {
            string ausgabe = "Angaben bei einigen Datensätzen unvollständig!\r\n\r\n";
            int ii = 0;
            foreach (string local in person.error_msg)
            {
                ii++;
                ausgabe = ausgabe + "[" + ii + "] " + local + "\r\n";
            }
            MessageBox.Show(ausgabe,
                "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Stop);
        }

        #endregion

        /// <summary>
        /// rdMavis and rdAndere share pnImport, so they exclude each other and this handler fires
        /// on both switching on and switching off. On Andere it shows the Öffnen button in place of
        /// the import button; back in the fixed mode it hides the loaded grid and mapping controls.
        /// </summary>
        private void rdAndere_CheckedChanged(object sender, EventArgs e)
        {
            if (this.rdAndere.Checked)
            {
                this.tbxTrennzeichen.Enabled = true;
                this.btnImport.Visible = false;
                this.btnZuordnen.Visible = true;
                this.lblHinweis2.Visible = false;
                this.lblTipp.Visible = false;
                this.ckbdelete.Visible = false;
            }
            else
            {
                this.tbxTrennzeichen.Enabled = false;
                // The fixed mode always splits on '~', whatever was typed before.
                this.trenn = '~';
                this.btnImport.Visible = true;

                this.btnZuordnen.Visible = false;
                this.lblHinweis2.Visible = true;
                this.lblTipp.Visible = true;
                this.ckbdelete.Visible = true;
                this.dgvImport.Visible = false;
                this.pOther.Visible = false;
                this.tlImport.Visible = false;
            }
        }

        /// <summary>
        /// Only a single character is accepted; anything else shows a message and keeps the
        /// previous separator. Leave fires when focus moves away, for example to the Öffnen button,
        /// so a typed separator is in place before the file is split.
        /// </summary>
        private void tbxTrennzeichen_Leave(object sender, EventArgs e)
        {
            if (this.tbxTrennzeichen.Text.Length == 1)
            {
                this.trenn = Convert.ToChar(this.tbxTrennzeichen.Text);
            }
            else
            {
                MessageBox.Show("Das Trennzeichen wurde nicht korrekt angegeben",
                    "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Stop);
            }
        }

        /// <summary>
        /// Adds an empty unbound column at display position 4, which is Titel in the label row;
        /// unchecking removes it by name. Inserting at a DisplayIndex shifts the columns from that
        /// position one place to the right.
        /// </summary>
        private void cbxTitel_CheckedChanged(object sender, EventArgs e)
        {

            if (cbxTitel.Checked)
            {
                this.dgvImport.Columns.Add("#Titel#", "#Titel#");
                this.dgvImport.Columns["#Titel#"].DisplayIndex = 4;
            }
            else
            {
                this.dgvImport.Columns.Remove(this.dgvImport.Columns["#Titel#"]);
            }
        }

        private void cbxHnr_CheckedChanged(object sender, EventArgs e)
        {

            // Works like the title placeholder, at display position 8 for the house number.
            if (cbxHnr.Checked)
            {
                this.dgvImport.Columns.Add("#Hausnummer#", "#Hausnummer#");
                this.dgvImport.Columns["#Hausnummer#"].DisplayIndex = 8;
            }
            else
            {
                this.dgvImport.Columns.Remove(this.dgvImport.Columns["#Hausnummer#"]);
            }
        }

        private void ckbAnrede_CheckedChanged(object sender, EventArgs e)
        {

            // Placeholder at display position 3, Anrede in the label row.
            if (ckbAnrede.Checked)
            {
                this.dgvImport.Columns.Add("#Anrede#", "#Anrede#");
                this.dgvImport.Columns["#Anrede#"].DisplayIndex = 3;
            }
            else
            {
                this.dgvImport.Columns.Remove(this.dgvImport.Columns["#Anrede#"]);
            }
        }

        private void ckbLKZ_CheckedChanged(object sender, EventArgs e)
        {

            // Placeholder at display position 9 for the country code; btnZuordnen_Click checks
            // this box, so it is on by default.
            if (ckbLKZ.Checked)
            {
                this.dgvImport.Columns.Add("#LKZ#", "#LKZ#");
                this.dgvImport.Columns["#LKZ#"].DisplayIndex = 9;
            }
            else
            {
                this.dgvImport.Columns.Remove(this.dgvImport.Columns["#LKZ#"]);
            }
        }

        private void cbxOrtsteil_CheckedChanged(object sender, EventArgs e)
        {

            // Placeholder at display position 12 for the district.
            if (cbxOrtsteil.Checked)
            {
                this.dgvImport.Columns.Add("#Ortsteil#", "#Ortsteil#");
                this.dgvImport.Columns["#Ortsteil#"].DisplayIndex = 12;
            }
            else
            {
                this.dgvImport.Columns.Remove(this.dgvImport.Columns["#Ortsteil#"]);
            }
        }

        private void TelnoLixAdressenImport_FormClosing(object sender, FormClosingEventArgs e)
        {

        }
    }
}
