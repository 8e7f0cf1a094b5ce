namespace Kassenbuch
{
    partial class NewClient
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

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.lblHeader = new System.Windows.Forms.Label();
            this.panel1 = new System.Windows.Forms.Panel();
            this.tbxRevisor3 = new System.Windows.Forms.TextBox();
            this.label3 = new System.Windows.Forms.Label();
            this.tbxRevisor2 = new System.Windows.Forms.TextBox();
            this.tbxRevisor1 = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.tbxKey = new System.Windows.Forms.TextBox();
            this.lblKey = new System.Windows.Forms.Label();
            this.tbxVorsitzender = new System.Windows.Forms.TextBox();
            this.tbxKassierer = new System.Windows.Forms.TextBox();
            this.tbxOrt = new System.Windows.Forms.TextBox();
            this.tbxPLZ = new System.Windows.Forms.TextBox();
            this.tbxStrasse = new System.Windows.Forms.TextBox();
            this.lblVorstizender = new System.Windows.Forms.Label();
            this.lblKassierer = new System.Windows.Forms.Label();
            this.lblOrt = new System.Windows.Forms.Label();
            this.lblPLZ = new System.Windows.Forms.Label();
            this.lblStrasse = new System.Windows.Forms.Label();
            this.lbllänge = new System.Windows.Forms.Label();
            this.btnAbbrechen = new System.Windows.Forms.Button();
            this.btnAnlegen = new System.Windows.Forms.Button();
            this.lblHinweis = new System.Windows.Forms.Label();
            this.cbxGltyp = new System.Windows.Forms.ComboBox();
            this.tbxGlname = new System.Windows.Forms.TextBox();
            this.tbxGljahr = new System.Windows.Forms.TextBox();
            this.tbxGlnummer = new System.Windows.Forms.TextBox();
            this.lblGlnummer = new System.Windows.Forms.Label();
            this.lblGljahr = new System.Windows.Forms.Label();
            this.lblGlname = new System.Windows.Forms.Label();
            this.lblGltyp = new System.Windows.Forms.Label();
            this.panel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblHeader
            // 
            this.lblHeader.AutoSize = true;
            this.lblHeader.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeader.Location = new System.Drawing.Point(7, 9);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Size = new System.Drawing.Size(179, 26);
            this.lblHeader.TabIndex = 0;
            this.lblHeader.Text = "Mandant anlegen";
            // 
            // panel1
            // 
            this.panel1.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.panel1.BackColor = System.Drawing.Color.White;
            this.panel1.Controls.Add(this.tbxRevisor3);
            this.panel1.Controls.Add(this.label3);
            this.panel1.Controls.Add(this.tbxRevisor2);
            this.panel1.Controls.Add(this.tbxRevisor1);
            this.panel1.Controls.Add(this.label1);
            this.panel1.Controls.Add(this.label2);
            this.panel1.Controls.Add(this.tbxKey);
            this.panel1.Controls.Add(this.lblKey);
            this.panel1.Controls.Add(this.tbxVorsitzender);
            this.panel1.Controls.Add(this.tbxKassierer);
            this.panel1.Controls.Add(this.tbxOrt);
            this.panel1.Controls.Add(this.tbxPLZ);
            this.panel1.Controls.Add(this.tbxStrasse);
            this.panel1.Controls.Add(this.lblVorstizender);
            this.panel1.Controls.Add(this.lblKassierer);
            this.panel1.Controls.Add(this.lblOrt);
            this.panel1.Controls.Add(this.lblPLZ);
            this.panel1.Controls.Add(this.lblStrasse);
            this.panel1.Controls.Add(this.lbllänge);
            this.panel1.Controls.Add(this.btnAbbrechen);
            this.panel1.Controls.Add(this.btnAnlegen);
            this.panel1.Controls.Add(this.lblHinweis);
            this.panel1.Controls.Add(this.cbxGltyp);
            this.panel1.Controls.Add(this.tbxGlname);
            this.panel1.Controls.Add(this.tbxGljahr);
            this.panel1.Controls.Add(this.tbxGlnummer);
            this.panel1.Controls.Add(this.lblGlnummer);
            this.panel1.Controls.Add(this.lblGljahr);
            this.panel1.Controls.Add(this.lblGlname);
            this.panel1.Controls.Add(this.lblGltyp);
            this.panel1.Location = new System.Drawing.Point(12, 53);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(576, 500);
            this.panel1.TabIndex = 1;
            // 
            // tbxRevisor3
            // 
            this.tbxRevisor3.Location = new System.Drawing.Point(147, 365);
            this.tbxRevisor3.Name = "tbxRevisor3";
            this.tbxRevisor3.Size = new System.Drawing.Size(100, 20);
            this.tbxRevisor3.TabIndex = 35;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(13, 368);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(46, 13);
            this.label3.TabIndex = 49;
            this.label3.Text = "Revisor:";
            // 
            // tbxRevisor2
            // 
            this.tbxRevisor2.Location = new System.Drawing.Point(147, 339);
            this.tbxRevisor2.Name = "tbxRevisor2";
            this.tbxRevisor2.Size = new System.Drawing.Size(100, 20);
            this.tbxRevisor2.TabIndex = 34;
            // 
            // tbxRevisor1
            // 
            this.tbxRevisor1.Location = new System.Drawing.Point(147, 313);
            this.tbxRevisor1.Name = "tbxRevisor1";
            this.tbxRevisor1.Size = new System.Drawing.Size(100, 20);
            this.tbxRevisor1.TabIndex = 33;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(13, 342);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(46, 13);
            this.label1.TabIndex = 47;
            this.label1.Text = "Revisor:";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(13, 316);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(46, 13);
            this.label2.TabIndex = 46;
            this.label2.Text = "Revisor:";
            // 
            // tbxKey
            // 
            this.tbxKey.Location = new System.Drawing.Point(147, 416);
            this.tbxKey.Name = "tbxKey";
            this.tbxKey.Size = new System.Drawing.Size(220, 20);
            this.tbxKey.TabIndex = 36;
            // 
            // lblKey
            // 
            this.lblKey.AutoSize = true;
            this.lblKey.Location = new System.Drawing.Point(13, 419);
            this.lblKey.Name = "lblKey";
            this.lblKey.Size = new System.Drawing.Size(83, 13);
            this.lblKey.TabIndex = 43;
            this.lblKey.Text = "Freischaltcode:*";
            // 
            // tbxVorsitzender
            // 
            this.tbxVorsitzender.Location = new System.Drawing.Point(147, 266);
            this.tbxVorsitzender.Name = "tbxVorsitzender";
            this.tbxVorsitzender.Size = new System.Drawing.Size(100, 20);
            this.tbxVorsitzender.TabIndex = 32;
            // 
            // tbxKassierer
            // 
            this.tbxKassierer.Location = new System.Drawing.Point(147, 240);
            this.tbxKassierer.Name = "tbxKassierer";
            this.tbxKassierer.Size = new System.Drawing.Size(100, 20);
            this.tbxKassierer.TabIndex = 31;
            // 
            // tbxOrt
            // 
            this.tbxOrt.Location = new System.Drawing.Point(147, 194);
            this.tbxOrt.Name = "tbxOrt";
            this.tbxOrt.Size = new System.Drawing.Size(100, 20);
            this.tbxOrt.TabIndex = 29;
            // 
            // tbxPLZ
            // 
            this.tbxPLZ.Location = new System.Drawing.Point(147, 168);
            this.tbxPLZ.Name = "tbxPLZ";
            this.tbxPLZ.Size = new System.Drawing.Size(100, 20);
            this.tbxPLZ.TabIndex = 28;
            // 
            // tbxStrasse
            // 
            this.tbxStrasse.Location = new System.Drawing.Point(147, 142);
            this.tbxStrasse.Name = "tbxStrasse";
            this.tbxStrasse.Size = new System.Drawing.Size(100, 20);
            this.tbxStrasse.TabIndex = 27;
            // 
            // lblVorstizender
            // 
            this.lblVorstizender.AutoSize = true;
            this.lblVorstizender.Location = new System.Drawing.Point(13, 269);
            this.lblVorstizender.Name = "lblVorstizender";
            this.lblVorstizender.Size = new System.Drawing.Size(78, 13);
            this.lblVorstizender.TabIndex = 42;
            this.lblVorstizender.Text = "Vorsitzende(r):*";
            // 
            // lblKassierer
            // 
            this.lblKassierer.AutoSize = true;
            this.lblKassierer.Location = new System.Drawing.Point(13, 243);
            this.lblKassierer.Name = "lblKassierer";
            this.lblKassierer.Size = new System.Drawing.Size(71, 13);
            this.lblKassierer.TabIndex = 41;
            this.lblKassierer.Text = "Kassierer(in):*";
            // 
            // lblOrt
            // 
            this.lblOrt.AutoSize = true;
            this.lblOrt.Location = new System.Drawing.Point(13, 197);
            this.lblOrt.Name = "lblOrt";
            this.lblOrt.Size = new System.Drawing.Size(28, 13);
            this.lblOrt.TabIndex = 40;
            this.lblOrt.Text = "Ort:*";
            // 
            // lblPLZ
            // 
            this.lblPLZ.AutoSize = true;
            this.lblPLZ.Location = new System.Drawing.Point(13, 171);
            this.lblPLZ.Name = "lblPLZ";
            this.lblPLZ.Size = new System.Drawing.Size(34, 13);
            this.lblPLZ.TabIndex = 39;
            this.lblPLZ.Text = "PLZ:*";
            // 
            // lblStrasse
            // 
            this.lblStrasse.AutoSize = true;
            this.lblStrasse.Location = new System.Drawing.Point(13, 145);
            this.lblStrasse.Name = "lblStrasse";
            this.lblStrasse.Size = new System.Drawing.Size(90, 13);
            this.lblStrasse.TabIndex = 38;
            this.lblStrasse.Text = "Straße Haus-Nr.:*";
            // 
            // lbllänge
            // 
            this.lbllänge.AutoSize = true;
            this.lbllänge.Location = new System.Drawing.Point(253, 70);
            this.lbllänge.Name = "lbllänge";
            this.lbllänge.Size = new System.Drawing.Size(19, 13);
            this.lbllänge.TabIndex = 36;
            this.lbllänge.Text = "12";
            // 
            // btnAbbrechen
            // 
            this.btnAbbrechen.Location = new System.Drawing.Point(97, 450);
            this.btnAbbrechen.Name = "btnAbbrechen";
            this.btnAbbrechen.Size = new System.Drawing.Size(85, 40);
            this.btnAbbrechen.TabIndex = 38;
            this.btnAbbrechen.Text = "Abbrechen";
            this.btnAbbrechen.UseVisualStyleBackColor = true;
            this.btnAbbrechen.Click += new System.EventHandler(this.btnAbbrechen_Click);
            // 
            // btnAnlegen
            // 
            this.btnAnlegen.Location = new System.Drawing.Point(6, 450);
            this.btnAnlegen.Name = "btnAnlegen";
            this.btnAnlegen.Size = new System.Drawing.Size(85, 40);
            this.btnAnlegen.TabIndex = 37;
            this.btnAnlegen.Text = "Anlegen";
            this.btnAnlegen.UseVisualStyleBackColor = true;
            this.btnAnlegen.Click += new System.EventHandler(this.btnAnlegen_Click);
            // 
            // lblHinweis
            // 
            this.lblHinweis.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHinweis.ForeColor = System.Drawing.Color.Red;
            this.lblHinweis.Location = new System.Drawing.Point(388, 12);
            this.lblHinweis.Name = "lblHinweis";
            this.lblHinweis.Size = new System.Drawing.Size(175, 101);
            this.lblHinweis.TabIndex = 30;
            this.lblHinweis.Text = "Hinweis: Wählen Sie einen Gliederungstyp. Die Auswahl entscheidet über die verfügbaren Haupt-, Einnahme- und Ausgabekonten";
            // 
            // cbxGltyp
            // 
            this.cbxGltyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxGltyp.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxGltyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxGltyp.FormattingEnabled = true;
            this.cbxGltyp.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.cbxGltyp.Location = new System.Drawing.Point(147, 14);
            this.cbxGltyp.Name = "cbxGltyp";
            this.cbxGltyp.Size = new System.Drawing.Size(100, 21);
            this.cbxGltyp.TabIndex = 20;
            // 
            // tbxGlname
            // 
            this.tbxGlname.Location = new System.Drawing.Point(147, 41);
            this.tbxGlname.Name = "tbxGlname";
            this.tbxGlname.Size = new System.Drawing.Size(220, 20);
            this.tbxGlname.TabIndex = 23;
            // 
            // tbxGljahr
            // 
            this.tbxGljahr.Location = new System.Drawing.Point(147, 93);
            this.tbxGljahr.Name = "tbxGljahr";
            this.tbxGljahr.Size = new System.Drawing.Size(100, 20);
            this.tbxGljahr.TabIndex = 26;
            // 
            // tbxGlnummer
            // 
            this.tbxGlnummer.Location = new System.Drawing.Point(147, 67);
            this.tbxGlnummer.MaxLength = 12;
            this.tbxGlnummer.Name = "tbxGlnummer";
            this.tbxGlnummer.Size = new System.Drawing.Size(100, 20);
            this.tbxGlnummer.TabIndex = 25;
            this.tbxGlnummer.TextChanged += new System.EventHandler(this.tbxGlnummer_TextChanged);
            // 
            // lblGlnummer
            // 
            this.lblGlnummer.AutoSize = true;
            this.lblGlnummer.Location = new System.Drawing.Point(13, 67);
            this.lblGlnummer.Name = "lblGlnummer";
            this.lblGlnummer.Size = new System.Drawing.Size(107, 13);
            this.lblGlnummer.TabIndex = 24;
            this.lblGlnummer.Text = "Gliederungsnummer:*";
            // 
            // lblGljahr
            // 
            this.lblGljahr.AutoSize = true;
            this.lblGljahr.Location = new System.Drawing.Point(13, 93);
            this.lblGljahr.Name = "lblGljahr";
            this.lblGljahr.Size = new System.Drawing.Size(79, 13);
            this.lblGljahr.TabIndex = 22;
            this.lblGljahr.Text = "Buchungsjahr:*";
            // 
            // lblGlname
            // 
            this.lblGlname.AutoSize = true;
            this.lblGlname.Location = new System.Drawing.Point(13, 41);
            this.lblGlname.Name = "lblGlname";
            this.lblGlname.Size = new System.Drawing.Size(96, 13);
            this.lblGlname.TabIndex = 21;
            this.lblGlname.Text = "Gliederungsname:*";
            // 
            // lblGltyp
            // 
            this.lblGltyp.AutoSize = true;
            this.lblGltyp.Location = new System.Drawing.Point(13, 14);
            this.lblGltyp.Name = "lblGltyp";
            this.lblGltyp.Size = new System.Drawing.Size(84, 13);
            this.lblGltyp.TabIndex = 19;
            this.lblGltyp.Text = "Gliederungstyp:*";
            // 
            // NewClient
            // 
            this.AcceptButton = this.btnAnlegen;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(600, 565);
            this.ControlBox = false;
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.lblHeader);
            this.Name = "NewClient";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Mandant anlegen";
            this.Load += new System.EventHandler(this.NewClient_Load);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label lblHeader;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.TextBox tbxKey;
        private System.Windows.Forms.Label lblKey;
        private System.Windows.Forms.TextBox tbxVorsitzender;
        private System.Windows.Forms.TextBox tbxKassierer;
        private System.Windows.Forms.TextBox tbxOrt;
        private System.Windows.Forms.TextBox tbxPLZ;
        private System.Windows.Forms.TextBox tbxStrasse;
        private System.Windows.Forms.Label lblVorstizender;
        private System.Windows.Forms.Label lblKassierer;
        private System.Windows.Forms.Label lblOrt;
        private System.Windows.Forms.Label lblPLZ;
        private System.Windows.Forms.Label lblStrasse;
        private System.Windows.Forms.Label lbllänge;
        private System.Windows.Forms.Button btnAbbrechen;
        private System.Windows.Forms.Button btnAnlegen;
        private System.Windows.Forms.Label lblHinweis;
        private System.Windows.Forms.ComboBox cbxGltyp;
        private System.Windows.Forms.TextBox tbxGlname;
        private System.Windows.Forms.TextBox tbxGljahr;
        private System.Windows.Forms.TextBox tbxGlnummer;
        private System.Windows.Forms.Label lblGlnummer;
        private System.Windows.Forms.Label lblGljahr;
        private System.Windows.Forms.Label lblGlname;
        private System.Windows.Forms.Label lblGltyp;
        private System.Windows.Forms.TextBox tbxRevisor2;
        private System.Windows.Forms.TextBox tbxRevisor1;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.TextBox tbxRevisor3;
        private System.Windows.Forms.Label label3;
    }
}
