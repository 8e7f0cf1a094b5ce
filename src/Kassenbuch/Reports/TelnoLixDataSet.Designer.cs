namespace Kassenbuch.Reports {
    
    
    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    public partial class TelnoLixDataSet : global::System.Data.DataSet {
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        public partial class PersonenRow : global::System.Data.DataRow {
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetVornameNull() {
                this[this.tablePersonen.VornameColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsNachnameNull() {
                return this.IsNull(this.tablePersonen.NachnameColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetNachnameNull() {
                this[this.tablePersonen.NachnameColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsStrasseNull() {
                return this.IsNull(this.tablePersonen.StrasseColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetStrasseNull() {
                this[this.tablePersonen.StrasseColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsPLZNull() {
                return this.IsNull(this.tablePersonen.PLZColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetPLZNull() {
                this[this.tablePersonen.PLZColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsOrtNull() {
                return this.IsNull(this.tablePersonen.OrtColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetOrtNull() {
                this[this.tablePersonen.OrtColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsBetragNull() {
                return this.IsNull(this.tablePersonen.BetragColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetBetragNull() {
                this[this.tablePersonen.BetragColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsMitgliedsnummerNull() {
                return this.IsNull(this.tablePersonen.MitgliedsnummerColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetMitgliedsnummerNull() {
                this[this.tablePersonen.MitgliedsnummerColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsBelegnummerNull() {
                return this.IsNull(this.tablePersonen.BelegnummerColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetBelegnummerNull() {
                this[this.tablePersonen.BelegnummerColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsDatumNull() {
                return this.IsNull(this.tablePersonen.DatumColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetDatumNull() {
                this[this.tablePersonen.DatumColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsQuittungsNrNull() {
                return this.IsNull(this.tablePersonen.QuittungsNrColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetQuittungsNrNull() {
                this[this.tablePersonen.QuittungsNrColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAdrIDNull() {
                return this.IsNull(this.tablePersonen.AdrIDColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAdrIDNull() {
                this[this.tablePersonen.AdrIDColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAdressArtNull() {
                return this.IsNull(this.tablePersonen.AdressArtColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAdressArtNull() {
                this[this.tablePersonen.AdressArtColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLKZNull() {
                return this.IsNull(this.tablePersonen.LKZColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLKZNull() {
                this[this.tablePersonen.LKZColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsMitgliedNull() {
                return this.IsNull(this.tablePersonen.MitgliedColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetMitgliedNull() {
                this[this.tablePersonen.MitgliedColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKonto1Null() {
                return this.IsNull(this.tablePersonen.Konto1Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKonto1Null() {
                this[this.tablePersonen.Konto1Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsZuwendungsartNull() {
                return this.IsNull(this.tablePersonen.ZuwendungsartColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetZuwendungsartNull() {
                this[this.tablePersonen.ZuwendungsartColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKonto2Null() {
                return this.IsNull(this.tablePersonen.Konto2Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKonto2Null() {
                this[this.tablePersonen.Konto2Column] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public class AnlagenRow : global::System.Data.DataRow {
            
            private AnlagenDataTable tableAnlagen;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal AnlagenRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tableAnlagen = ((AnlagenDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Anlagekonto {
                get {
                    try {
                        return ((string)(this[this.tableAnlagen.AnlagekontoColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Anlagekonto in Tabelle Anlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAnlagen.AnlagekontoColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Kontobezeichnung {
                get {
                    try {
                        return ((string)(this[this.tableAnlagen.KontobezeichnungColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Kontobezeichnung in Tabelle Anlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAnlagen.KontobezeichnungColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Kaufkonto {
                get {
                    try {
                        return ((string)(this[this.tableAnlagen.KaufkontoColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Kaufkonto in Tabelle Anlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAnlagen.KaufkontoColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Kaufbetrag {
                get {
                    try {
                        return ((string)(this[this.tableAnlagen.KaufbetragColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Kaufbetrag in Tabelle Anlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAnlagen.KaufbetragColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Verkaufbetrag {
                get {
                    try {
                        return ((string)(this[this.tableAnlagen.VerkaufbetragColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Verkaufbetrag in Tabelle Anlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAnlagen.VerkaufbetragColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Abschreibung {
                get {
                    try {
                        return ((string)(this[this.tableAnlagen.AbschreibungColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Abschreibung in Tabelle Anlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAnlagen.AbschreibungColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KaufbetragAktuell {
                get {
                    try {
                        return ((string)(this[this.tableAnlagen.KaufbetragAktuellColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KaufbetragAktuell in Tabelle Anlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAnlagen.KaufbetragAktuellColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string VerkaufbetragAktuell {
                get {
                    try {
                        return ((string)(this[this.tableAnlagen.VerkaufbetragAktuellColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte VerkaufbetragAktuell in Tabelle Anlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAnlagen.VerkaufbetragAktuellColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string AbschreibungAktuell {
                get {
                    try {
                        return ((string)(this[this.tableAnlagen.AbschreibungAktuellColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte AbschreibungAktuell in Tabelle Anlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAnlagen.AbschreibungAktuellColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Anschaffungsdatum {
                get {
                    try {
                        return ((string)(this[this.tableAnlagen.AnschaffungsdatumColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Anschaffungsdatum in Tabelle Anlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAnlagen.AnschaffungsdatumColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string WertAlt {
                get {
                    try {
                        return ((string)(this[this.tableAnlagen.WertAltColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte WertAlt in Tabelle Anlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAnlagen.WertAltColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Wert {
                get {
                    try {
                        return ((string)(this[this.tableAnlagen.WertColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Wert in Tabelle Anlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAnlagen.WertColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Anlage {
                get {
                    try {
                        return ((string)(this[this.tableAnlagen.AnlageColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Anlage in Tabelle Anlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAnlagen.AnlageColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAnlagekontoNull() {
                return this.IsNull(this.tableAnlagen.AnlagekontoColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAnlagekontoNull() {
                this[this.tableAnlagen.AnlagekontoColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKontobezeichnungNull() {
                return this.IsNull(this.tableAnlagen.KontobezeichnungColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKontobezeichnungNull() {
                this[this.tableAnlagen.KontobezeichnungColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKaufkontoNull() {
                return this.IsNull(this.tableAnlagen.KaufkontoColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKaufkontoNull() {
                this[this.tableAnlagen.KaufkontoColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKaufbetragNull() {
                return this.IsNull(this.tableAnlagen.KaufbetragColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKaufbetragNull() {
                this[this.tableAnlagen.KaufbetragColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsVerkaufbetragNull() {
                return this.IsNull(this.tableAnlagen.VerkaufbetragColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetVerkaufbetragNull() {
                this[this.tableAnlagen.VerkaufbetragColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAbschreibungNull() {
                return this.IsNull(this.tableAnlagen.AbschreibungColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAbschreibungNull() {
                this[this.tableAnlagen.AbschreibungColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKaufbetragAktuellNull() {
                return this.IsNull(this.tableAnlagen.KaufbetragAktuellColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKaufbetragAktuellNull() {
                this[this.tableAnlagen.KaufbetragAktuellColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsVerkaufbetragAktuellNull() {
                return this.IsNull(this.tableAnlagen.VerkaufbetragAktuellColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetVerkaufbetragAktuellNull() {
                this[this.tableAnlagen.VerkaufbetragAktuellColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAbschreibungAktuellNull() {
                return this.IsNull(this.tableAnlagen.AbschreibungAktuellColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAbschreibungAktuellNull() {
                this[this.tableAnlagen.AbschreibungAktuellColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAnschaffungsdatumNull() {
                return this.IsNull(this.tableAnlagen.AnschaffungsdatumColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAnschaffungsdatumNull() {
                this[this.tableAnlagen.AnschaffungsdatumColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsWertAltNull() {
                return this.IsNull(this.tableAnlagen.WertAltColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetWertAltNull() {
                this[this.tableAnlagen.WertAltColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsWertNull() {
                return this.IsNull(this.tableAnlagen.WertColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetWertNull() {
                this[this.tableAnlagen.WertColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAnlageNull() {
                return this.IsNull(this.tableAnlagen.AnlageColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAnlageNull() {
                this[this.tableAnlagen.AnlageColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public class QuittungenRow : global::System.Data.DataRow {
            
            private QuittungenDataTable tableQuittungen;
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal QuittungenRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tableQuittungen = ((QuittungenDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Nachname {
                get {
                    try {
                        return ((string)(this[this.tableQuittungen.NachnameColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Nachname in Tabelle Quittungen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittungen.NachnameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Vorname {
                get {
                    try {
                        return ((string)(this[this.tableQuittungen.VornameColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Vorname in Tabelle Quittungen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittungen.VornameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Strasse {
                get {
                    try {
                        return ((string)(this[this.tableQuittungen.StrasseColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Strasse in Tabelle Quittungen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittungen.StrasseColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string PLZ {
                get {
                    try {
                        return ((string)(this[this.tableQuittungen.PLZColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte PLZ in Tabelle Quittungen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittungen.PLZColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Ort {
                get {
                    try {
                        return ((string)(this[this.tableQuittungen.OrtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Ort in Tabelle Quittungen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittungen.OrtColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Betrag {
                get {
                    try {
                        return ((string)(this[this.tableQuittungen.BetragColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Betrag in Tabelle Quittungen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittungen.BetragColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Datum {
                get {
                    try {
                        return ((string)(this[this.tableQuittungen.DatumColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Datum in Tabelle Quittungen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittungen.DatumColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string QuittungsNr {
                get {
                    try {
                        return ((string)(this[this.tableQuittungen.QuittungsNrColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte QuittungsNr in Tabelle Quittungen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittungen.QuittungsNrColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Zuwendungsart {
                get {
                    try {
                        return ((string)(this[this.tableQuittungen.ZuwendungsartColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Zuwendungsart in Tabelle Quittungen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittungen.ZuwendungsartColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Bezirk {
                get {
                    try {
                        return ((string)(this[this.tableQuittungen.BezirkColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Bezirk in Tabelle Quittungen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittungen.BezirkColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsNachnameNull() {
                return this.IsNull(this.tableQuittungen.NachnameColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetNachnameNull() {
                this[this.tableQuittungen.NachnameColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsVornameNull() {
                return this.IsNull(this.tableQuittungen.VornameColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetVornameNull() {
                this[this.tableQuittungen.VornameColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsStrasseNull() {
                return this.IsNull(this.tableQuittungen.StrasseColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetStrasseNull() {
                this[this.tableQuittungen.StrasseColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsPLZNull() {
                return this.IsNull(this.tableQuittungen.PLZColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetPLZNull() {
                this[this.tableQuittungen.PLZColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsOrtNull() {
                return this.IsNull(this.tableQuittungen.OrtColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetOrtNull() {
                this[this.tableQuittungen.OrtColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsBetragNull() {
                return this.IsNull(this.tableQuittungen.BetragColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetBetragNull() {
                this[this.tableQuittungen.BetragColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsDatumNull() {
                return this.IsNull(this.tableQuittungen.DatumColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetDatumNull() {
                this[this.tableQuittungen.DatumColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsQuittungsNrNull() {
                return this.IsNull(this.tableQuittungen.QuittungsNrColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetQuittungsNrNull() {
                this[this.tableQuittungen.QuittungsNrColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsZuwendungsartNull() {
                return this.IsNull(this.tableQuittungen.ZuwendungsartColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetZuwendungsartNull() {
                this[this.tableQuittungen.ZuwendungsartColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsBezirkNull() {
                return this.IsNull(this.tableQuittungen.BezirkColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetBezirkNull() {
                this[this.tableQuittungen.BezirkColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public partial class QuittungRow : global::System.Data.DataRow {
            
            private QuittungDataTable tableQuittung;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal QuittungRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tableQuittung = ((QuittungDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Nachname {
                get {
                    try {
                        return ((string)(this[this.tableQuittung.NachnameColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Nachname in Tabelle Quittung ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittung.NachnameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Vorname {
                get {
                    try {
                        return ((string)(this[this.tableQuittung.VornameColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Vorname in Tabelle Quittung ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittung.VornameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string SumBetrag {
                get {
                    try {
                        return ((string)(this[this.tableQuittung.SumBetragColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte SumBetrag in Tabelle Quittung ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittung.SumBetragColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Anzahl {
                get {
                    try {
                        return ((string)(this[this.tableQuittung.AnzahlColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Anzahl in Tabelle Quittung ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittung.AnzahlColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Strasse {
                get {
                    try {
                        return ((string)(this[this.tableQuittung.StrasseColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Strasse in Tabelle Quittung ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittung.StrasseColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Ort {
                get {
                    try {
                        return ((string)(this[this.tableQuittung.OrtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Ort in Tabelle Quittung ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittung.OrtColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string PLZ {
                get {
                    try {
                        return ((string)(this[this.tableQuittung.PLZColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte PLZ in Tabelle Quittung ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittung.PLZColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string MinDatum {
                get {
                    try {
                        return ((string)(this[this.tableQuittung.MinDatumColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte MinDatum in Tabelle Quittung ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittung.MinDatumColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string MaxDatum {
                get {
                    try {
                        return ((string)(this[this.tableQuittung.MaxDatumColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte MaxDatum in Tabelle Quittung ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittung.MaxDatumColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Zuwendungsart {
                get {
                    try {
                        return ((string)(this[this.tableQuittung.ZuwendungsartColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Zuwendungsart in Tabelle Quittung ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableQuittung.ZuwendungsartColumn] = value;
                }
            }
        }
    }
}
#pragma warning restore 1591
