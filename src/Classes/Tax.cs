using System.Collections.Generic;
using System.Data;

namespace Classes
{
    // Steuersätze der Buchungen
    public class Tax
    {
        private List<string> taxes = new List<string> { "", "7%", "19%" };

        public List<string> GetTaxList()
        {
            return new List<string>(taxes);
        }

        // Tabelle "Steuer", Spalte "Tax", ohne den leeren Eintrag
        public DataSet GetDonationForList()
        {
            DataSet ds = new DataSet();
            DataTable dt = ds.Tables.Add("Steuer");
            dt.Columns.Add("Tax");
            foreach (string tax in taxes)
            {
                if (tax != "") dt.Rows.Add(tax);
            }
            return ds;
        }
    }
}
