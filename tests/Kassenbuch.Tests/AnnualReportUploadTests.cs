/*
 * The tests start a throwaway FTP server as a Python child process in a temporary folder and read
 * its port from the process's standard output. They store that port in the program's settings and
 * then run a real upload through Classes.FTP. The first test drives the year-end close in the
 * report window and reads the uploaded export files back from the server's root folder. The second
 * test calls the upload directly. It checks that a failing first host leads to the alternate host,
 * and that a second upload of the same file leaves the server's copy as it was.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Classes;
using Xunit;

// The upload of the annual report's export files (Classes.FTP on the WinSCP replacement) to a
// local FTP server with explicit TLS that the test starts: Debian's python3-pyftpdlib with a
// self-signed certificate made by python3-openssl. The program's FTP settings (saved in the test
// host's own user.config) point at it and stay on this machine afterwards.
[Collection("Kassenbuch database")]
public class AnnualReportUploadTests
{
    /// <summary>
    /// The script makes an RSA key and a self-signed certificate valid for one day, and writes both
    /// to the given PEM file. It adds one user whose home is the root folder and requires TLS on
    /// the control connection. It binds port 0 on the loopback address so the system picks a free
    /// port, then prints that port before serving.
    /// </summary>
    const string Server = @"
import sys
from OpenSSL import crypto
from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import TLS_FTPHandler
from pyftpdlib.servers import FTPServer
root, pem = sys.argv[1:3]
key = crypto.PKey(); key.generate_key(crypto.TYPE_RSA, 2048)
cert = crypto.X509(); cert.get_subject().CN = 'localhost'; cert.set_serial_number(1)
cert.gmtime_adj_notBefore(0); cert.gmtime_adj_notAfter(86400); cert.set_issuer(cert.get_subject()); cert.set_pubkey(key); cert.sign(key, 'sha256')
open(pem, 'wb').write(crypto.dump_privatekey(crypto.FILETYPE_PEM, key) + crypto.dump_certificate(crypto.FILETYPE_PEM, cert))
users = DummyAuthorizer(); users.add_user('ftpuser', '<FTP_PASSWORD>', root, perm='elradfmw')
TLS_FTPHandler.certfile = pem; TLS_FTPHandler.authorizer = users; TLS_FTPHandler.tls_control_required = True
server = FTPServer(('127.0.0.1', 0), TLS_FTPHandler)
print(server.address[1], flush=True)
server.serve_forever()
";

    /// <summary>
    /// Each instance gets its own GUID-named folder, so tests and earlier runs never share server
    /// files, settings or a desktop folder; disposing it ends the server and removes everything.
    /// </summary>
    sealed class FtpServer : IDisposable
    {
        public readonly string Folder = Path.Combine(Path.GetTempPath(), "kassenbuch-ftp-" + Guid.NewGuid().ToString("N"));
        public readonly string Root;
        readonly Process process;

        public FtpServer(string host)
        {
            // The root folder has to exist before the script starts, because the script hands it
            // to the authorizer as the user's home.
            Root = Path.Combine(Folder, "root");
            Directory.CreateDirectory(Root);
            File.WriteAllText(Path.Combine(Folder, "server.py"), Server);
            // The working directory is the temporary folder, so the relative names server.py, root
            // and cert.pem in the arguments all resolve inside it.
            process = Process.Start(new ProcessStartInfo("/usr/bin/python3", "server.py root cert.pem")
                { WorkingDirectory = Folder, UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true });
            // Standard error is read and dropped in the background, so output the server writes
            // there can't fill the pipe and stall the process.
            process.ErrorDataReceived += (s, e) => { };
            process.BeginErrorReadLine();
            var settings = new Kassenbuch.Properties.Settings();
            settings.FtpHostName = host;
            settings.FtpAlternateHostName = "127.0.0.1";
            // ReadLine blocks until the script prints its port, which it does only after the
            // server socket exists; the upload therefore never runs against a port that isn't
            // known yet.
            settings.FtpPortNumber = int.Parse(process.StandardOutput.ReadLine());
            // Save writes the settings, so the program's FTP code, which reads the settings
            // itself, connects to this server.
            settings.Save();
            // The desktop folder is redirected into the temporary folder; the first test later
            // checks there that the export folder was removed.
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Path.Combine(Folder, "Desktop"));
        }

        public string Read(string name)
        {
            return File.ReadAllText(Path.Combine(Root, name));
        }

        public void Dispose()
        {
            // The process is killed and awaited before the folder is deleted, so no file in it is
            // still held by the server.
            process.Kill();
            process.WaitForExit();
            Directory.Delete(Folder, true);
        }
    }

    readonly KassenbuchDb db;

    public AnnualReportUploadTests(KassenbuchDb db) { this.db = db; }

    /// <summary>
    /// The loop polls at most 600 times with 50 ms sleeps, about 30 seconds. Application.DoEvents
    /// keeps the window's messages, timers and dialogs running in the meantime.
    /// </summary>
    static void Wait(Func<bool> done, IEnumerable<string> shown)
    {
        for (int i = 0; i < 600 && !done(); i++)
        {
            Application.DoEvents();
            Thread.Sleep(50);
        }
        // The condition is checked once more after the loop; on a timeout the failure message
        // lists the window captions seen, which shows where the job stopped.
        Assert.True(done(), string.Join(", ", shown));
    }

    [Fact]
    public void YearEndCloseOfARealClientUploadsItsExportFiles()
    {
        Client client = ReportTests.Year(db, 2024);
        using (var server = new FtpServer("127.0.0.1"))
        using (var desk = new ReportTests.Desk(client, new Dictionary<string, DialogResult> { { "Buchen", DialogResult.Yes }, { "Abschließen", DialogResult.Yes } }))
        {
            desk.Open("Jahresabschlussbericht");
            ReportTests.Desk.Click(desk.Main.statement, "btnAbschließen");
            // The upload runs while the window is pumped, so the test waits for the success
            // caption instead of checking the files at once.
            Wait(() => desk.Captions.Contains("Datenübermittlung erfolgreich"), desk.Captions);

            // Export files are named by year, client ident and kind, such as
            // 2024_<ident>_account.txt.
            string prefix = "2024_" + client.Client_ident;
            // Fields are separated by "~" and lines by "\n"; the first line is the header, and
            // account 2000 comes straight after it.
            Assert.Equal(new[] { "Kontonummer~Anfangsbestand~Betrag~Bezeichnung", "2000~0~120~Mitgliedsbeiträge" },
                server.Read(prefix + "_account.txt").Split('\n').Take(2));
            // The trailing "\n" makes each check match a whole line, so for example "80.5" can't
            // pass as the start of "80.50".
            Assert.Contains("4200~0~80.5~Verwaltungsausgaben\n", server.Read(prefix + "_account.txt"));
            Assert.Contains("1010~500~634.5~Kasse\n", server.Read(prefix + "_account.txt"));
            Assert.Contains("N~Mitglied~~Müller~~Anna~Dr.~50~Lindenweg 2~12345~Musterstadt~D~01.04.2024\n", server.Read(prefix + "_donate.txt"));
            Assert.Contains("A~25~Zuschuss OV~~11.03.2024\n", server.Read(prefix + "_grant.txt"));
            // the files were not to be kept on the desktop
            Wait(() => !Directory.Exists(Path.Combine(server.Folder, "Desktop", client.Client_ident + "_RBDateien_2024")), desk.Captions);
        }
    }

    [Fact]
    public void UploadTriesTheAlternateServerAndSendsAYearOnlyOnce()
    {
        // nothing listens on 127.0.0.2: the connection fails and the alternate server takes the files
        using (var server = new FtpServer("127.0.0.2"))
        using (var desk = new ReportTests.Desk(db.NewClient(2024)))
        {
            // The file already carries the name of an export, year 2024 and ident 1, so
            // uploadFiles handles it as that year's file.
            string folder = Path.Combine(server.Folder, "export");
            Directory.CreateDirectory(folder);
            File.WriteAllText(Path.Combine(folder, "2024_1_account.txt"), "first");
            new FTP().uploadFiles(folder, "2024_1_account.txt");
            Assert.Equal("first", server.Read("2024_1_account.txt"));

            // The local file changes, but the server must still hold "first": a year already
            // present on the server isn't sent again.
            File.WriteAllText(Path.Combine(folder, "2024_1_account.txt"), "second");
            new FTP().uploadFiles(folder, "2024_1_account.txt");
            Assert.Equal("first", server.Read("2024_1_account.txt"));
            // Only one message appears over both calls, so the second upload reports no further
            // success.
            Assert.Equal(new[] { "Datenübermittlung erfolgreich" }, desk.Captions);
        }
    }
}
