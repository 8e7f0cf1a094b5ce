using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.Windows.Forms;

namespace Classes
{
    // Gemeinsame Prüfungen, Farben, Platzhalter und Einstellungen der Formulare und Klassen
    public class Global
    {
        public Color alertColor = Color.FromArgb(255, 192, 192);   // Pflichtfeld fehlt
        public Color stdColor = SystemColors.Window;
        public Color lckColor = Color.Gray;                        // deaktivierte Konten
        // Eintrag 0 ist die Überschrift der Auswahlliste, die übrigen die Platzhalter im Buchungstext
        public List<string> liWildcards = new List<string> { "<Platzhalter>", "@BU_MONAT@", "@BU_VORMONAT@", "@BU_JAHR@" };
        public string version = typeof(Global).Assembly.GetName().Version.ToString();
        // Seitenränder der Quittungen
        public double left, right, top, bottom;

        public bool IsDouble(string value)
        {
            double d;
            return double.TryParse(value, out d);
        }

        public bool IsNumber64(string value)
        {
            long l;
            return long.TryParse(value, out l);
        }

        public bool IsDate(string value)
        {
            DateTime d;
            return DateTime.TryParse(value, out d);
        }

        // Enter druckt einen Bericht, während der Fokus im Datumsfeld bleibt; dessen Leave-Prüfung
        // läuft dann hier. Wahr, wenn beide Felder leer sind oder ein Datum enthalten.
        public bool DatesChecked(TextBox from, TextBox to, EventHandler leave)
        {
            if (from.Focused) leave(from, EventArgs.Empty);
            if (to.Focused) leave(to, EventArgs.Empty);
            return (from.Text == "" || IsDate(from.Text)) && (to.Text == "" || IsDate(to.Text));
        }

        public DataSet convertDataReaderToDataSet(OleDbDataReader reader)
        {
            return new ElveNiaDB().convertDataReaderToDataSet(reader);
        }

        public void GetReceiptGap()
        {
            var setting = new Kassenbuch.Properties.Settings();
            left = setting.ReceiptLeft;
            right = setting.ReceiptRight;
            top = setting.ReceiptTop;
            bottom = setting.ReceiptBottom;
        }

        public void SetRecieptGap()
        {
            var setting = new Kassenbuch.Properties.Settings();
            setting.ReceiptLeft = left;
            setting.ReceiptRight = right;
            setting.ReceiptTop = top;
            setting.ReceiptBottom = bottom;
            setting.Save();
        }

        // Prüft den Freischaltcode eines neuen Mandanten. Das Verfahren des Verbands liegt nicht
        // im Repository; die Prüfung bleibt in Kraft und nimmt keinen Code an. Test- und
        // Schulungsmandant lassen die Aufrufer ohne Code zu.
        public bool CheckKey(long ident, string key)
        {
            return false;
        }

        // Im Netz des Verbands (Einstellung InVPN) dürfen auch Quittungen ab 5000 € gedruckt werden
        public bool isInVPN()
        {
            return new Kassenbuch.Properties.Settings().InVPN;
        }

        // Titel vor dem Vornamen, als reguläre Ausdrücke; bei mehreren Treffern gilt der letzte
        public List<string> getTitle()
        {
            return new List<string> { @"\bDr\.", @"\bProf\.", @"\bProf\. Dr\." };
        }

        // Namenszusätze nach dem Nachnamen, als reguläre Ausdrücke
        public List<string> getAdditionalTitle()
        {
            return new List<string> { @"\bjun\.", @"\bsen\." };
        }
    }
}
