namespace Kassenbuch.Reports {
    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    public partial class TelnoLixDataSet : global::System.Data.DataSet {
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        public partial class RBBestandRow : global::System.Data.DataRow {

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKontenartNull() {
                return this.IsNull(this.tableRBBestand.KontenartColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKontenartNull() {
                this[this.tableRBBestand.KontenartColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAnfangsbestandNull() {
                return this.IsNull(this.tableRBBestand.AnfangsbestandColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAnfangsbestandNull() {
                this[this.tableRBBestand.AnfangsbestandColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsEinnahmenNull() {
                return this.IsNull(this.tableRBBestand.EinnahmenColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetEinnahmenNull() {
                this[this.tableRBBestand.EinnahmenColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAusgabenNull() {
                return this.IsNull(this.tableRBBestand.AusgabenColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAusgabenNull() {
                this[this.tableRBBestand.AusgabenColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGruppierungNull() {
                return this.IsNull(this.tableRBBestand.GruppierungColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGruppierungNull() {
                this[this.tableRBBestand.GruppierungColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsSummeNull() {
                return this.IsNull(this.tableRBBestand.SummeColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetSummeNull() {
                this[this.tableRBBestand.SummeColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public class RBAnlagenRow : global::System.Data.DataRow {
            
            private RBAnlagenDataTable tableRBAnlagen;

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal RBAnlagenRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tableRBAnlagen = ((RBAnlagenDataTable)(this.Table));
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Wert {
                get {
                    try {
                        return ((string)(this[this.tableRBAnlagen.WertColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Wert in Tabelle RBAnlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableRBAnlagen.WertColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string WertAlt {
                get {
                    try {
                        return ((string)(this[this.tableRBAnlagen.WertAltColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte WertAlt in Tabelle RBAnlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableRBAnlagen.WertAltColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Abschreibungen {
                get {
                    try {
                        return ((string)(this[this.tableRBAnlagen.AbschreibungenColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Abschreibungen in Tabelle RBAnlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableRBAnlagen.AbschreibungenColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Verkauf {
                get {
                    try {
                        return ((string)(this[this.tableRBAnlagen.VerkaufColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Verkauf in Tabelle RBAnlagen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableRBAnlagen.VerkaufColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsWertNull() {
                return this.IsNull(this.tableRBAnlagen.WertColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetWertNull() {
                this[this.tableRBAnlagen.WertColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsWertAltNull() {
                return this.IsNull(this.tableRBAnlagen.WertAltColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetWertAltNull() {
                this[this.tableRBAnlagen.WertAltColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAbschreibungenNull() {
                return this.IsNull(this.tableRBAnlagen.AbschreibungenColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAbschreibungenNull() {
                this[this.tableRBAnlagen.AbschreibungenColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsVerkaufNull() {
                return this.IsNull(this.tableRBAnlagen.VerkaufColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetVerkaufNull() {
                this[this.tableRBAnlagen.VerkaufColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public class AusgabenRow : global::System.Data.DataRow {
            
            private AusgabenDataTable tableAusgaben;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal AusgabenRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tableAusgaben = ((AusgabenDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string aKontonummer {
                get {
                    try {
                        return ((string)(this[this.tableAusgaben.aKontonummerColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte aKontonummer in Tabelle Ausgaben ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAusgaben.aKontonummerColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string aKonto {
                get {
                    try {
                        return ((string)(this[this.tableAusgaben.aKontoColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte aKonto in Tabelle Ausgaben ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAusgaben.aKontoColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Summe {
                get {
                    try {
                        return ((string)(this[this.tableAusgaben.SummeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Summe in Tabelle Ausgaben ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAusgaben.SummeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsaKontonummerNull() {
                return this.IsNull(this.tableAusgaben.aKontonummerColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetaKontonummerNull() {
                this[this.tableAusgaben.aKontonummerColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsaKontoNull() {
                return this.IsNull(this.tableAusgaben.aKontoColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetaKontoNull() {
                this[this.tableAusgaben.aKontoColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsSummeNull() {
                return this.IsNull(this.tableAusgaben.SummeColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetSummeNull() {
                this[this.tableAusgaben.SummeColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public class EinnahmenRow : global::System.Data.DataRow {
            
            private EinnahmenDataTable tableEinnahmen;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal EinnahmenRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tableEinnahmen = ((EinnahmenDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string eKontonummer {
                get {
                    try {
                        return ((string)(this[this.tableEinnahmen.eKontonummerColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte eKontonummer in Tabelle Einnahmen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableEinnahmen.eKontonummerColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string eKonto {
                get {
                    try {
                        return ((string)(this[this.tableEinnahmen.eKontoColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte eKonto in Tabelle Einnahmen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableEinnahmen.eKontoColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string HPKSumme {
                get {
                    try {
                        return ((string)(this[this.tableEinnahmen.HPKSummeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte HPKSumme in Tabelle Einnahmen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableEinnahmen.HPKSummeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string UKSumme {
                get {
                    try {
                        return ((string)(this[this.tableEinnahmen.UKSummeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte UKSumme in Tabelle Einnahmen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableEinnahmen.UKSummeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IseKontonummerNull() {
                return this.IsNull(this.tableEinnahmen.eKontonummerColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SeteKontonummerNull() {
                this[this.tableEinnahmen.eKontonummerColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IseKontoNull() {
                return this.IsNull(this.tableEinnahmen.eKontoColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SeteKontoNull() {
                this[this.tableEinnahmen.eKontoColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsHPKSummeNull() {
                return this.IsNull(this.tableEinnahmen.HPKSummeColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetHPKSummeNull() {
                this[this.tableEinnahmen.HPKSummeColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsUKSummeNull() {
                return this.IsNull(this.tableEinnahmen.UKSummeColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetUKSummeNull() {
                this[this.tableEinnahmen.UKSummeColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public class MandantRow : global::System.Data.DataRow {
            
            private MandantDataTable tableMandant;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal MandantRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tableMandant = ((MandantDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Gliederungsname {
                get {
                    try {
                        return ((string)(this[this.tableMandant.GliederungsnameColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Gliederungsname in Tabelle Mandant ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableMandant.GliederungsnameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Gliederungsnummer {
                get {
                    try {
                        return ((string)(this[this.tableMandant.GliederungsnummerColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Gliederungsnummer in Tabelle Mandant ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableMandant.GliederungsnummerColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Ebene {
                get {
                    try {
                        return ((string)(this[this.tableMandant.EbeneColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Ebene in Tabelle Mandant ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableMandant.EbeneColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Kassierer {
                get {
                    try {
                        return ((string)(this[this.tableMandant.KassiererColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Kassierer in Tabelle Mandant ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableMandant.KassiererColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Vorsitzender {
                get {
                    try {
                        return ((string)(this[this.tableMandant.VorsitzenderColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Vorsitzender in Tabelle Mandant ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableMandant.VorsitzenderColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Strasse {
                get {
                    try {
                        return ((string)(this[this.tableMandant.StrasseColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Strasse in Tabelle Mandant ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableMandant.StrasseColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string PLZ {
                get {
                    try {
                        return ((string)(this[this.tableMandant.PLZColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte PLZ in Tabelle Mandant ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableMandant.PLZColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Ort {
                get {
                    try {
                        return ((string)(this[this.tableMandant.OrtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Ort in Tabelle Mandant ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableMandant.OrtColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Revisor1 {
                get {
                    try {
                        return ((string)(this[this.tableMandant.Revisor1Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Revisor1 in Tabelle Mandant ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableMandant.Revisor1Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Revisor2 {
                get {
                    try {
                        return ((string)(this[this.tableMandant.Revisor2Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Revisor2 in Tabelle Mandant ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableMandant.Revisor2Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Revisor3 {
                get {
                    try {
                        return ((string)(this[this.tableMandant.Revisor3Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Revisor3 in Tabelle Mandant ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableMandant.Revisor3Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Unterzeichner {
                get {
                    try {
                        return ((string)(this[this.tableMandant.UnterzeichnerColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Unterzeichner in Tabelle Mandant ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableMandant.UnterzeichnerColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGliederungsnameNull() {
                return this.IsNull(this.tableMandant.GliederungsnameColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGliederungsnameNull() {
                this[this.tableMandant.GliederungsnameColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGliederungsnummerNull() {
                return this.IsNull(this.tableMandant.GliederungsnummerColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGliederungsnummerNull() {
                this[this.tableMandant.GliederungsnummerColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsEbeneNull() {
                return this.IsNull(this.tableMandant.EbeneColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetEbeneNull() {
                this[this.tableMandant.EbeneColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKassiererNull() {
                return this.IsNull(this.tableMandant.KassiererColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKassiererNull() {
                this[this.tableMandant.KassiererColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsVorsitzenderNull() {
                return this.IsNull(this.tableMandant.VorsitzenderColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetVorsitzenderNull() {
                this[this.tableMandant.VorsitzenderColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsStrasseNull() {
                return this.IsNull(this.tableMandant.StrasseColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetStrasseNull() {
                this[this.tableMandant.StrasseColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsPLZNull() {
                return this.IsNull(this.tableMandant.PLZColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetPLZNull() {
                this[this.tableMandant.PLZColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsOrtNull() {
                return this.IsNull(this.tableMandant.OrtColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetOrtNull() {
                this[this.tableMandant.OrtColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsRevisor1Null() {
                return this.IsNull(this.tableMandant.Revisor1Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetRevisor1Null() {
                this[this.tableMandant.Revisor1Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsRevisor2Null() {
                return this.IsNull(this.tableMandant.Revisor2Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetRevisor2Null() {
                this[this.tableMandant.Revisor2Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsRevisor3Null() {
                return this.IsNull(this.tableMandant.Revisor3Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetRevisor3Null() {
                this[this.tableMandant.Revisor3Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsUnterzeichnerNull() {
                return this.IsNull(this.tableMandant.UnterzeichnerColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetUnterzeichnerNull() {
                this[this.tableMandant.UnterzeichnerColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public partial class PersonenRow : global::System.Data.DataRow {
            
            private PersonenDataTable tablePersonen;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal PersonenRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tablePersonen = ((PersonenDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Vorname {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.VornameColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Vorname in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.VornameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Nachname {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.NachnameColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Nachname in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.NachnameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Strasse {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.StrasseColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Strasse in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.StrasseColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string PLZ {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.PLZColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte PLZ in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.PLZColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Ort {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.OrtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Ort in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.OrtColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Betrag {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.BetragColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Betrag in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.BetragColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Mitgliedsnummer {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.MitgliedsnummerColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Mitgliedsnummer in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.MitgliedsnummerColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Belegnummer {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.BelegnummerColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Belegnummer in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.BelegnummerColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Datum {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.DatumColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Datum in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.DatumColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string QuittungsNr {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.QuittungsNrColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte QuittungsNr in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.QuittungsNrColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string AdrID {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.AdrIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte AdrID in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.AdrIDColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string AdressArt {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.AdressArtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte AdressArt in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.AdressArtColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string LKZ {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.LKZColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte LKZ in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.LKZColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Mitglied {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.MitgliedColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Mitglied in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.MitgliedColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Konto1 {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.Konto1Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Konto1 in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.Konto1Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Zuwendungsart {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.ZuwendungsartColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Zuwendungsart in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.ZuwendungsartColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Konto2 {
                get {
                    try {
                        return ((string)(this[this.tablePersonen.Konto2Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Konto2 in Tabelle Personen ist DBNull.", e);
                    }
                }
                set {
                    this[this.tablePersonen.Konto2Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsVornameNull() {
                return this.IsNull(this.tablePersonen.VornameColumn);
            }
        }
    }
}

#pragma warning restore 1591
