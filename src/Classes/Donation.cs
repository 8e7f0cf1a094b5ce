using System.Collections.Generic;
using System.Data;

namespace Classes
{
    // Zuwendungsarten; die Formulare wählen Index 1 für Konten 22xx und Index 2 für Konten 21xx
    public class Donation
    {
        private List<string> donations = new List<string> { "", "Geldzuwendung", "Mandatsträgerbeitrag", "Verzicht auf Erstattung" };

        public List<string> GetDonationList()
        {
            return new List<string>(donations);
        }

        // Tabelle "Zuwendung", Spalte "Donation", ohne den leeren Eintrag
        public DataSet GetDonationForList()
        {
            DataSet ds = new DataSet();
            DataTable dt = ds.Tables.Add("Zuwendung");
            dt.Columns.Add("Donation");
            foreach (string donation in donations)
            {
                if (donation != "") dt.Rows.Add(donation);
            }
            return ds;
        }
    }
}
