Imports System.Data.SqlServerCe
Imports System.IO
Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Namespace KassenbuchII
''' <summary>
''' Owns one shared SqlCeConnection to a SQL Server Compact file under the common application data
''' folder and runs SQL on it through static helpers. retrieveDT, executeNQ and executeScalar all
''' bind their command to _Conn, so a successful openConn must come first. The setPasswort overloads
''' close the connection, rewrite the file with SqlCeEngine.Compact and reopen it. The execute
''' helpers let exceptions reach their callers.
''' </summary>
Public Class Datenbank
    ' Verbindung
    Private Shared _Conn As SqlCeConnection
    ' Datei
    Private Shared _DBName As String = "Kassenbuch.sdf"
    Private Shared _AppDataPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)
    ''' <summary>
    ''' Backslashes in the template become the platform's directory separator. The trailing
    ''' separator lets _Path append the file name directly.
    ''' </summary>
    Private Shared _Folder As String = String.Format("{0}\WELVALIX Cyvedor Datensysteme GmbH\Kassenbuch\", _AppDataPath).Replace("\"c, IO.Path.DirectorySeparatorChar)
    Private Shared _Path As String = String.Format("{0}{1}", _Folder, _DBName)
    'Connection-String
    Private Shared _ConnStr As String = "DataSource=" & _Path
    ''' <summary>
    ''' With an empty Data Source, SqlCeEngine.Compact overwrites the source file in place; {0}
    ''' receives the new password.
    ''' </summary>
    Private Shared _EngineString As String = "Data Source=;Password={0}"
    Private Shared _EngineStringWithEncryption As String = "Data Source=;Encryption Mode=platform default;Password={0}"

    Friend Shared ReadOnly Property Path As String
        Get
            Return _Path
        End Get
    End Property
    Friend Shared ReadOnly Property Folder As String
        Get
            Return _Folder
        End Get
    End Property
    Friend Shared Property ConnectionString As String
        Get
            Return _ConnStr
        End Get
        Set(value As String)
            _ConnStr = value
        End Set
    End Property
    Friend Shared ReadOnly Property Connection As SqlCeConnection
        Get
            Return _Conn
        End Get
    End Property

    ''' <summary>
    ''' A missing file or any non-SqlCe error closes Form1.
    ''' </summary>
    Friend Shared Sub openConn()
        Try
            If isExistingDB() Then
                _Conn = New SqlCeConnection(_ConnStr)
                _Conn.Open()
            Else
                XtraMessageBox.Show("Datenbank konnte nicht gefunden werden.",
                                    "Fehlende Datenbank",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
                Form1.Close()
            End If
        Catch ex1 As SqlCeException
            ' On a SqlCeException, the password dialog decides instead, and Form1 closes only when
            ' the dialog is not confirmed.
            If frmPasswort.ShowDialog() <> DialogResult.OK Then Form1.Close()
        Catch ex2 As Exception
            XtraMessageBox.Show(ex2.Message,
                                "Datenbankfehler",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            Form1.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Appends the password to the current connection string and replaces _Conn without closing the
    ''' previous object. Opening errors are not caught here.
    ''' </summary>
    Friend Shared Sub openConn(ByVal pw As String)
        Dim ConStrPW As String = _ConnStr & ";password={0}"
        _Conn = New SqlCeConnection(String.Format(ConStrPW, pw))
        _Conn.Open()
    End Sub
    ''' <summary>
    ''' The disposed object stays in _Conn, so openConn is needed again before running commands.
    ''' </summary>
    Friend Shared Sub closeConn()
        If _Conn IsNot Nothing Then
            _Conn.Close()
            _Conn.Dispose()
        End If
    End Sub
    Friend Shared Function isExistingDB() As Boolean
        If File.Exists(_Path) Then
            Return True
        Else
            Return False
        End If
    End Function
    Friend Shared Sub setPasswort(pw As String)
        ' Closes the connection so the engine can rewrite the file. The file is then compacted in
        ' place with encryption and pw, and reopened with pw.
        closeConn()
        Using engine As New SqlCeEngine(_ConnStr)
            engine.Compact(String.Format(_EngineStringWithEncryption, pw))
        End Using
        openConn(pw)
    End Sub

    Friend Shared Sub setPasswort(oldPW As String, newPW As String)

        closeConn()
        Dim conStrPW As String = _ConnStr & ";password={0}"
        Using engine As New SqlCeEngine(String.Format(conStrPW, oldPW))
            ' The engine opens with the old password. An empty new password selects the template
            ' without an encryption mode; any other value selects the encrypted one.
            If newPW = String.Empty Then
                engine.Compact(String.Format(_EngineString, newPW))
            Else
                engine.Compact(String.Format(_EngineStringWithEncryption, newPW))
            End If
        End Using

        openConn(newPW)
    End Sub

    Friend Shared Function retrieveDT(SQLStr As String) As DataTable
        Using cmd As New SqlCeCommand With {.Connection = _Conn, .CommandText = SQLStr}
            Dim da As New SqlCeDataAdapter(cmd)
            Dim dt As New DataTable
            ' Fill errors are swallowed, so a failed query returns an empty table that looks the
            ' same as one with no rows.
            Try
                da.Fill(dt)
            Catch ex As Exception
            End Try
            Return dt
        End Using
    End Function
    Friend Shared Function executeNQ(SQLStr As String) As Integer
        Dim c As Integer = -1
        Using cmd As New SqlCeCommand With {.Connection = _Conn, .CommandText = SQLStr}
            ' Returns the affected-row count. Callers in Beleg and Buchung catch any exceptions
            ' themselves.
            c = cmd.ExecuteNonQuery()
        End Using
        Return c
    End Function

    Friend Shared Function executeNQ(SQLStr As String, ParamArray parameters() As SqlCeParameter) As Integer
        Dim c As Integer = -1
        Using cmd As New SqlCeCommand With {.Connection = _Conn, .CommandText = SQLStr}
            cmd.Parameters.AddRange(parameters)
            c = cmd.ExecuteNonQuery()
        End Using
        Return c
    End Function

    Friend Shared Function executeScalar(SQLStr As String) As Object
        Using cmd As New SqlCeCommand With {.Connection = _Conn, .CommandText = SQLStr}
            ' Returns the raw first column of the first row, so Max over an empty table comes back
            ' as DBNull.
            Return cmd.ExecuteScalar()
        End Using
    End Function


End Class
End Namespace
