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
            return ListToDataSet("Zuwendung", "Donation", donations);
        }

        internal static DataSet ListToDataSet(string table, string column, List<string> entries)
        {
            DataSet ds = new DataSet();
            DataTable dt = ds.Tables.Add(table);
            dt.Columns.Add(column);
            foreach (string entry in entries)
            {
                if (entry != "") dt.Rows.Add(entry);
            }
            return ds;
        }
    }
}
