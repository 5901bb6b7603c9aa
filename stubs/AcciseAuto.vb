' Stand-in for the excise sending program (AcciseAuto) and the customs service it sends to: it
' writes the rows marked to be sent into a text file; no server is called.
Imports System.IO
Imports System.Text
Imports Mono.Data.Sqlite

Namespace AcciseAuto
    Public Class CAccise
        Public Property UsaDAADocumentoEmesso As Boolean
        Public Property UsaDAADocumentoRicevuto As Boolean
        Public Property CodiceDitta As String
        Public Property MessaggioRitorno As String = ""
        Private ReadOnly strModo As String
        Private ReadOnly strConnessione As String

        Public Sub New(ByVal modo As String, ByVal tipoDeposito As String, ByVal dataFile As Date, ByVal connessioneApp As String, ByVal connessioneDitta As String)
            strModo = modo
            strConnessione = connessioneDitta
        End Sub

        ''' <summary>
        ''' Writes the company's MOVHHDAA and MOVHHACC rows marked to be sent (file name XXXX),
        ''' one line a record; in REALE mode stamps the file's name on them.
        ''' </summary>
        Public Sub PreparaInviaFile()
            Dim strNome As String = Date.Now.ToString("yyMMddHHmmss")
            Dim sb As New StringBuilder
            Dim nRighe As Integer = 0
            Using cn As New SqliteConnection(strConnessione)
                cn.Open()
                Dim strFile As String = Path.Combine(Path.GetDirectoryName(New SqliteConnectionStringBuilder(strConnessione).DataSource), strNome & ".txt")
                For Each t As String() In {New String() {"MOVHHDAA", "mm_nomefile"}, New String() {"MOVHHACC", "ma_nomefile"}}
                    Using cmd As New SqliteCommand($"SELECT * FROM {t(0)} WHERE codditt = @ditta AND {t(1)} = 'XXXX'", cn)
                        cmd.Parameters.AddWithValue("@ditta", CodiceDitta)
                        Using r As SqliteDataReader = cmd.ExecuteReader()
                            While r.Read()
                                Dim valori(r.FieldCount - 1) As Object
                                r.GetValues(valori)
                                sb.AppendLine(String.Join(";", valori))
                                nRighe += 1
                            End While
                        End Using
                    End Using
                    If strModo = "REALE" Then
                        Using cmd As New SqliteCommand($"UPDATE {t(0)} SET {t(1)} = @nome WHERE codditt = @ditta AND {t(1)} = 'XXXX'", cn)
                            cmd.Parameters.AddWithValue("@nome", strNome)
                            cmd.Parameters.AddWithValue("@ditta", CodiceDitta)
                            cmd.ExecuteNonQuery()
                        End Using
                    End If
                Next
                File.WriteAllText(strFile, sb.ToString)
                MessaggioRitorno = $"File {strFile} ({strModo}): {nRighe} record scritti"
            End Using
        End Sub
    End Class
End Namespace
