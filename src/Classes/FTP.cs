using System;
using System.Windows.Forms;

namespace Classes
{
    /// <summary>
    /// Klasse zur Übertragung von Dateien per FTP mit Hilfe der Klasse WinSCP
    /// </summary>
    public class FTP
    {
        private static string _lastFileName;          // Letzter Dateiname
        private string _hostName = new Kassenbuch.Properties.Settings().FtpHostName;           // Pfad des Servers
        private string _alternateHostName = new Kassenbuch.Properties.Settings().FtpAlternateHostName;  // local Pfad, falls der Server außerbetrieb ist
        private string _userName = "ftpuser";          // username für ftp
        private string _password = "<FTP_PASSWORD>";       // Passwort für ftp
        private bool _firstTry = true;                 // Flag ob es der erste Verbindungsversuch ist für switch hostname

        /// <summary>
        /// Methode zur Übertragung von Dateien per FTP
        /// </summary>
        /// <param name="path">Quelle</param>
        /// <param name="gliederung"></param>
        public void uploadFiles(string path, string gliederung)
        {
            try
            {
                // initialisierung der Optionen der Verbindung
                var sessionOptions = new WinSCP.SessionOptions
                {
                    Protocol = WinSCP.Protocol.Ftp,
                    FtpSecure = WinSCP.FtpSecure.ExplicitTls,
                    HostName = _hostName,
                    PortNumber = new Kassenbuch.Properties.Settings().FtpPortNumber,
                    UserName = _userName,
                    Password = _password

                };

                using (var session = new WinSCP.Session())
                {
                    session.FileTransferProgress += SessionFileTransferProgress;

                    session.Open(sessionOptions);
                    if (!session.FileExists(gliederung))
                    {
                        var transferOptions = new WinSCP.TransferOptions();
                        transferOptions.TransferMode = WinSCP.TransferMode.Binary;
                        {
                            WinSCP.TransferOperationResult transferResult;

                            // kompletter Ordner mit Unterordner werden übertragen

                            transferResult = session.PutFiles(path + @"\*", "/" , false ,transferOptions );

                            transferResult.Check();

                            MessageBox.Show("Die Datendateien wurden erfolgreich an den Landesverband übermittelt", "Datenübermittlung erfolgreich", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);


                        }
                    }
                }
            }

            catch (Exception e)
            {
                if (e.Message == "Connection failed." && _firstTry == false)
                {
                    MessageBox.Show("Es konnte keine Verbindung zum Server aufgebaut werden. Bitte die Internetverbindung prüfen.", "Fehler bei der Datenübertragung", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                else if (e.Message == "Connection failed." && _firstTry == true)
                {
                    _firstTry = false; // für den 2. Versuch den lokalen Server
                    _hostName = _alternateHostName; // lokaler Server
                    uploadFiles(path, gliederung); // rekursiv
                }
                else
                    MessageBox.Show(e.Message, "Fehler bei der Datenübertragung", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
         

        }

        // Ereignishandler WinScp - im Moment nicht verwendet
        private static void SessionFileTransferProgress(
            object sender, WinSCP.FileTransferProgressEventArgs e)
        {
        }
    }
}
