/*
 * Lists the booking addresses for the chosen donation type in a grid and prints receipts,
 * attachments or both for them through TelnoLixQuittungen reports. On load, page margins come from
 * Global and the donation types are added; selecting the first type fires
 * cbxArt_SelectedIndexChanged, which stores the type on person and fills the grid. Every print
 * button first writes the margins and the signer function back, then Print reads the grid's
 * current row into person through loadPerson and sends it to Quittung or Anlage. The state shared
 * by these steps is row_index, person and the printable field. After each receipt, QuittungPrint
 * refreshes the grid. The batch button walks all rows, either alternating receipt and attachment
 * or printing all receipts before the attachments.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

using Classes;
using ElveNia;

namespace Kassenbuch
{
    /// <summary>
    /// Erstellt Buchungsquittungen gemäß §4 Finanzordnung
    /// 1. Quittung; Anlage
    /// 2. Anlagen Stapel und dann Quittungen Stapel
    /// </summary>
    public class Receipt : Form
    {
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.Label lblHeader;
        private System.Windows.Forms.Button btnAlle;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.Button btnProbeAlle;
        private System.Windows.Forms.Label lblText2;
        private System.Windows.Forms.RadioButton rbtnZusammen;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.RadioButton rbtnGetrennt;
        private System.Windows.Forms.DataGridView dgvAdressen;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Label lblText1;
        private System.Windows.Forms.RadioButton rbtnNurAnlage;
        private System.Windows.Forms.RadioButton rbtnMitAnlage;
        private System.Windows.Forms.Button btnEinzelnDrucken;
        private System.Windows.Forms.Button btnProbe;
        private System.Windows.Forms.ComboBox cbxArt;
        private System.Windows.Forms.Label lblArt;
        private System.Windows.Forms.Label lblText;
        private System.Windows.Forms.TextBox tbxUnten;
        private System.Windows.Forms.TextBox tbxOben;
        private System.Windows.Forms.TextBox tbxRechts;
        private System.Windows.Forms.TextBox tbxLinks;
        private System.Windows.Forms.Label lblOben;
        private System.Windows.Forms.Label lblLinks;
        private System.Windows.Forms.Label lblFunktion;
        private System.Windows.Forms.ComboBox cbxFunktion;
        private System.Windows.Forms.FlowLayoutPanel flowLayoutPanel2;
        private System.Windows.Forms.FlowLayoutPanel flowLayoutPanel1;

        /// <summary>
        /// Receipt_Load hands this reference to person, and every report gets it as well, so a
        /// different Client has to be assigned before the form is shown.
        /// </summary>
        public Client client = new Client();
        /// <summary>
        /// Holds the page margins: GetReceiptGap loads them on load, and setGap writes them back
        /// before each print.
        /// </summary>
        Global global = new Global();
        /// <summary>
        /// Grid row currently being processed. Print takes it from the current cell, loadPerson
        /// reads from it, the batch loops drive it, and FillTable uses it to reselect the row after
        /// rebinding.
        /// </summary>
        int row_index;
        /// <summary>
        /// A single BookingPerson reused for every row. loadPerson overwrites its ids, count, total
        /// and receipt number, while Test, Printed and the type keep whatever was last assigned.
        /// </summary>
        BookingPerson person = new BookingPerson();
        /// <summary>
        /// Set by loadPerson from the row's "druckbar" column and passed to the permission check,
        /// SetReceiptNumber and the reports. Locals of the same name in FillTable and btnAlle_Click
        /// hide it.
        /// </summary>
        bool printable;

        public Receipt()
        {
            InitializeComponent();
        }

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
        /// tbxRechts and tbxUnten are hidden but setGap still parses them, so they must keep the
        /// numeric text filled in on load. cbxArt is a DropDownList, so its SelectedItem is always
        /// one of the added entries, while cbxFunktion also accepts free text.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblHeader = new System.Windows.Forms.Label();
            this.btnAlle = new System.Windows.Forms.Button();
            this.label5 = new System.Windows.Forms.Label();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.flowLayoutPanel2 = new System.Windows.Forms.FlowLayoutPanel();
            this.btnProbeAlle = new System.Windows.Forms.Button();
            this.lblText2 = new System.Windows.Forms.Label();
            this.rbtnZusammen = new System.Windows.Forms.RadioButton();
            this.label1 = new System.Windows.Forms.Label();
            this.rbtnGetrennt = new System.Windows.Forms.RadioButton();
            this.dgvAdressen = new System.Windows.Forms.DataGridView();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.flowLayoutPanel1 = new System.Windows.Forms.FlowLayoutPanel();
            this.btnEinzelnDrucken = new System.Windows.Forms.Button();
            this.btnProbe = new System.Windows.Forms.Button();
            this.lblText1 = new System.Windows.Forms.Label();
            this.rbtnNurAnlage = new System.Windows.Forms.RadioButton();
            this.rbtnMitAnlage = new System.Windows.Forms.RadioButton();
            this.cbxArt = new System.Windows.Forms.ComboBox();
            this.lblArt = new System.Windows.Forms.Label();
            this.lblText = new System.Windows.Forms.Label();
            this.tbxUnten = new System.Windows.Forms.TextBox();
            this.tbxOben = new System.Windows.Forms.TextBox();
            this.tbxRechts = new System.Windows.Forms.TextBox();
            this.tbxLinks = new System.Windows.Forms.TextBox();
            this.lblOben = new System.Windows.Forms.Label();
            this.lblLinks = new System.Windows.Forms.Label();
            this.lblFunktion = new System.Windows.Forms.Label();
            this.cbxFunktion = new System.Windows.Forms.ComboBox();
            this.groupBox2.SuspendLayout();
            this.flowLayoutPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvAdressen)).BeginInit();
            this.groupBox1.SuspendLayout();
            this.flowLayoutPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblHeader
            // 
            this.lblHeader.AutoSize = true;
            this.lblHeader.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeader.Location = new System.Drawing.Point(13, 13);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Size = new System.Drawing.Size(158, 26);
            this.lblHeader.TabIndex = 0;
            this.lblHeader.Text = "Quittungsdruck";
            // 
            // btnAlle
            // 
            this.btnAlle.Location = new System.Drawing.Point(3, 3);
            this.btnAlle.Name = "btnAlle";
            this.btnAlle.Size = new System.Drawing.Size(100, 45);
            this.btnAlle.TabIndex = 13;
            this.btnAlle.Text = "Alle drucken";
            this.btnAlle.UseVisualStyleBackColor = true;
            this.btnAlle.Click += new System.EventHandler(this.btnAlle_Click);
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Font = new System.Drawing.Font("Microsoft Sans Serif", 10F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label5.ForeColor = System.Drawing.Color.Red;
            this.label5.Location = new System.Drawing.Point(12, 50);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(332, 17);
            this.label5.TabIndex = 40;
            this.label5.Text = "Es werden nur gebuchte Datensätze berücksichtigt!";
            // 
            // groupBox2
            // 
            this.groupBox2.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox2.BackColor = System.Drawing.Color.White;
            this.groupBox2.Controls.Add(this.flowLayoutPanel2);
            this.groupBox2.Controls.Add(this.lblText2);
            this.groupBox2.Controls.Add(this.rbtnZusammen);
            this.groupBox2.Controls.Add(this.label1);
            this.groupBox2.Controls.Add(this.rbtnGetrennt);
            this.groupBox2.Location = new System.Drawing.Point(10, 545);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(870, 177);
            this.groupBox2.TabIndex = 36;
            this.groupBox2.TabStop = false;
            // 
            // flowLayoutPanel2
            // 
            this.flowLayoutPanel2.Controls.Add(this.btnAlle);
            this.flowLayoutPanel2.Controls.Add(this.btnProbeAlle);
            this.flowLayoutPanel2.Location = new System.Drawing.Point(8, 120);
            this.flowLayoutPanel2.Name = "flowLayoutPanel2";
            this.flowLayoutPanel2.Size = new System.Drawing.Size(342, 51);
            this.flowLayoutPanel2.TabIndex = 20;
            // 
            // btnProbeAlle
            // 
            this.btnProbeAlle.Location = new System.Drawing.Point(109, 3);
            this.btnProbeAlle.Name = "btnProbeAlle";
            this.btnProbeAlle.Size = new System.Drawing.Size(100, 45);
            this.btnProbeAlle.TabIndex = 14;
            this.btnProbeAlle.Text = "Probedruck (Einzeln)";
            this.btnProbeAlle.UseVisualStyleBackColor = true;
            this.btnProbeAlle.Click += new System.EventHandler(this.btnProbeAlle_Click);
            // 
            // lblText2
            // 
            this.lblText2.AutoSize = true;
            this.lblText2.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblText2.Location = new System.Drawing.Point(6, 16);
            this.lblText2.Name = "lblText2";
            this.lblText2.Size = new System.Drawing.Size(116, 20);
            this.lblText2.TabIndex = 16;
            this.lblText2.Text = "Stapel drucken";
            // 
            // rbtnZusammen
            // 
            this.rbtnZusammen.AutoSize = true;
            this.rbtnZusammen.Checked = true;
            this.rbtnZusammen.Location = new System.Drawing.Point(21, 52);
            this.rbtnZusammen.Name = "rbtnZusammen";
            this.rbtnZusammen.Size = new System.Drawing.Size(231, 17);
            this.rbtnZusammen.TabIndex = 11;
            this.rbtnZusammen.TabStop = true;
            this.rbtnZusammen.Text = "Abwechselnd Quittung und Anlage drucken";
            this.rbtnZusammen.UseVisualStyleBackColor = true;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.ForeColor = System.Drawing.Color.Red;
            this.label1.Location = new System.Drawing.Point(39, 95);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(453, 13);
            this.label1.TabIndex = 19;
            this.label1.Text = "(Druckt erst alle Formulare dann die Anlagen, die Zuordnung muss hinterher per Hand erfolgen)";
            // 
            // rbtnGetrennt
            // 
            this.rbtnGetrennt.AutoSize = true;
            this.rbtnGetrennt.Location = new System.Drawing.Point(21, 75);
            this.rbtnGetrennt.Name = "rbtnGetrennt";
            this.rbtnGetrennt.Size = new System.Drawing.Size(245, 17);
            this.rbtnGetrennt.TabIndex = 12;
            this.rbtnGetrennt.Text = "Erst alle Quittungen dann die Anlagen drucken";
            this.rbtnGetrennt.UseVisualStyleBackColor = true;
            // 
            // dgvAdressen
            // 
            this.dgvAdressen.AllowUserToAddRows = false;
            this.dgvAdressen.AllowUserToDeleteRows = false;
            this.dgvAdressen.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dgvAdressen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvAdressen.Location = new System.Drawing.Point(10, 39);
            this.dgvAdressen.MultiSelect = false;
            this.dgvAdressen.Name = "dgvAdressen";
            this.dgvAdressen.ReadOnly = true;
            this.dgvAdressen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvAdressen.Size = new System.Drawing.Size(854, 193);
            this.dgvAdressen.TabIndex = 7;
            // 
            // groupBox1
            // 
            this.groupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox1.BackColor = System.Drawing.Color.White;
            this.groupBox1.Controls.Add(this.flowLayoutPanel1);
            this.groupBox1.Controls.Add(this.dgvAdressen);
            this.groupBox1.Controls.Add(this.lblText1);
            this.groupBox1.Controls.Add(this.rbtnNurAnlage);
            this.groupBox1.Controls.Add(this.rbtnMitAnlage);
            this.groupBox1.Location = new System.Drawing.Point(10, 199);
            this.groupBox1.MinimumSize = new System.Drawing.Size(848, 293);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(870, 340);
            this.groupBox1.TabIndex = 35;
            this.groupBox1.TabStop = false;
            // 
            // flowLayoutPanel1
            // 
            this.flowLayoutPanel1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.flowLayoutPanel1.Controls.Add(this.btnEinzelnDrucken);
            this.flowLayoutPanel1.Controls.Add(this.btnProbe);
            this.flowLayoutPanel1.Location = new System.Drawing.Point(10, 284);
            this.flowLayoutPanel1.Name = "flowLayoutPanel1";
            this.flowLayoutPanel1.Size = new System.Drawing.Size(340, 50);
            this.flowLayoutPanel1.TabIndex = 11;
            // 
            // btnEinzelnDrucken
            // 
            this.btnEinzelnDrucken.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            this.btnEinzelnDrucken.Location = new System.Drawing.Point(3, 3);
            this.btnEinzelnDrucken.Name = "btnEinzelnDrucken";
            this.btnEinzelnDrucken.Size = new System.Drawing.Size(100, 45);
            this.btnEinzelnDrucken.TabIndex = 9;
            this.btnEinzelnDrucken.Text = "Einzeln drucken";
            this.btnEinzelnDrucken.UseVisualStyleBackColor = true;
            this.btnEinzelnDrucken.Click += new System.EventHandler(this.btnEinzelnDrucken_Click);
            // 
            // btnProbe
            // 
            this.btnProbe.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            this.btnProbe.Location = new System.Drawing.Point(109, 3);
            this.btnProbe.Name = "btnProbe";
            this.btnProbe.Size = new System.Drawing.Size(100, 45);
            this.btnProbe.TabIndex = 10;
            this.btnProbe.Text = "Probedruck";
            this.btnProbe.UseVisualStyleBackColor = true;
            this.btnProbe.Click += new System.EventHandler(this.btnProbe_Click);
            // 
            // lblText1
            // 
            this.lblText1.AutoSize = true;
            this.lblText1.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblText1.Location = new System.Drawing.Point(6, 16);
            this.lblText1.Name = "lblText1";
            this.lblText1.Size = new System.Drawing.Size(196, 20);
            this.lblText1.TabIndex = 0;
            this.lblText1.Text = "Einzelne Quittung drucken";
            // 
            // rbtnNurAnlage
            // 
            this.rbtnNurAnlage.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.rbtnNurAnlage.AutoSize = true;
            this.rbtnNurAnlage.Location = new System.Drawing.Point(28, 261);
            this.rbtnNurAnlage.Name = "rbtnNurAnlage";
            this.rbtnNurAnlage.Size = new System.Drawing.Size(78, 17);
            this.rbtnNurAnlage.TabIndex = 8;
            this.rbtnNurAnlage.Text = "Nur Anlage";
            this.rbtnNurAnlage.UseVisualStyleBackColor = true;
            // 
            // rbtnMitAnlage
            // 
            this.rbtnMitAnlage.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.rbtnMitAnlage.AutoSize = true;
            this.rbtnMitAnlage.Checked = true;
            this.rbtnMitAnlage.Location = new System.Drawing.Point(28, 238);
            this.rbtnMitAnlage.Name = "rbtnMitAnlage";
            this.rbtnMitAnlage.Size = new System.Drawing.Size(117, 17);
            this.rbtnMitAnlage.TabIndex = 7;
            this.rbtnMitAnlage.TabStop = true;
            this.rbtnMitAnlage.Text = "Quittung mit Anlage";
            this.rbtnMitAnlage.UseVisualStyleBackColor = true;
            // 
            // cbxArt
            // 
            this.cbxArt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxArt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxArt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxArt.FormattingEnabled = true;
            this.cbxArt.Location = new System.Drawing.Point(163, 172);
            this.cbxArt.Name = "cbxArt";
            this.cbxArt.Size = new System.Drawing.Size(223, 21);
            this.cbxArt.TabIndex = 6;
            this.cbxArt.SelectedIndexChanged += new System.EventHandler(this.cbxArt_SelectedIndexChanged);
            // 
            // lblArt
            // 
            this.lblArt.AutoSize = true;
            this.lblArt.Location = new System.Drawing.Point(12, 175);
            this.lblArt.Name = "lblArt";
            this.lblArt.Size = new System.Drawing.Size(101, 13);
            this.lblArt.TabIndex = 38;
            this.lblArt.Text = "Art der Zuwendung:";
            // 
            // lblText
            // 
            this.lblText.AutoSize = true;
            this.lblText.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblText.Location = new System.Drawing.Point(11, 76);
            this.lblText.Name = "lblText";
            this.lblText.Size = new System.Drawing.Size(151, 20);
            this.lblText.TabIndex = 34;
            this.lblText.Text = "Voreinstellung in cm";
            // 
            // tbxUnten
            // 
            this.tbxUnten.Location = new System.Drawing.Point(402, 109);
            this.tbxUnten.Name = "tbxUnten";
            this.tbxUnten.Size = new System.Drawing.Size(50, 20);
            this.tbxUnten.TabIndex = 4;
            this.tbxUnten.TabStop = false;
            this.tbxUnten.Visible = false;
            // 
            // tbxOben
            // 
            this.tbxOben.Location = new System.Drawing.Point(335, 106);
            this.tbxOben.Name = "tbxOben";
            this.tbxOben.Size = new System.Drawing.Size(50, 20);
            this.tbxOben.TabIndex = 2;
            // 
            // tbxRechts
            // 
            this.tbxRechts.Location = new System.Drawing.Point(402, 83);
            this.tbxRechts.Name = "tbxRechts";
            this.tbxRechts.Size = new System.Drawing.Size(50, 20);
            this.tbxRechts.TabIndex = 3;
            this.tbxRechts.Visible = false;
            // 
            // tbxLinks
            // 
            this.tbxLinks.Location = new System.Drawing.Point(162, 106);
            this.tbxLinks.Name = "tbxLinks";
            this.tbxLinks.Size = new System.Drawing.Size(50, 20);
            this.tbxLinks.TabIndex = 1;
            // 
            // lblOben
            // 
            this.lblOben.AutoSize = true;
            this.lblOben.Location = new System.Drawing.Point(229, 109);
            this.lblOben.Name = "lblOben";
            this.lblOben.Size = new System.Drawing.Size(96, 13);
            this.lblOben.TabIndex = 28;
            this.lblOben.Text = "Oberer Seitenrand:";
            // 
            // lblLinks
            // 
            this.lblLinks.AutoSize = true;
            this.lblLinks.Location = new System.Drawing.Point(12, 109);
            this.lblLinks.Name = "lblLinks";
            this.lblLinks.Size = new System.Drawing.Size(93, 13);
            this.lblLinks.TabIndex = 26;
            this.lblLinks.Text = "Linker Seitenrand:";
            // 
            // lblFunktion
            // 
            this.lblFunktion.AutoSize = true;
            this.lblFunktion.Location = new System.Drawing.Point(12, 148);
            this.lblFunktion.Name = "lblFunktion";
            this.lblFunktion.Size = new System.Drawing.Size(145, 13);
            this.lblFunktion.TabIndex = 41;
            this.lblFunktion.Text = "Funktion des Unterzeichners:";
            // 
            // cbxFunktion
            // 
            this.cbxFunktion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest;
            this.cbxFunktion.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxFunktion.FormattingEnabled = true;
            this.cbxFunktion.Items.AddRange(new object[] {
            "KassiererIn",
            "GeschäftsführerIn"});
            this.cbxFunktion.Location = new System.Drawing.Point(163, 145);
            this.cbxFunktion.Name = "cbxFunktion";
            this.cbxFunktion.Size = new System.Drawing.Size(222, 21);
            this.cbxFunktion.TabIndex = 5;
            // 
            // Receipt
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(892, 734);
            this.Controls.Add(this.cbxFunktion);
            this.Controls.Add(this.lblFunktion);
            this.Controls.Add(this.label5);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.cbxArt);
            this.Controls.Add(this.lblArt);
            this.Controls.Add(this.lblText);
            this.Controls.Add(this.tbxUnten);
            this.Controls.Add(this.tbxOben);
            this.Controls.Add(this.tbxRechts);
            this.Controls.Add(this.tbxLinks);
            this.Controls.Add(this.lblOben);
            this.Controls.Add(this.lblLinks);
            this.Controls.Add(this.lblHeader);
            this.MinimumSize = new System.Drawing.Size(878, 768);
            this.Name = "Receipt";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Quittungsdruck";
            this.Load += new System.EventHandler(this.Receipt_Load);
            this.Activated += new System.EventHandler(this.Receipt_Activated);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.TelnoLixQuittungen_FormClosing);
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.flowLayoutPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvAdressen)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.flowLayoutPanel1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion

        /// <summary>
        /// Initsialisiert die Formular-Maske
        /// </summary>
        private void Receipt_Load(object sender, EventArgs e)
        {
            person.client = client;
            // The margins must be loaded into global before the text boxes are copied from it.
            global.GetReceiptGap();
            tbxLinks.Text = global.left.ToString();
            tbxRechts.Text = global.right.ToString();
            tbxOben.Text = global.top.ToString();
            tbxUnten.Text = global.bottom.ToString();
            cbxArt.Items.Add("Geldzuwendung natürliche Personen");
            cbxArt.Items.Add("Geldzuwendung juristische Personen");
            cbxArt.Items.Add("Verzicht auf Erstattung");
            cbxArt.Items.Add("Mandatsträgerbeitrag");
            // Changing SelectedIndex from -1 to 0 raises SelectedIndexChanged, so the grid is
            // already filled at this point.
            cbxArt.SelectedIndex = 0;
            cbxFunktion.Text = client.Subscriber;
        }

        /// <summary>
        /// Initialisiert die Formular Tabelle
        /// </summary>
        private void Receipt_Activated(object sender, EventArgs e)
        {
            // Runs on every activation, including each return from another MDI child. Without
            // permission, only the attachment mode is left, the batch group is hidden, and the
            // grid is not refilled.
            if (client.Print_receipts == false)
            {
                MessageBox.Show("Sie haben keine Berechtigung zum Quittungsdruck. Es können nur Anlagen gedruckt werden.  Bitte wenden Sie sich an Ihren Landesverband/ Bezirk um die Option gegebenenfalls zu aktivieren.", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Information);
                rbtnNurAnlage.Checked = true;
                rbtnMitAnlage.Visible = false;
                groupBox2.Visible = false;
            }
            else
            {
                // Resets the mode to receipt with attachment on every activation, so an earlier
                // "Nur Anlage" choice does not survive switching windows.
                rbtnMitAnlage.Checked = true;
                rbtnNurAnlage.Checked = false;
                rbtnMitAnlage.Visible = true;
                groupBox2.Visible = true;
                // Refilling here shows the printed state of rows changed while the form was
                // inactive.
                FillTable();
            }
        }

        /// <summary>
        /// Überwacht Änderungen der Übersicht
        /// </summary>
        private void cbxArt_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Both fields get the same display text, and FillTable then reloads the grid from
            // person.
            person.Donation_type = cbxArt.SelectedItem.ToString(); // Transaction
            person.Type = cbxArt.SelectedItem.ToString(); // BookingPerson
            FillTable();
        }

        /// <summary>
        /// Füllt die Tabelle mit für den Druck vorgesehenen Buchungsadressen
        /// </summary>
        public void FillTable()
        {
            // Tabelle mit Inhalten aus der Datenquelle füllen
            dgvAdressen.DataSource = person.GetBookingPersonsDS();
            // The columns read later (Mitgliedsnummer, AID, AdrID, Anzahl, Summe, druckbar,
            // gedruckt, QuittungsNr) must exist in this table. The bound check below keeps
            // reselection inside the list: for example, row_index 5 with only 3 rows leaves the
            // grid's default current cell.
            dgvAdressen.DataMember = "BuchungsAdressen";

            // Neu eingefügte Adressen markieren
            if (dgvAdressen.Rows.Count > 0 && row_index < dgvAdressen.Rows.Count)
                dgvAdressen.CurrentCell = dgvAdressen["Mitgliedsnummer", row_index];

            // Nicht druckbare Adressen rot markieren
            for (int row_index = 0; row_index < dgvAdressen.Rows.Count; row_index++)
            {
                // The loop counter hides the field row_index, so the field is not changed here.
                // Only the value 1 counts as printable; any other value colours the row light
                // coral, and such rows stay selectable.
                bool printable = Convert.ToInt16(dgvAdressen.Rows[row_index].Cells["druckbar"].Value) == 1;
                if (printable == false)
                {
                    dgvAdressen.Rows[row_index].DefaultCellStyle.ForeColor = System.Drawing.Color.LightCoral;
                }
            }
        } // FillTable

        /// <summary>
        /// Nachfrage zur Bestätigung zum Beginn des Quittungsdrucks
        /// </summary>
        private DialogResult Start()
        {
            // Anfrage, ob tatsächlich mit dem Druck begonnen werden soll.
            DialogResult result = MessageBox.Show("Wirklich mit dem Quittungsdruck beginnen?", "Fortfahren",
                    MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2);
            // Button2 (No) is the default, so pressing Enter does not start printing.
            return result;
        } // start

        /// <summary>
        /// Gibt wahr zurück, wenn vorhandene Buchungsadressen vorhanden sind
        /// </summary>
        /// <returns></returns>
        private bool hasAdress()
        {
            // Needs both rows and a current row, because Print reads the current cell's RowIndex.
            // Callers check this before Start, so no confirmation is asked when the list is empty.
            bool hasAdress = dgvAdressen.Rows.Count > 0 && dgvAdressen.CurrentRow != null;
            if (hasAdress == false)
                MessageBox.Show("Keine Adressen vorhanden!");
            return hasAdress;
        }

        /// <summary>
        /// Gibt wahr zu, wenn Quittungsdruck zulässig ist
        /// </summary>
        private bool isAllowedToPrint(bool printable)
        {
            // Inside the VPN, every row is allowed whatever its druckbar flag. Outside it, only
            // rows flagged printable pass.
            return global.isInVPN() || printable;
        } // isAllowedToprint

        /// <summary>
        /// Speichert die Seitenränder
        /// </summary>
        private void SetRecieptGap()
        {
            global.left = Convert.ToDouble(tbxLinks.Text);
            global.right = Convert.ToDouble(tbxRechts.Text);
            global.top = Convert.ToDouble(tbxOben.Text);
            global.bottom = Convert.ToDouble(tbxUnten.Text);
            global.SetRecieptGap();
        } // SetReceiptGap


        /// <summary>
        /// Lädt die markierte Buchungsadresse in die Objektvariable person
        /// </summary>
        private void loadPerson()
        {

            // Each read moves the grid's CurrentCell along row_index. After the last step the
            // current cell sits on QuittungsNr of the same row, so the row stays selected.
            // row_index must be a valid row.
            dgvAdressen.CurrentCell = dgvAdressen["AID", row_index];
            person.Person_id = Convert.ToInt64(dgvAdressen.CurrentCell.Value);


            dgvAdressen.CurrentCell = dgvAdressen["AdrID", row_index];
            person.Booking_person_id = Convert.ToInt64(dgvAdressen.CurrentCell.Value);


            dgvAdressen.CurrentCell = dgvAdressen["Anzahl", row_index];
            person.CountReceipt = Convert.ToInt16(dgvAdressen.CurrentCell.Value);


            dgvAdressen.CurrentCell = dgvAdressen["Summe", row_index];
            person.Total = Convert.ToDouble(dgvAdressen.CurrentCell.Value);

            dgvAdressen.CurrentCell = dgvAdressen["druckbar", row_index];
            // Sets the field, not a local, so Print and the report methods see this row's flag.
            printable = Convert.ToInt16(dgvAdressen.CurrentCell.Value) == 1;

            dgvAdressen.CurrentCell = dgvAdressen["QuittungsNr", row_index];
            // A cell whose text is empty gives a null receipt number. Any other text must convert
            // to Int64.
            if (dgvAdressen.CurrentCell.Value.ToString() == "")
                person.Receipt_number = null;
            else
                person.Receipt_number = Convert.ToInt64(dgvAdressen.CurrentCell.Value);

        } // loadPerson()

        /// <summary>
        /// Druckt eine Quittung oder/und eine Anlage
        /// </summary>
        /// <param name="receipt">wahr, wenn Quittung gedruckt werden soll</param>
        /// <param name="extra">wahr, wenn Anlage gedruckt werden soll</param>
        /// <param name="msg">wahr: Es erscheint ein Hinweisfenster bei jeden Druckauftrag</param>
        private void Print(bool receipt, bool extra, bool msg)
        {
            // The row comes from the current cell, so callers must select the row first; the batch
            // loops point it at Mitgliedsnummer.
            row_index = dgvAdressen.CurrentCell.RowIndex;
            loadPerson();
            // The three branches work like this. A real print that passes the permission check
            // prints. A test (a sample print, or "Nur Anlage" mode) prints whatever
            // isAllowedToPrint says. A real print that fails the check only shows the warning.
            if (!person.Test  && isAllowedToPrint(printable)) 
            {
                if (receipt)
                    Quittung(msg);
                // An attachment is produced only when Anzahl is above 1. A row with Anzahl 1 gets
                // its receipt alone, and in "Nur Anlage" mode nothing happens for it, without any
                // message.
                if (person.CountReceipt > 1 && extra)
                    Anlage(msg);
            }
            else if (person.Test)
            {
                if (receipt)
                    Quittung(msg);
                if (person.CountReceipt > 1 && extra)
                    Anlage(msg);
            }
            else
            {
                MessageBox.Show("Quittungen für Spenden >=5000 € dürfen nur vom LV/BZ ausgestellt werden (§ 4 Finanzordnung)! \r\n"
                + "Bitte informiere umgehend Deinen LV/BZ.", "Achtung", MessageBoxButtons.OK, MessageBoxIcon.Warning);

            }
        } // Print

        
        /// <summary>
        /// Druckt die Anlage 
        /// </summary>
        private void Anlage(bool msg)
        {
            if (msg)
            {
                // With msg, two boxes appear before printing; the second offers only an OK button.
                MessageBox.Show("Bitte leeres Papier für die Anlagen einlegen und den richtigen Standarddrucker einstellen.", "Vorbereitung", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                DialogResult r = MessageBox.Show("Leeres Papier eingelegt und Drucker gewählt?", "Vorbereitung", MessageBoxButtons.OK, MessageBoxIcon.Question);
                if (r == DialogResult.OK)
                    AnlagePrint();
            }
            else
            {
                // Without msg, "Nur Anlage" mode previews the attachment instead of printing it.
                // The batch button forces the other mode, so its unprompted attachments are
                // printed.
                if (rbtnNurAnlage.Checked)
                    AnlageShow();
                else
                    AnlagePrint();
            }
        } // Anlage

        /// <summary>
        /// Druckt die Anlage zur Quittung
        /// </summary>
        private void AnlagePrint()
        {
            // Anlage
            TelnoLixQuittungen rep = new TelnoLixQuittungen();
            // The report reads person and client through these references, so person must already
            // hold the row loaded by loadPerson.
            rep.client = client;
            rep.person = person;

            rep.report = "Anlage";
            rep.MaID   = client.Client_number;
            rep.Jahr   = client.Booking_year;
            rep.Gliederung = client.Client_name;
            rep.GliederungsNr = client.Client_ident;

            // The row's printable flag is passed on to the report.
            rep.PrintReport(printable);
        } // AnlagePrint

        /// <summary>
        /// Zeigt die Anlage zur Quittung an
        /// </summary>
        private void AnlageShow()
        {
            // Anlage
            TelnoLixQuittungen rep = new TelnoLixQuittungen();
            rep.client = client;
            rep.person = person;


            rep.report = "Anlage";
            rep.MaID   = client.Client_number;
            rep.Jahr   = client.Booking_year;
            rep.Gliederung = client.Client_name;
            rep.GliederungsNr = client.Client_ident;

            // Same setup as AnlagePrint, but the report is shown rather than sent to the printer.
            rep.ShowReport(printable);
        } // AnlageShow



        /// <summary>
        /// Druckt die Quittung
        /// </summary>
        private void Quittung(bool msg)
        {
            if (msg)
            {
                // Same two-box preparation as in Anlage, here for the receipt forms.
                MessageBox.Show("Bitte Zuwendungsformulare für die Quittungen einlegen und den richtigen Standarddrucker einstellen.", "Vorbereitung", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                DialogResult r = MessageBox.Show("Formulare eingelegt und Drucker gewählt?", "Vorbereitung", MessageBoxButtons.OK, MessageBoxIcon.Question);
                if (r == DialogResult.OK)
                    QuittungPrint();
            }
            else
                QuittungPrint();
        } // Quittung

        /// <summary>
        /// Druckt die Quittung
        /// </summary>
        private void QuittungPrint()
        {
            // Quittung
            person.SetReceiptNumber(printable);
            // The receipt number is set on person before the report is built. Afterwards the row
            // is marked printed and the grid is rebound through FillTable, which reselects
            // row_index.
            TelnoLixQuittungen rep = new TelnoLixQuittungen();
            rep.client = client;
            rep.person = person;


            rep.report = "Quittung";
            rep.MaID   = client.Client_number;
            rep.Jahr   = client.Booking_year;
            rep.Gliederung = client.Client_name;
            rep.GliederungsNr = client.Client_ident;

            rep.PrintReport(printable);
            person.SetBookingPersonPrinted();
            // The batch loops read rows by index after this rebinding, so they depend on the
            // refreshed list keeping the same rows in the same order.
            FillTable();
        } // QuittungPrint


        /// <summary>
        /// Druckt eine Quittung mit Anlage
        /// </summary>
        private void btnEinzelnDrucken_Click(object sender, EventArgs e)
        {
            // Nothing is saved or printed unless rows exist and the user confirms with Yes.
            if (hasAdress() && Start() == DialogResult.Yes)
            {
                // Margins and signer function are saved before printing, so the report uses the
                // values on screen.
                setGap();
                changeFunction();
                if (rbtnMitAnlage.Checked)
                {
                    // Real print of receipt plus attachment, with the paper prompts.
                    person.Test = false;
                    Print(true, true, true);
                }
                else if (rbtnNurAnlage.Checked)
                {
                    // Test mode skips the permission check in Print and shows only the attachment,
                    // without prompts. Test stays set on person until another button changes it.
                    person.Test = true;
                    Print(false, true, false);
                }
            }
        } // Button Quittung Einzeln drucken

        /// <summary>
        /// Druckt alle Quittungen (mit Anlage)
        /// </summary>
        private void btnAlle_Click(object sender, EventArgs e)
        {

            // - Alle Quittungen und Anlagen
            // - Erst alle Quittungen danach alle Anlagen

            rbtnMitAnlage.Checked = true; // sonst funktioniert rbtn-Zusammen und rbtnGetrennt nicht

            if (hasAdress() && Start() == DialogResult.Yes)
            {
                setGap();
                changeFunction();
                // Real run, so the permission check applies to each row.
                person.Test = false;
                // Collects the AID of each row printed in this run. Its count marks the first
                // printed row, drives the attachment pass and decides the final message.
                List<Int64> aid = new List<long>();
                if (rbtnZusammen.Checked)
                {

                    row_index = 0;
                    // The row count is taken once, before the loop, even though each receipt
                    // rebinds the grid.
                    int rows_count = dgvAdressen.RowCount;
                    row_index = 0;
                    while (row_index < rows_count)
                    {
                        dgvAdressen.CurrentCell = dgvAdressen["druckbar", row_index];
                        bool printable = Convert.ToInt16(dgvAdressen.CurrentCell.Value) == 1;
                        // Rows that are not allowed are skipped here, before Print would show its
                        // warning for them.
                        if (isAllowedToPrint(printable))
                        {
                            dgvAdressen.CurrentCell = dgvAdressen["gedruckt", row_index];
                            // Rows whose "gedruckt" column is already true are left out.
                            person.Printed = Convert.ToBoolean(dgvAdressen.CurrentCell.Value);
                            if (person.Printed == false)
                            {      
                                dgvAdressen.CurrentCell = dgvAdressen["Mitgliedsnummer", row_index];
                                // Every row prompts for both steps. For example, 3 unprinted rows
                                // with Anzahl above 1 give 12 dialog boxes: 2 before each receipt
                                // and 2 before each attachment.
                                Print(true, true, true); // Alle
                                // The AID is read after Print, from the same row index in the
                                // rebound grid.
                                dgvAdressen.CurrentCell = dgvAdressen["AID", row_index];
                                aid.Add(Convert.ToInt64(dgvAdressen.CurrentCell.Value));
                            }
                        }
                        row_index++;
                    }
                }
                else if (rbtnGetrennt.Checked)
                {
                    row_index = 0;
                    int rows_count = dgvAdressen.RowCount;
                    row_index = 0;
                    while (row_index < rows_count)
                    {
                        dgvAdressen.CurrentCell = dgvAdressen["druckbar", row_index];
                        bool printable = Convert.ToInt16(dgvAdressen.CurrentCell.Value) == 1;
                        if (isAllowedToPrint(printable))
                        {
                            dgvAdressen.CurrentCell = dgvAdressen["gedruckt", row_index];
                            person.Printed = Convert.ToBoolean(dgvAdressen.CurrentCell.Value);
                            if (person.Printed == false)
                            {
                                dgvAdressen.CurrentCell = dgvAdressen["Mitgliedsnummer", row_index];
                                // The prompt appears before the first row actually printed in
                                // this run.
                                Print(true, false, aid.Count == 0); // Nur Quittung
                                dgvAdressen.CurrentCell = dgvAdressen["AID", row_index];
                                aid.Add(Convert.ToInt64(dgvAdressen.CurrentCell.Value));
                            }
                        }
                        row_index++;
                    }
                    // Jetzt die Anlagen drucken
                    MessageBox.Show("Bitte leeres Papier für die Anlagen einlegen und den richtigen Standarddrucker einstellen.", "Vorbereitung", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    // In separate mode these prompts appear even when no receipt was printed,
                    // before the "none" message below.
                    DialogResult r = MessageBox.Show("Leeres Papier eingelegt und Drucker gewählt?", "Vorbereitung", MessageBoxButtons.OK, MessageBoxIcon.Question);
                    if (r == DialogResult.OK)
                    {
                        // Second pass: every row is compared with every collected AID, and an
                        // attachment is printed on a match. For example, 4 rows and 2 AIDs give 8
                        // comparisons and at most 2 attachments; rows with Anzahl 1 get none.
                        row_index = 0;
                        
                        while (row_index < rows_count)
                        {
                            foreach (long index in aid)
                            {
                                dgvAdressen.CurrentCell = dgvAdressen["druckbar", row_index];
                                bool printable = Convert.ToInt16(dgvAdressen.CurrentCell.Value) == 1;

                                if (isAllowedToPrint(printable))
                                {
                                    dgvAdressen.CurrentCell = dgvAdressen["AID", row_index];
                                    if (index == Convert.ToInt64(dgvAdressen.CurrentCell.Value))
                                    {
                                        dgvAdressen.CurrentCell = dgvAdressen["Mitgliedsnummer", row_index];
                                        // The prompt pair appears only when the match is on row 0,
                                        // on top of the prompts just shown above.
                                        Print(false, true, row_index > 0 ? false : true); // Nur Anlage
                                    }
                                }
                            }
                            row_index++;
                        }
                    }
                } // end if

                // No row was printed in this run, either because all rows were already printed or
                // because none were allowed.
                if (aid.Count == 0)
                {
                    MessageBox.Show("Keine ungedruckten Quittungsadressen für den Stapeldruck vorhanden", "", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
            // Reset even after a cancelled run, so the next FillTable reselects the first row.
            row_index = 0;
        } // btnStapelDruck



        /// <summary>
        /// Druckt eine Quittungsprobe
        /// </summary>
        private void btnProbe_Click(object sender, EventArgs e)
        {
            // No confirmation is asked here. Test mode prints the receipt without prompts and
            // without the permission check, but still runs SetReceiptNumber and
            // SetBookingPersonPrinted with person.Test set.
            if (hasAdress())
            {
                setGap();
                changeFunction();
                person.Test = true;
                Print(true, false, false); // mit test und ohne Msg
            }
        } // btnProbe


        private void btnProbeAlle_Click(object sender, EventArgs e)
        {
            // The batch group's sample button repeats the single sample print for the currently
            // selected row.
            btnProbe_Click(btnProbe, e);
        } // btnProbeAlle


        #region Seitenrand

        /// <summary>
        /// Setzt den individuellen Seitenrand aller Berichte
        /// </summary>
        private void setGap()
        {
            // Fields are set in order left, right, top, bottom. If top fails to parse, left and
            // right are already changed, SetRecieptGap is skipped, and printing goes on after the
            // message.
            try
            {
                global.left = Convert.ToDouble(tbxLinks.Text);
                global.right = Convert.ToDouble(tbxRechts.Text);
                global.top = Convert.ToDouble(tbxOben.Text);
                global.bottom = Convert.ToDouble(tbxUnten.Text);
                global.SetRecieptGap();
            }
            catch (Exception x)
            {
                MessageBox.Show(x.Message);
            }
        } // SetGap
        #endregion


        /// <summary>
        /// Beschließt das Quittungsformular beim Schließen
        /// </summary>
        private void TelnoLixQuittungen_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The form must be an MDI child of a Main, because the cast and the call run on every
            // close. Closing is handed on to Main together with e.
            Main main = (Main)MdiParent;
            main.CloseForm(this, e);
        }

        /// <summary>
        /// Speichert die eingestellte Funktion des Unterzeichners bzw. Quittungsstellers
        /// </summary>
        private void changeFunction()
        {
            // The free text from the combo box is stored on client and saved before each print.
            client.Subscriber = cbxFunktion.Text;
            client.SetSubscriber();
        }
    } // end Receipt
} // end namespace
