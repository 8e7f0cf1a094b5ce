/*
 * Shows one client record in an edit dialog and writes changes back through a second Client
 * object. The Load handler copies the id from client into save_client, reads the record into
 * client and fills the controls. The Save button copies the edited text into save_client and calls
 * UpdateClient when no error is flagged and the code check passes; otherwise it lists the
 * collected messages. Disable and delete act on the loaded client.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Kassenbuch
{
  public partial class EditClient : Form
  {
    /// <summary>
    /// Load copies this object's client_id into save_client, so the caller must set it to the
    /// record to edit before the form is shown.
    /// </summary>
    public Classes.Client client = new Classes.Client();
    Classes.Global global = new Classes.Global();
    /// <summary>
    /// Receives the edited values, while client keeps the loaded ones so the save can compare the
    /// new ident with the old one.
    /// </summary>
    Classes.Client save_client = new Classes.Client();

    public EditClient()
    {
      InitializeComponent();
    }

    private void EditClient_Load(object sender, EventArgs e)
    {
      save_client.client_id = client.client_id;
      client.GetClient();
      client.GetClientTiers();
      cbxGltyp.DataSource = client.client_tiers;
      cbxGltyp.SelectedItem = client.Client_tier;
      tbxGlname.Text = client.Client_name;
      tbxGlnummer.Text = client.Client_ident;
      tbxGljahr.Text = client.Booking_year.ToString();
      tbxStrasse.Text = client.Street;
      tbxOrt.Text = client.Location;
      tbxPLZ.Text = client.Post_code.ToString();
      tbxKassierer.Text = client.Cashier;
      tbxVorsitzender.Text = client.Chairperson;
      tbxRevisor1.Text = client.Controller1;
      tbxRevisor2.Text = client.Controller2;
      tbxRevisor3.Text = client.Controller3;
      // Tier and booking year are shown but locked, so they are saved exactly as loaded.
      cbxGltyp.Enabled = false; //user can't change Combobox
      tbxGljahr.Enabled = false; 
      // Delete is offered only when the loaded ident equals the test or training ident.
      if (client.Client_ident == client.test_client || client.Client_ident == client.training_client)
      {
        btnDelete.Visible = true;
      }
    }

    private void tbxGlnummer_TextChanged(object sender, EventArgs e)
    {
      int len = tbxGlnummer.Text.Length;
      // Shows how many characters are left, matching the box's MaxLength of 12: ident "12345"
      // shows 7.
      lbllänge.Text = Convert.ToString(12 - len);
    }

    private void btnAnlegen_Click(object sender, EventArgs e)
    {
      // An empty tier text stores null; otherwise the list position of the selected entry becomes
      // the tier id.
      if(cbxGltyp.SelectedItem.ToString() == "")
      {
        save_client.Client_tier_id = null;
      }
      else
      {
        save_client.Client_tier_id = Convert.ToInt16(cbxGltyp.SelectedIndex);
      }
      save_client.Client_name = tbxGlname.Text;
      save_client.Client_ident = tbxGlnummer.Text;
      // A non-numeric ident is saved as an empty string.
      if (!global.IsNumber64(tbxGlnummer.Text))
      {
        save_client.Client_ident = "";
      }
      // Example: test ident with name "Kasse Nord" (10 characters, starts "Kasse") becomes
      // "Testmandant Kasse Nord"; the prefix check stops a second prefix on later saves, and names
      // of five characters or fewer stay unchanged.
      if (save_client.Client_ident == client.test_client && save_client.Client_name.Length > 5 && save_client.Client_name.Substring(0,5) != "Testm")
      {
        save_client.Client_name = "Testmandant " + save_client.Client_name;
      }
      if(save_client.Client_ident == client.training_client && save_client.Client_name.Length > 5 && save_client.Client_name.Substring(0,5) != "Schul")
      {              
        save_client.Client_name = "Schulungsmandant " + save_client.Client_name;
      }
      // A non-numeric year is saved as 0.
      if (global.IsNumber64(tbxGljahr.Text))
      {
        save_client.Booking_year = Convert.ToInt32(tbxGljahr.Text);
      }
      else
      {
        save_client.Booking_year = 0;
      }
      save_client.Street = tbxStrasse.Text;
      save_client.Location = tbxOrt.Text;
      save_client.Post_code = tbxPLZ.Text;
      save_client.Cashier = tbxKassierer.Text;
      save_client.Chairperson = tbxVorsitzender.Text;
      save_client.Controller1 = tbxRevisor1.Text;
      save_client.Controller2 = tbxRevisor2.Text;
      save_client.Controller3 = tbxRevisor3.Text;
      if (!save_client.error)
      {
        // The code check is waived for the test and training idents and when the ident is
        // unchanged from the loaded record.
        if (global.CheckKey(Convert.ToInt64(tbxGlnummer.Text), tbxKey.Text)  || tbxGlnummer.Text == save_client.test_client
          || tbxGlnummer.Text == save_client.training_client || save_client.Client_ident == client.Client_ident)
        {
          save_client.UpdateClient();
          Close();
        }
        else
        {
          MessageBox.Show("Der Freischaltcode ist ungültig!\r\nMögliche Ursachen:" +
            "\r\n- Bindestriche weggelassen\r\n- Zahlendreher\r\n- falsche Gliederungsnummer\r\n- falscher Code vom LV/BZ" +
            "\r\nBitte ggf. mit dem LV/BZ in Verbindung setzen.",
            "Aktivierung fehlgeschagen", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
      }
      else
      {
        MissedInfo();
      }
    }

    private void MissedInfo()
    {
      // Numbers each message from 1, e.g. "[1] text", then clears the flag and list so the next
      // save starts fresh.
      string str_display = "Angaben unvollständig!\r\n\r\n";
      int i = 0;
      foreach (var msg in save_client.error_msg)
      {
        i++;
        str_display += "[" + i +"] " + msg + "\r\n";
      }
      MessageBox.Show(str_display, "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Error);
      save_client.error = false;
      save_client.error_msg = new List<string>();
    }

    private void btnAbbrechen_Click(object sender, EventArgs e)
    {
      // Button2 makes No the default, so Enter does not discard changes.
      DialogResult dr = MessageBox.Show("Änderungen verwerfen?",
        "Abbrechen", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2);
      if (dr == DialogResult.Yes)
      {
        this.Close();
      }
    }

    private void btnDelete_Click(object sender, EventArgs e)
    {
      DialogResult dr = MessageBox.Show("Den ausgewählten Mandanten wirklich löschen?",
        "Mandant löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
      if(dr == DialogResult.Yes)
      {
        client.DeleteClient();
        MessageBox.Show("Der Mandant wurde erfolgreich gelöscht.", "Mandant gelöscht", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
        Close();
      }
    }

    private void btnDisable_Click(object sender, EventArgs e)
    {
      DialogResult dr = MessageBox.Show("Den ausgewählten Mandanten wirklich deaktivieren?",
        "Mandant deaktivieren", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
      if (dr == DialogResult.Yes)
      {
        if (client.DisableClient())
        {
          MessageBox.Show("Der Mandant wurde erfolgreich deaktiviert.", "Mandant deaktiviert", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
        }
        // The form closes after confirmation whether or not disabling succeeded.
        Close();
      }
    }
  }
}
