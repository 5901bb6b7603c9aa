' Stand-in for the excise sending program (AcciseAuto) and the customs service it sends to: it
' writes the rows marked to be sent into a text file and checks each record as the service does;
' no server is called.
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
        Private ReadOnly dtFile As Date
        ''' <summary>The fields a record must hold, with their number in its type's layout (C movement, F guarantee).</summary>
        Private Shared ReadOnly Obbligatori As New Dictionary(Of String, Integer) From {{"mm_prodotto_cpa", 11}, {"mm_tipodocumento", 22}, {"ma_datagaranzia", 3}}

        Public Sub New(ByVal modo As String, ByVal tipoDeposito As String, ByVal dataFile As Date, ByVal connessioneApp As String, ByVal connessioneDitta As String)
            strModo = modo
            strConnessione = connessioneDitta
            dtFile = dataFile
        End Sub

        ''' <summary>
        ''' Writes the company's MOVHHDAA and MOVHHACC rows marked to be sent (file name XXXX),
        ''' one line a record after the control record (excise code and file date); in REALE mode
        ''' stamps the file's name on them. The answer adds a line for each required field found
        ''' empty: its record's line in the file, C or F, the field's number and error 2.
        ''' </summary>
        Public Sub PreparaInviaFile()
            Dim strNome As String = Date.Now.ToString("yyMMddHHmmss")
            Dim sb As New StringBuilder
            Dim nRighe As Integer = 0
            Dim esito As New StringBuilder
            Using cn As New SqliteConnection(strConnessione)
                cn.Open()
                Dim strFile As String = Path.Combine(Path.GetDirectoryName(New SqliteConnectionStringBuilder(strConnessione).DataSource), strNome & ".txt")
                Using cmd As New SqliteCommand("SELECT tb_codacc FROM TABHHDIBE WHERE codditt = @ditta AND tb_coddibe = 1", cn)
                    cmd.Parameters.AddWithValue("@ditta", CodiceDitta)
                    sb.AppendLine(cmd.ExecuteScalar() & ";" & dtFile.ToString("yyyyMMdd"))
                End Using
                For Each t As String() In {New String() {"MOVHHDAA", "mm_nomefile", "C"}, New String() {"MOVHHACC", "ma_nomefile", "F"}}
                    Using cmd As New SqliteCommand($"SELECT * FROM {t(0)} WHERE codditt = @ditta AND {t(1)} = 'XXXX'", cn)
                        cmd.Parameters.AddWithValue("@ditta", CodiceDitta)
                        Using r As SqliteDataReader = cmd.ExecuteReader()
                            While r.Read()
                                Dim valori(r.FieldCount - 1) As Object
                                r.GetValues(valori)
                                sb.AppendLine(String.Join(";", valori))
                                nRighe += 1
                                For i As Integer = 0 To r.FieldCount - 1
                                    If Obbligatori.ContainsKey(r.GetName(i)) AndAlso valori(i).ToString.Trim = "" Then
                                        esito.Append($"{vbNewLine}Progressivo record: {nRighe + 1}, Tipo record: {t(2)}, Campo: {Obbligatori(r.GetName(i))}, Errore: 2")
                                    End If
                                Next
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
                MessaggioRitorno = $"File {strFile} ({strModo}): {nRighe} record scritti" & esito.ToString
            End Using
        End Sub
    End Class
End Namespace
