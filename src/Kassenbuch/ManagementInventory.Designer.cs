using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Kassenbuch
{
    public partial class ManagementInventory : Form
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.label1 = new System.Windows.Forms.Label();
            this.btnSpeichern = new System.Windows.Forms.Button();
            this.dgvBestand = new System.Windows.Forms.DataGridView();
            this.lblInfo = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.dgvBestand)).BeginInit();
            this.SuspendLayout();
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.Location = new System.Drawing.Point(7, 9);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(273, 26);
            this.label1.TabIndex = 0;
            this.label1.Text = "Bestandskontenverwaltung";
            // 
            // btnSpeichern
            // 
            this.btnSpeichern.Location = new System.Drawing.Point(12, 38);
            this.btnSpeichern.Name = "btnSpeichern";
            this.btnSpeichern.Size = new System.Drawing.Size(85, 40);
            this.btnSpeichern.TabIndex = 5;
            this.btnSpeichern.Text = "Unterkonto anlegen";
            this.btnSpeichern.UseVisualStyleBackColor = true;
            this.btnSpeichern.Click += new System.EventHandler(this.btnSpeichern_Click);
            // 
            // dgvBestand
            // 
            this.dgvBestand.AllowUserToAddRows = false;
            this.dgvBestand.AllowUserToDeleteRows = false;
            this.dgvBestand.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dgvBestand.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvBestand.Location = new System.Drawing.Point(12, 150);
            this.dgvBestand.Name = "dgvBestand";
            this.dgvBestand.ReadOnly = true;
            this.dgvBestand.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvBestand.Size = new System.Drawing.Size(450, 213);
            this.dgvBestand.TabIndex = 2;
            this.dgvBestand.CellDoubleClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvBestand_CellDoubleClick);
            // 
            // lblInfo
            // 
            this.lblInfo.Location = new System.Drawing.Point(12, 129);
            this.lblInfo.Name = "lblInfo";
            this.lblInfo.Size = new System.Drawing.Size(446, 18);
            this.lblInfo.TabIndex = 4;
            this.lblInfo.Text = "Zum Öffnen/Bearbeiten Doppelklick, auf den gewünschten Datensatz";
            // 
            // label2
            // 
            this.label2.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label2.ForeColor = System.Drawing.Color.Red;
            this.label2.Location = new System.Drawing.Point(11, 91);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(450, 38);
            this.label2.TabIndex = 5;
            this.label2.Text = "Zum Ändern und Eintragen von Anfangsbeständen bitte unten in der Tabelle das Haup" +
    "tkonto per Doppelklick öffnen";
            // 
            // ManagementInventory
            // 
            this.AcceptButton = this.btnSpeichern;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(473, 375);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.lblInfo);
            this.Controls.Add(this.dgvBestand);
            this.Controls.Add(this.btnSpeichern);
            this.Controls.Add(this.label1);
            this.Location = new System.Drawing.Point(200, 0);
            this.Name = "ManagementInventory";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "Bestandskontenverwaltung";
            this.Load += new System.EventHandler(this.InventoryManagement_Load);
            this.Activated += new System.EventHandler(this.InventoryManagement_Activated);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.InventoryManagement_FormClosing);
            ((System.ComponentModel.ISupportInitialize)(this.dgvBestand)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion

        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Button btnSpeichern;
        private System.Windows.Forms.DataGridView dgvBestand;
        private System.Windows.Forms.Label lblInfo;
        private System.Windows.Forms.Label label2;
    }
}
