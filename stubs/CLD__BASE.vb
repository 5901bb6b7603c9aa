' Stand-in for the ERP framework's data layer on SQL Server: the work is handed on to SQLite
' (Mono.Data.Sqlite), and the few SQL Server forms the program's SQL uses are turned into SQLite's.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace SytaVan
    Public Class CLD__BASE
        Protected oApp As CLE__APP
        Private oTrans As DbTransaction

        Public Overridable Sub Init(ByVal App As CLE__APP)
            oApp = App
        End Sub

        Public Function ApriDB() As DbConnection
            Dim cn As New SqliteConnection(oApp.Db.Connect)
            cn.Open()
            Return cn
        End Function

        Public Sub ApriTrans(ByVal cn As DbConnection)
            oTrans = cn.BeginTransaction()
        End Sub
        Public Sub ChiudiTrans()
            oTrans.Commit()
            oTrans = Nothing
        End Sub
        Public Sub AnnullaTrans()
            oTrans.Rollback()
            oTrans = Nothing
        End Sub
        Public ReadOnly Property IsInTrans As Boolean
            Get
                Return oTrans IsNot Nothing
            End Get
        End Property

        ''' <summary>SQL Server's forms used by the program, in SQLite's words.</summary>
        Friend Shared Function Traduci(ByVal sql As String) As String
            ' SQLite needs FROM after DELETE, has no dbo schema prefix and spells ISNULL as
            ' IFNULL, so SQL Server text such as "DELETE T WHERE ..." runs here as "DELETE FROM T
            ' WHERE ..." before it reaches SQLite.
            sql = Regex.Replace(sql, "^(\s*)DELETE\s+(?!FROM\b)", "$1DELETE FROM ", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "\[dbo\]\.", "", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "\bISNULL\s*\(", "IFNULL(", RegexOptions.IgnoreCase)
            ' UPDATE T SET ... FROM T INNER JOIN (subquery) A ON join WHERE filter
            Dim m As Match = Regex.Match(sql, "^\s*UPDATE\s+(\w+)\s+SET\s+(.*?)\s+FROM\s+\1\s+INNER\s+JOIN\s+(.*)\s+ON\s+(.*?)\s+WHERE\s+(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            ' SQLite's UPDATE ... FROM must not name the target table again in FROM, so the INNER
            ' JOIN form is rewritten: the joined source stays in FROM and its ON condition is
            ' moved into WHERE next to the original filter.
            If m.Success Then
                sql = $"UPDATE {m.Groups(1).Value} SET {m.Groups(2).Value} FROM {m.Groups(3).Value} WHERE ({m.Groups(4).Value}) AND ({m.Groups(5).Value})"
            End If
            Return sql
        End Function

        Private Function Comando(ByVal sql As String, ByVal cn As DbConnection) As DbCommand
            Dim cmd As DbCommand = cn.CreateCommand()
            cmd.CommandText = Traduci(sql)
            If cn Is If(oTrans Is Nothing, Nothing, oTrans.Connection) Then cmd.Transaction = oTrans
            Return cmd
        End Function

        ''' <summary>Runs the statement and returns the rows it touched.</summary>
        Public Function Execute(ByVal strSQL As String, Optional ByVal db As CLE__APP.DBTIPO = CLE__APP.DBTIPO.DBAZI, Optional ByVal cn As DbConnection = Nothing) As Integer
            Dim bMia As Boolean = cn Is Nothing
            If bMia Then cn = ApriDB()
            Try
                ' IF EXISTS (SELECT ...) BEGIN statement END ELSE BEGIN statement END
                Dim m As Match = Regex.Match(strSQL, "^\s*IF\s+EXISTS\s*\((SELECT\s.*?)\)\s+BEGIN\s(.*)\sEND\s+ELSE\s+BEGIN\s(.*)\sEND\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                ' SQLite has no IF EXISTS ... BEGIN ... END ELSE block, so this stub runs the
                ' SELECT itself and sends only the chosen branch to SQLite as a separate command,
                ' unlike SQL Server, which runs the whole block as one batch.
                If m.Success Then
                    Using cmd As DbCommand = Comando(m.Groups(1).Value, cn)
                        Using r As DbDataReader = cmd.ExecuteReader()
                            strSQL = If(r.Read(), m.Groups(2).Value, m.Groups(3).Value)
                        End Using
                    End Using
                End If
                Using cmd As DbCommand = Comando(strSQL, cn)
                    Return cmd.ExecuteNonQuery()
                End Using
            Finally
                If bMia Then cn.Close()
            End Try
        End Function

        ''' <summary>Runs a statement with its values given as @p0, @p1, ... parameters.</summary>
        Friend Function ExecuteParam(ByVal strSQL As String, ParamArray valori() As Object) As Integer
            Using cn As DbConnection = ApriDB(), cmd As DbCommand = Parametri(strSQL, cn, valori)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Friend Function OpenRecordsetParam(ByVal strSQL As String, ParamArray valori() As Object) As DataTable
            Dim dt As New DataTable
            Using cn As DbConnection = ApriDB(), cmd As DbCommand = Parametri(strSQL, cn, valori)
                Using r As DbDataReader = cmd.ExecuteReader()
                    dt.Load(r)
                End Using
            End Using
            Return dt
        End Function

        Private Function Parametri(ByVal strSQL As String, ByVal cn As DbConnection, ByVal valori() As Object) As DbCommand
            Dim cmd As DbCommand = cn.CreateCommand()
            cmd.CommandText = strSQL
            For i As Integer = 0 To valori.Length - 1
                Dim p As DbParameter = cmd.CreateParameter()
                p.ParameterName = "@p" & i
                p.Value = valori(i)
                cmd.Parameters.Add(p)
            Next
            Return cmd
        End Function

        Public Function OpenRecordset(ByVal strSQL As String) As DataTable
            Dim ds As New DataSet
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABLE", ds)
            Return ds.Tables("TABLE")
        End Function

        ''' <summary>Fills the table of that name in the data set with the query's rows.</summary>
        Public Function OpenRecordset(ByVal strSQL As String, ByVal db As CLE__APP.DBTIPO, ByVal strTabella As String, ByRef ds As DataSet) As Boolean
            Using cn As DbConnection = ApriDB(), cmd As DbCommand = Comando(strSQL, cn)
                Using da As New SqliteDataAdapter(CType(cmd, SqliteCommand))
                    da.Fill(ds, strTabella)
                End Using
            End Using
            Return True
        End Function

        ''' <summary>The row of a code in the ERP tables; TABSTAT has no company column.</summary>
        Public Function ValCodiceDb(ByVal strCodice As String, ByVal strDitta As String, ByVal strTabella As String, ByVal strTipo As String, ByRef strMsg As String, ByRef dtt As DataTable, ByVal strFiller1 As String, ByVal strFiller2 As String, ByVal strFiller3 As String) As Boolean
            Dim chiavi As New Dictionary(Of String, String) From {{"TABHHDIBE", "tb_coddibe"}, {"ARTICO", "ar_codart"}, {"ANAGRA", "an_conto"}, {"TABSTAT", "tb_codstat"}}
            strTabella = strTabella.ToUpper
            Dim codice As Object = strCodice
            If strTipo = "N" Then codice = CLN__STD.NTSCInt(strCodice)
            Dim sql As String = $"SELECT * FROM {strTabella} WHERE {chiavi(strTabella)} = @p0"
            If strTabella <> "TABSTAT" Then sql &= " AND codditt = @p1"
            dtt = OpenRecordsetParam(sql, codice, strDitta)
            If dtt.Rows.Count = 0 Then strMsg = "Codice " & strCodice & " non presente in " & strTabella
            Return dtt.Rows.Count > 0
        End Function

        ''' <summary>A saved setting, or the default when the key was never saved.</summary>
        Public Function GetSettingBusDitt(ByVal strDitta As String, ByVal strProg As String, ByVal strSezione As String, ByVal strSotto As String, ByVal strChiave As String, ByVal strFiller1 As String, ByVal strFiller2 As String, ByVal strDefault As String) As String
            TabellaImpostazioni()
            Dim dt As DataTable = OpenRecordsetParam("SELECT valore FROM NTSSETTINGS WHERE ditta = @p0 AND programma = @p1 AND sezione = @p2 AND chiave = @p3", strDitta, strProg, strSezione & strSotto, strChiave)
            If dt.Rows.Count = 0 Then Return strDefault
            Return CLN__STD.NTSCStr(dt.Rows(0)(0))
        End Function

        Friend Sub SaveSettingBusDitt(ByVal strDitta As String, ByVal strProg As String, ByVal strSezione As String, ByVal strSotto As String, ByVal strChiave As String, ByVal strValore As String)
            TabellaImpostazioni()
            ExecuteParam("INSERT OR REPLACE INTO NTSSETTINGS (ditta, programma, sezione, chiave, valore) VALUES (@p0, @p1, @p2, @p3, @p4)", strDitta, strProg, strSezione & strSotto, strChiave, strValore)
        End Sub

        Private Sub TabellaImpostazioni()
            Execute("CREATE TABLE IF NOT EXISTS NTSSETTINGS (ditta VARCHAR(12), programma VARCHAR(30), sezione VARCHAR(60), chiave VARCHAR(60), valore TEXT, PRIMARY KEY (ditta, programma, sezione, chiave))")
        End Sub
    End Class
End Namespace
