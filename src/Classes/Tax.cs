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
            return Donation.ListToDataSet("Steuer", "Tax", taxes);
        }
    }
}
