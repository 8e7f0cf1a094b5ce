/*
 * Holds per-user settings through ApplicationSettingsBase. Each property reads and writes the
 * store under its own name. Until a user value exists, the property falls back to its
 * DefaultSettingValue string, converted to the property's type.
 */
using System.Configuration;

namespace Kassenbuch.Properties
{
    // Benutzereinstellungen des Programms
    internal sealed class Settings : ApplicationSettingsBase
    {
        // Pfad der BackEnd.mdb; leer heißt <Programmordner>\MDB\BackEnd.mdb
        [UserScopedSetting, DefaultSettingValue("")]
        public string BackEndConnect
        {
            // The key must equal the property name, because ApplicationSettingsBase registers each
            // setting under its property's name; any other key throws
            // SettingsPropertyNotFoundException.
            get { return (string)this["BackEndConnect"]; }
            // Setting only changes the value in memory; it reaches the user's config file when
            // Save is called on the settings object.
            set { this["BackEndConnect"] = value; }
        }

        // Dieser Rechner ist im Netz des Verbands
        [UserScopedSetting, DefaultSettingValue("False")]
        public bool InVPN
        {
            // The default string "False" is converted to a bool, so a user without a saved value
            // gets false.
            get { return (bool)this["InVPN"]; }
            set { this["InVPN"] = value; }
        }

        // Seitenränder der Quittungen
        [UserScopedSetting, DefaultSettingValue("0")]
        public double ReceiptLeft
        {
            get { return (double)this["ReceiptLeft"]; }
            set { this["ReceiptLeft"] = value; }
        }

        /// <summary>
        /// Right margin, stored and defaulted like ReceiptLeft; all four receipt margins start at
        /// 0.
        /// </summary>
        [UserScopedSetting, DefaultSettingValue("0")]
        public double ReceiptRight
        {
            get { return (double)this["ReceiptRight"]; }
            set { this["ReceiptRight"] = value; }
        }

        [UserScopedSetting, DefaultSettingValue("0")]
        public double ReceiptTop
        {
            get { return (double)this["ReceiptTop"]; }
            set { this["ReceiptTop"] = value; }
        }

        [UserScopedSetting, DefaultSettingValue("0")]
        public double ReceiptBottom
        {
            get { return (double)this["ReceiptBottom"]; }
            set { this["ReceiptBottom"] = value; }
        }

        // FTP-Server des Landesverbands für den Upload der Jahresabschlussdateien und der lokale Ausweichserver
        [UserScopedSetting, DefaultSettingValue("203.0.113.10")]
        public string FtpHostName
        {
            get { return (string)this["FtpHostName"]; }
            set { this["FtpHostName"] = value; }
        }

        [UserScopedSetting, DefaultSettingValue("10.0.0.137")]
        public string FtpAlternateHostName
        {
            get { return (string)this["FtpAlternateHostName"]; }
            set { this["FtpAlternateHostName"] = value; }
        }

        /// <summary>
        /// 21 is the standard FTP control port.
        /// </summary>
        [UserScopedSetting, DefaultSettingValue("21")]
        public int FtpPortNumber
        {
            get { return (int)this["FtpPortNumber"]; }
            set { this["FtpPortNumber"] = value; }
        }
    }
}
