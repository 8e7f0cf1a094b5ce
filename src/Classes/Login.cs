using System;
using System.Text;
using System.Data.OleDb;

namespace Classes
{
    class Login
    {
        private DBConnect db = new DBConnect();

        /// <summary>
        /// Die Methode liefert das gespeicherte Passwort zurück
        /// </summary>
        /// <returns></returns>
        public string GetPassword()
        {
            string str_sql = "SELECT Passwort FROM Login";
            db.da = new OleDbDataAdapter(str_sql, db.conn1);


            System.Data.DataSet dset = new System.Data.DataSet();
            System.Data.DataTable dtable = new System.Data.DataTable();
            try
            {
                db.da.Fill(dset, "Login");
                if (dset.Tables.Count > 0)
                {
                    dtable = dset.Tables["Login"];
                }
                if (dtable.Rows.Count > 0)
                {

                    System.Data.DataRow dr = dtable.Rows[0];
                    string passwd = dr["Passwort"].ToString();
                    
                    return passwd;
                }
                else
                {
                    return "";
                }
                

            }
            catch (Exception)
            {
                        return "Table not exists";
            }
            

        }

        /// <summary>
        /// Die funktion liefert den Pfad der Datenbank zurück
        /// </summary>
        /// <returns>string</returns>
        public string getDBPath()
        {
            string res = db.conn1.DataSource;
            return res;
        }

        /// <summary>
        /// Die Methode kontrolliert ob das Passwort korrekt ist
        /// </summary>
        /// <param name="passwd"></param>
        /// <returns></returns>
        public bool CheckPassword(string passwd)
        {
            if (GetMD5Hash(passwd) == GetPassword())
            {
                return true;
            }
            else
            {
                return false;
            }
        }
        /// <summary>
        /// Die Methode setzt das Passwort
        /// </summary>
        /// <param name="passwd"></param>
        public void SetLogin(string passwd)
        {
            string str_sql = "INSERT INTO Login (Passwort) VALUES('" + GetMD5Hash(passwd) + "')";
            db.ExecQ(str_sql);
        }
        public void UpdateLogin(string passwd)
        {
            string str_sql = "UPDATE Login SET Passwort = '" + GetMD5Hash(passwd) + "'";
            db.ExecQ(str_sql);
        }
        /// <summary>
        /// Die Methode verschlüsselt den Input mit MD5.
        /// </summary>
        /// <param name="TextToHash"></param>
        /// <returns></returns>
        public string GetMD5Hash(string TextToHash)
        {
            if (TextToHash == null || TextToHash.Length == 0)
                return string.Empty;

            //Prepare our objects
            System.Security.Cryptography.MD5 md5obj = new System.Security.Cryptography.MD5CryptoServiceProvider();
            byte[] bytesToHash = System.Text.Encoding.Default.GetBytes(TextToHash);

            //Compute the Hash
            byte[] hashBytes = md5obj.ComputeHash(bytesToHash);

            return BitConverter.ToString(hashBytes);
        }

    }
}
