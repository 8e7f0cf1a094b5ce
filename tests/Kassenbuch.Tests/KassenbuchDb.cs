using System;
using System.Data;
using System.IO;
using Classes;
using Mono.Data.Sqlite;
using Xunit;

// Shared fixture: makes the front end and the back end from the shipped SQL in a temporary
// folder, points the program's DBConnect there and links the back end's tables into the front
// end with DBConnect.LinkTable, as LinkTables does on the first start. Test classes that use it
// join the collection "Kassenbuch database", so they run one after another; each test works on
// a client of its own (NewClient).
[CollectionDefinition("Kassenbuch database")]
public class KassenbuchDbCollection : ICollectionFixture<KassenbuchDb> { }

public sealed class KassenbuchDb : IDisposable
{
    public readonly string Folder = Path.Combine(Path.GetTempPath(), "kassenbuch-" + Guid.NewGuid().ToString("N"));
    static int number;

    public KassenbuchDb()
    {
        Directory.CreateDirectory(Path.Combine(Folder, "MDB"));
        foreach (string name in new[] { "BackEnd", "TelnoLix" })
            using (var c = new SqliteConnection("Data Source=" + Path.Combine(Folder, "MDB", name + ".mdb")))
            {
                c.Open();
                using (var cmd = c.CreateCommand())
                {
                    cmd.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MDB", name + ".sql"));
                    cmd.ExecuteNonQuery();
                }
            }
        DBConnect.InstallPath = Folder;
        var db = new DBConnect();
        foreach (string table in new[] { "Adressen", "Anlagen", "Buchungen", "BuchungsAdressen", "Gliederungsebenen", "KtMa", "Länder", "Login", "Mandant", "Projekt", "StandardBuchungen" })
            db.LinkTable(table);
    }

    // A new client (Mandant) of the level "Ortsverein" with the template accounts, as the form
    // NewClient saves it.
    public Client NewClient(int year)
    {
        var client = new Client();
        client.Client_name = "Ortsverein " + ++number;
        client.Client_ident = (100000000000 + number).ToString();
        client.Client_tier_id = 4;
        client.Booking_year = year;
        client.Street = "Hauptstraße 1";
        client.Location = "Musterstadt";
        client.Post_code = "12345";
        client.Cashier = "Kassiererin";
        client.Chairperson = "Vorsitzender";
        client.Subscriber = "KassiererIn";
        client.SetClient();
        var account = new Account();
        account.client = client;
        account.CopyAccounts();
        DataTable clients = client.GetAllClients().Tables["Mandant"];
        client.client_id = Convert.ToInt64(clients.Compute("Max(MandantID)", ""));
        client.GetClient();
        return client;
    }

    public void Dispose()
    {
        Directory.Delete(Folder, true);
    }
}
