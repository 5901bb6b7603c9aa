' Builds register rows and outgoing transmission records for one company by composing SQL text and
' running it through Execute and OpenRecordset; every method takes the company code strDitta and
' filters its main tables by it. One group of methods serves TABHHACCISA: LeggiDocumenti and
' LeggiLiberazioni supply the rows that Inserimento stores, CercaStato and CercaAliquota supply
' the state and rate, the Aggiorna methods mark sources as processed, and PrimoAggiornamento and
' RinumeraAccise number the rows through fixed offsets on tb_progr. The other group serves
' MOVHHDAA and MOVHHACC: CaricaMovimenti clears unsent rows, re-extracts received documents and
' loads a DataSet, and SalvaMovimenti then writes that DataSet back in one transaction. Methods
' with a Try block hand exceptions to GestErr together with the SQL being run.
Option Strict Off
Option Explicit On
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

''' <summary>
''' Each method builds one or more SQL statements as text and runs them through Execute or
''' OpenRecordset. Every method is Overridable, so a derived class can replace a single step. Values
''' reach the SQL through CStrSQL, CDataSQL and CDblSQL.
''' </summary>
Public Class CLD15RACC
    Inherits CLD__BASE

    ''' <summary>
    ''' Fills the work table TTHHST33 for one run id Instid in two passes. Rows from earlier runs
    ''' are not deleted here, so Instid is what keeps one run's rows apart from another's.
    ''' </summary>
    Public Overridable Sub EseguiElaborazione(Instid As Integer, strDitta As String, TipoStampa As String, Anno As Integer, ContoDa As Integer, ContoA As Integer, Qualita As String)
        Dim sSQL As String = ""
        Dim nRec As Integer

        Try
            ' INSERT ... SELECT groups by account and the five anagra fields, so an account yields
            ' one row while its anagra data is single-valued. The join on cu_conto = an_conto
            ' drops movhhconf rows whose account has no anagra record. Example: three rows for
            ' account 101 with cu_netto 10, 20 and 5 give one TTHHST33 row with tt_netto 35.
            sSQL = "INSERT INTO TTHHST33 (instid, codditt, tt_conto, tt_descr1, tt_descr2, tt_citta, tt_codfis, tt_pariva, tt_netto) "
            sSQL = sSQL & "SELECT " & Instid & ", " & CStrSQL(strDitta) & ", cu_conto, an_descr1, an_descr2, an_citta, an_codfis, an_pariva, SUM(cu_netto) "
            sSQL = sSQL & "FROM movhhconf, anagra "
            sSQL = sSQL & "WHERE movhhconf.codditt = " & CStrSQL(strDitta) & " AND anagra.codditt = " & CStrSQL(strDitta) & " AND cu_conto = an_conto AND cu_anno = " & Anno
            sSQL = sSQL & " GROUP BY cu_conto, an_descr1, an_descr2, an_citta, an_codfis, an_pariva;"


            nRec = Execute(sSQL)

            ' Runs after the insert so that the target rows exist. The derived table A sums
            ' vs_supvitata per vs_conto over TABHHVISO, grouped by account alone. Through the
            ' inner join, only this company's rows for this Instid that have a matching vs_conto
            ' are updated; the others keep whatever tt_supvitata the insert left.
            sSQL = "UPDATE TTHHST33 "
            sSQL = sSQL & "SET tt_supvitata = A.supvitata "
            sSQL = sSQL & "FROM TTHHST33 "
            sSQL = sSQL & "INNER JOIN (SELECT vs_conto, SUM(vs_supvitata) AS supvitata FROM TABHHVISO GROUP BY vs_conto) A ON vs_conto = tt_conto "
            sSQL = sSQL & "WHERE TTHHST33.codditt = " & CStrSQL(strDitta) & " AND instid = " & Instid

            nRec = Execute(sSQL)

        Catch Err As Exception
            GestErr(Err, Me, sSQL)
        End Try

    End Sub
    ''' <summary>
    ''' Returns in dt the TABHHDIBE row with tb_coddibe = 1, holding the progressive and balance
    ''' columns. AggiornaProgressivi writes the same row, so a caller reads the values here and
    ''' saves new ones there. dt is set to Nothing first, so it stays Nothing if the query throws.
    ''' </summary>
    Public Overridable Sub LeggiProgressiviCauzione(strDitta As String, ByRef dt As DataTable)
        Dim sSQL As String = ""

        dt = Nothing
        Try
            sSQL = "SELECT tb_progacc, tb_cauzione, tb_garanzia1, tb_garanzia2, tb_garanzia3, tb_saldo, tb_saldoprecc, tb_saldoprecs FROM TABHHDIBE WHERE codditt = " & CStrSQL(strDitta) & " AND tb_coddibe=1"

            dt = OpenRecordset(sSQL)
        Catch Err As Exception
            GestErr(Err, Me, sSQL)
        End Try

    End Sub
    ''' <summary>
    ''' Prepares TABHHACCISA for a new pass, and the order of the three steps matters. Rows with
    ''' tb_prova = 'S' are deleted first. Rows with tb_prova = 'N' are then flagged tb_stampato =
    ''' 'S'. Finally, every remaining row of the company is shifted. Deleting first keeps the
    ''' discarded rows out of both the flag and the shift.
    ''' </summary>
    Public Overridable Sub PrimoAggiornamento(strDitta As String)
        Dim nRecord As Integer
        Dim sSQL As String = ""

        Try
            sSQL = "DELETE TABHHACCISA WHERE codditt = " & CStrSQL(strDitta) & " AND tb_prova='S'"
            nRecord = Execute(sSQL)
            sSQL = "UPDATE TABHHACCISA SET tb_stampato='S' WHERE codditt = " & CStrSQL(strDitta) & " AND tb_prova='N'"
            nRecord = Execute(sSQL)
            ' The shift moves existing numbers further from the small values that RinumeraAccise
            ' assigns. Example: a row stored by Inserimento with lProgressivo 57 holds 1000057 and
            ' becomes 3000057 here. Each call adds 2000000 again.
            sSQL = "UPDATE TABHHACCISA SET tb_progr = tb_progr + 2000000 WHERE codditt = " & CStrSQL(strDitta)
            nRecord = Execute(sSQL)
        Catch Err As Exception
            GestErr(Err, Me, sSQL)
        End Try

    End Sub
    ''' <summary>
    ''' Adds one TABHHACCISA row for a document row rw, and bLiberazione selects the source. A row
    ''' from LeggiLiberazioni carries the TABHHLC column tb_data. A row from LeggiDocumenti does
    ''' not, so passing one with bLiberazione True fails on the missing column. New rows always get
    ''' tb_stampato = 'N', which is the condition RinumeraAccise selects on.
    ''' </summary>
    Public Overridable Sub Inserimento(strDitta As String, rw As DataRow, strDestin As String, strDescrStato As String, dHlitri As Decimal, dAliquota As Decimal, strDefinitiva As String, lProgressivo As Integer, bLiberazione As Boolean)
        Dim nRecord As Integer
        Dim sSQL As String = ""

        Try
            Dim strDocum As String
            ' The document reference is the invoice number, followed by '/' and the alpha suffix
            ' only when the suffix is non-empty. Example: tm_numfat 123 with tm_alffat 'A' gives
            ' '123/A', and with tm_alffat empty it gives '123'.
            strDocum = CStr(NTSCInt(rw("tm_numfat"))) & NTSCStr(IIf(NTSCStr(rw("tm_alffat")) = "", "", "/" & NTSCStr(rw("tm_alffat"))))
            sSQL = "INSERT INTO TABHHACCISA (codditt,tb_datareg,tb_numdaa,tb_nrifer,tb_drifer,tb_destin,tb_stato,tb_hlitri,tb_aliquota,tb_movimento,tb_liberato,tb_prova,tb_stampato,tb_progr) "
            sSQL = sSQL & " VALUES (" & CStrSQL(strDitta) & ", "
            ' Registration date: TABHHLC.tb_data for a liberation, the document date tm_datdoc
            ' otherwise.
            If bLiberazione Then
                sSQL = sSQL & CDataSQL(NTSCDate(rw("tb_data"))) & ","
            Else
                sSQL = sSQL & CDataSQL(NTSCDate(rw("tm_datdoc"))) & ","
            End If

            sSQL = sSQL & CStrSQL(rw("tm_hhdaa")) & "," & CStrSQL(strDocum) & "," & CDataSQL(NTSCDate(rw("tm_datfat")))
            sSQL = sSQL & "," & CStrSQL(strDestin) & "," & CStrSQL(strDescrStato) & "," & CDblSQL(dHlitri) & "," & CDblSQL(dAliquota)
            ' A liberation is stored with tb_movimento 'C' and tb_liberato 'S', a document with
            ' 'S' and 'N'. tb_prova takes strDefinitiva, which decides whether PrimoAggiornamento
            ' later deletes the row ('S') or flags it as printed ('N'). tb_progr is lProgressivo
            ' plus 1000000; for example 57 becomes 1000057. RinumeraAccise later replaces this
            ' value.
            If bLiberazione Then
                sSQL = sSQL & ",'C','S'," & CStrSQL(strDefinitiva) & ",'N'," & lProgressivo + 1000000 & ")"
            Else
                sSQL = sSQL & ",'S','N'," & CStrSQL(strDefinitiva) & ",'N'," & lProgressivo + 1000000 & ")"
            End If
            nRecord = Execute(sSQL)
        Catch Err As Exception
            GestErr(Err, Me, sSQL)
        End Try

    End Sub
    ''' <summary>
    ''' Sets every TABHHACCISA row of the company with the given tb_numdaa to liberated and
    ''' non-provisional. Several rows may share the number and all of them change. A number with no
    ''' rows changes nothing.
    ''' </summary>
    Public Overridable Sub AggiornaAccisa(strDitta As String, numdaa As String)
        Dim nRecord As Integer
        Dim sSQL As String = ""

        Try
            sSQL = "UPDATE TABHHACCISA SET tb_liberato='S', tb_prova='N' WHERE codditt = " & CStrSQL(strDitta) & " AND tb_numdaa=" & CStrSQL(numdaa)
            nRecord = Execute(sSQL)
        Catch Err As Exception
            GestErr(Err, Me, sSQL)
        End Try

    End Sub
    ''' <summary>
    ''' Saves the outcome of a run. The progressive and the four balances, each passed through
    ''' ArrDbl with 2, go to the TABHHDIBE row with tb_coddibe = 1 that LeggiProgressiviCauzione
    ''' reads, and tb_dataacc gets DataFine.
    ''' </summary>
    Public Overridable Sub AggiornaProgressivi(strDitta As String, DataInizio As Date, DataFine As Date, lProgressivo As Integer, dSaldo As Decimal, dSaldoPrecC As Decimal, dsaldoPrecS As Decimal, dSaldoPrec As Decimal)
        Dim sSQL As String = ""
        Dim nRecord As Integer

        Try
            sSQL = "UPDATE tabhhdibe SET tb_dataacc=" & CDataSQL(DataFine) & ", tb_progacc=" & lProgressivo & ", tb_saldo=" & CDblSQL(ArrDbl(dSaldo, 2)) & ", tb_saldoprecc=" & CDblSQL(ArrDbl(dSaldoPrecC, 2)) & ", tb_saldoprecs=" & CDblSQL(ArrDbl(dsaldoPrecS, 2)) & ", tb_saldoprec=" & CDblSQL(ArrDbl(dSaldoPrec, 2)) & " WHERE tb_coddibe = 1 AND codditt = " & CStrSQL(strDitta)
            nRecord = Execute(sSQL)
            ' Marks the type 'B' documents still at 'N' that have a non-empty tm_hhdaa and a
            ' tm_datdoc in the range, bounds included. LeggiDocumenti reads only 'N' documents, so
            ' these are skipped on a later read.
            sSQL = "UPDATE testmag SET tm_hhstaracc='S' WHERE codditt = " & CStrSQL(strDitta) & " AND tm_tipork='B' and tm_hhstaracc='N' and tm_hhdaa<>'' and tm_datdoc BETWEEN " & CDataSQL(DataInizio) & " AND " & CDataSQL(DataFine)
            nRecord = Execute(sSQL)

        Catch Err As Exception
            GestErr(Err, Me, sSQL)
        End Try

    End Sub
    ''' <summary>
    ''' Marks every TABHHLC row of the company whose tb_data lies in the range, bounds included,
    ''' with tb_staracc = 'S'. LeggiLiberazioni joins only rows at 'N', so these rows are not read
    ''' again.
    ''' </summary>
    Public Overridable Sub AggiornaLiberazioni(strDitta As String, DataInizio As Date, DataFine As Date)
        Dim nRecord As Integer
        Dim sSQL As String = ""

        Try
            sSQL = "UPDATE TABHHLC SET tb_staracc='S' WHERE codditt = " & CStrSQL(strDitta) & " AND tb_data BETWEEN " & CDataSQL(DataInizio) & " AND " & CDataSQL(DataFine)
            nRecord = Execute(sSQL)
        Catch Err As Exception
            GestErr(Err, Me, sSQL)
        End Try

    End Sub
    ''' <summary>
    ''' Gives the unprinted TABHHACCISA rows consecutive tb_progr values starting at lProgMio + 1,
    ''' in tb_datareg order and then tb_movimento order. Example: with lProgMio 40 and three rows,
    ''' the rows get 41, 42 and 43. lProgMio is passed ByVal, so the caller does not receive the
    ''' last number used.
    ''' </summary>
    Public Overridable Sub RinumeraAccise(strDitta As String, lProgMio As Integer)
        Dim sSQL As String = ""
        Dim nRecord As Integer

        Try
            sSQL = "SELECT * FROM TABHHACCISA WHERE codditt = " & CStrSQL(strDitta) & " AND tb_stampato = 'N' ORDER BY tb_datareg, tb_movimento"
            Dim dtMovH As DataTable = OpenRecordset(sSQL)
            Dim strUpd As String
            For Each rowH As DataRow In dtMovH.Rows
                lProgMio = lProgMio + 1
                strUpd = "UPDATE TABHHACCISA SET tb_progr = " & lProgMio.ToString
                ' Each row is found again by its old tb_progr, read before any update. The update
                ' hits a single row only while old numbers are unique within the company and none
                ' of them equals a number already assigned in this loop. Values of 1000000 and
                ' above from Inserimento, and the 2000000 shift in PrimoAggiornamento when it ran
                ' earlier, keep old numbers away from the small new ones.
                strUpd = strUpd & " WHERE codditt = " & CStrSQL(strDitta) & " AND tb_progr = " & CStr(NTSCInt(rowH("tb_progr")))
                nRecord = Execute(strUpd)
            Next

        Catch Err As Exception
            GestErr(Err, Me, sSQL)
        End Try

    End Sub
    ''' <summary>
    ''' Returns type 'B' and 'A' documents dated in the range, bounds included, that have a
    ''' non-empty tm_hhdaa and are still at tm_hhstaracc = 'N'. The order by year, series, date and
    ''' number gives callers the documents in sequence. dt is Nothing if the query throws.
    ''' </summary>
    Public Overridable Sub LeggiDocumenti(strDitta As String, DataInizio As Date, DataFine As Date, ByRef dt As DataTable)
        Dim sSQL As String = ""

        dt = Nothing
        Try
            sSQL = "SELECT * FROM TESTMAG "
            sSQL = sSQL & "WHERE codditt = " & CStrSQL(strDitta) & " AND (tm_tipork='B' OR tm_tipork='A') and tm_hhstaracc='N' and tm_hhdaa<>'' and testmag.tm_datdoc BETWEEN " & CDataSQL(DataInizio) & " AND " & CDataSQL(DataFine) & " ORDER BY tm_anno, tm_serie, tm_datdoc, tm_numdoc"

            dt = OpenRecordset(sSQL)
        Catch Err As Exception
            GestErr(Err, Me, sSQL)
        End Try

    End Sub
    ''' <summary>
    ''' Returns type 'B' and 'A' documents joined to each TABHHLC row that has the same code and
    ''' tb_staracc = 'N'. The range applies to TABHHLC.tb_data, not to the document date. SELECT *
    ''' puts the columns of both tables in each row, which is how Inserimento reads tb_data. A
    ''' document matched by two TABHHLC rows appears twice.
    ''' </summary>
    Public Overridable Sub LeggiLiberazioni(strDitta As String, DataInizio As Date, DataFine As Date, ByRef dt As DataTable)
        Dim sSQL As String = ""

        dt = Nothing
        Try
            sSQL = "SELECT * FROM TESTMAG "
            sSQL = sSQL & "INNER JOIN TABHHLC ON (TESTMAG.tm_hhdaa = TABHHLC.tb_codhhdaa AND TABHHLC.tb_staracc='N') "
            sSQL = sSQL & "WHERE TESTMAG.codditt = " & CStrSQL(strDitta) & " AND (tm_tipork='B' OR tm_tipork='A') AND tm_hhdaa<>'' AND TABHHLC.tb_data BETWEEN " & CDataSQL(DataInizio) & " AND " & CDataSQL(DataFine) & " ORDER BY tm_anno, tm_serie, tm_datdoc, tm_numdoc"

            dt = OpenRecordset(sSQL)
        Catch Err As Exception
            GestErr(Err, Me, sSQL)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the MOVMAG lines of one document, identified by type, year, series and number,
    ''' leaving out lines whose mm_codart is 'D' or 'M'.
    ''' </summary>
    Public Overridable Sub LeggiMovimenti(strDitta As String, Tipork As String, Anno As Integer, Serie As String, Numero As Integer, ByRef dt As DataTable)
        Dim sSQL As String = ""

        dt = Nothing
        Try
            sSQL = "SELECT * FROM MOVMAG "
            sSQL = sSQL & "WHERE codditt = " & CStrSQL(strDitta) & " AND mm_codart<>'D' and mm_codart<>'M' and mm_numdoc=" & Numero.ToString & " AND mm_serie=" & CStrSQL(Serie) & " AND mm_anno = " & Anno.ToString & " AND mm_tipork=" & CStrSQL(Tipork)

            dt = OpenRecordset(sSQL)
        Catch Err As Exception
            GestErr(Err, Me, sSQL)
        End Try

    End Sub
    ''' <summary>
    ''' Loads every TABHHAL row of the company; CercaAliquota calls this on each lookup and then
    ''' filters the rows in memory.
    ''' </summary>
    Public Overridable Sub LeggiAliquote(strDitta As String, ByRef dt As DataTable)
        Dim sSQL As String = ""

        dt = Nothing
        Try
            sSQL = "SELECT * FROM TABHHAL "
            sSQL = sSQL & "WHERE codditt = " & CStrSQL(strDitta)

            dt = OpenRecordset(sSQL)
        Catch Err As Exception
            GestErr(Err, Me, sSQL)
        End Try

    End Sub
    ''' <summary>
    ''' Returns the trimmed state code of an account or, when lCoddest is non-zero, of one of its
    ''' destinations in destdiv. strDes receives the name, cut to 50 characters. Both results stay
    ''' empty when no row is found or the state is blank. Unlike most methods here, there is no Try
    ''' block.
    ''' </summary>
    Public Overridable Function CercaStato(strDitta As String, lConto As Integer, lCoddest As Integer, ByRef strDes As String) As String
        Dim sSQL As String = ""
        Dim strStato As String = ""
        Dim dtC As DataTable

        strDes = ""
        If lCoddest = 0 Then
            ' Both queries alias their columns to stato and descr1, so the code below reads a
            ' single shape; only the account query also has descr2, which is joined to descr1 with
            ' a space.
            sSQL = "SELECT an_stato AS [stato], an_descr1 AS [descr1], an_descr2 AS [descr2] FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto=" & lConto
        Else
            sSQL = "SELECT dd_stato AS [stato], dd_nomdest AS [descr1] FROM destdiv WHERE codditt = " & CStrSQL(strDitta) & " AND dd_conto=" & lConto & " AND dd_coddest=" & lCoddest
        End If
        dtC = OpenRecordset(sSQL)
        If dtC IsNot Nothing AndAlso dtC.Rows.Count > 0 Then
            If NTSCStr(dtC.Rows(0).Item("Stato")) > "" Then
                strStato = NTSCStr(dtC.Rows(0).Item("Stato")).Trim
                If lCoddest = 0 Then strDes = NTSCStr(dtC.Rows(0).Item("descr1")) & Space(1) & NTSCStr(dtC.Rows(0).Item("descr2")) Else strDes = NTSCStr(dtC.Rows(0).Item("descr1"))
                ' Example: a 40-character descr1 and a 20-character descr2 give 61 characters with
                ' the space, cut here to the first 50.
                If strDes.Length > 50 Then
                    strDes = strDes.Substring(0, 50)
                End If
            End If
        End If

        Return strStato
    End Function

    ''' <summary>
    ''' Returns the rate for article strCodart sent to state strStato on date strDatadoc, picked
    ''' from the rate row by the alcohol grade ar_hhgradalc. It also sets dLitri from ar_hhconver
    ''' and strDes from the rate row's tb_desstat. The result is 0 when no single rate row applies
    ''' or the article is not found exactly once, and -1 when ar_hhcpa is neither 'W200' nor 'W300'.
    ''' </summary>
    Public Overridable Function CercaAliquota(strDitta As String, strStato As String, strCodart As String, strDatadoc As Date, ByRef dLitri As Decimal, ByRef strDes As String) As Decimal
        Dim dGrado As Decimal
        Dim dAliquota As Decimal
        Dim strSQL As String
        Dim rstDaBack As DataTable
        Dim dtB As DataTable = Nothing


        ' The rate table is read again on every call, so looking up many lines queries TABHHAL
        ' once per line.
        LeggiAliquote(strDitta, dtB)

        ' Reset before any lookup. A missing rate row returns 0 with dLitri 0 and strDes empty. A
        ' missing article returns 0 but keeps strDes from the rate row.
        dAliquota = 0
        dLitri = 0
        strDes = ""
        ' Filtro RecordSet Acciseauto
        Dim rw() As DataRow = dtB.Select("tb_codstat=" & CStrSQL(strStato) & " AND tb_iniz<=" & CDataSQL(strDatadoc) & " AND tb_fine>=" & CDataSQL(strDatadoc))
        ' The rate row must be unique. The filter keeps rows for the state whose tb_iniz to
        ' tb_fine period contains the date, bounds included; no match and several matches both
        ' leave the result at 0.
        If rw.Length = 1 Then
            strDes = NTSCStr(rw(0).Item("tb_desstat"))
            strSQL = " SELECT ar_hhcpa, ar_hhconver, ar_hhgradalc FROM artico WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart=" & CStrSQL(strCodart)
            rstDaBack = OpenRecordset(strSQL)
            If Not rstDaBack Is Nothing AndAlso rstDaBack.Rows.Count = 1 Then

                ' dLitri is set as soon as the article is found, even when the result then becomes
                ' -1.
                dLitri = NTSCDec(rstDaBack.Rows(0).Item("ar_hhconver"))
                dGrado = NTSCDec(rstDaBack.Rows(0).Item("ar_hhgradalc"))

                ' Calcolo aliquota
                Select Case NTSCStr(rstDaBack.Rows(0).Item("ar_hhcpa"))
                    ' The branches are tried in order, and the first whose grade range holds and
                    ' whose column is positive wins, so overlapping ranges are settled by
                    ' position. Example: grade 5.0 with tb_alvt1 = 0 skips the first branch and
                    ' takes tb_alvt2 if it is positive, since 5.0 lies in 1.2 to 6. With tb_alvt1
                    ' positive, tb_alvt1 wins because 5.0 is at most 8.5. When no branch fits,
                    ' tb_alvt applies.
                    Case "W200"
                        'Vitivinicoli -----------------------------------------------------------------------------

                        If dGrado <= 8.5 And NTSCDec(rw(0).Item("tb_alvt1")) > 0 Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt1"))
                        ElseIf dGrado >= 1.2 And dGrado <= 6 And NTSCDec(rw(0).Item("tb_alvt2")) > 0 And (NTSCDec(rw(0).Item("tb_alvt2")) < 999 Or dAliquota = 0) Then
                            ' dAliquota is still 0 whenever these tests run, so the '< 999 Or
                            ' dAliquota = 0' part holds even for a column holding 999. Such a
                            ' value is picked here and then replaced by the check after the chain.
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt2"))
                        ElseIf dGrado >= 1.2 And dGrado <= 2.8 And NTSCDec(rw(0).Item("tb_alvt3")) > 0 And (NTSCDec(rw(0).Item("tb_alvt3")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt3"))
                        ElseIf dGrado > 2.8 And dGrado <= 5.5 And NTSCDec(rw(0).Item("tb_alvt4")) > 0 And (NTSCDec(rw(0).Item("tb_alvt4")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt4"))
                        ElseIf dGrado > 5.5 And dGrado <= 8 And NTSCDec(rw(0).Item("tb_alvt5")) > 0 And (NTSCDec(rw(0).Item("tb_alvt5")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt5"))
                        ElseIf dGrado <= 6 And NTSCDec(rw(0).Item("tb_alvt6")) > 0 And (NTSCDec(rw(0).Item("tb_alvt6")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt6"))
                        ElseIf dGrado <= 5.5 And NTSCDec(rw(0).Item("tb_alvt7")) > 0 And (NTSCDec(rw(0).Item("tb_alvt7")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt7"))
                        ElseIf dGrado >= 1.2 And dGrado <= 4 And NTSCDec(rw(0).Item("tb_alvt8")) > 0 And (NTSCDec(rw(0).Item("tb_alvt8")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt8"))
                        ElseIf dGrado > 4 And dGrado <= 5.5 And NTSCDec(rw(0).Item("tb_alvt9")) > 0 And (NTSCDec(rw(0).Item("tb_alvt9")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt9"))
                        ElseIf dGrado > 5.5 And dGrado <= 8.5 And NTSCDec(rw(0).Item("tb_alvt10")) > 0 And (NTSCDec(rw(0).Item("tb_alvt10")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt10"))
                        ElseIf dGrado <= 2.25 And NTSCDec(rw(0).Item("tb_alvt11")) > 0 And (NTSCDec(rw(0).Item("tb_alvt11")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt11"))
                        ElseIf dGrado > 2.25 And dGrado <= 4.5 And NTSCDec(rw(0).Item("tb_alvt12")) > 0 And (NTSCDec(rw(0).Item("tb_alvt12")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt12"))
                        ElseIf dGrado > 4.5 And dGrado <= 7 And NTSCDec(rw(0).Item("tb_alvt13")) > 0 And (NTSCDec(rw(0).Item("tb_alvt13")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt13"))
                        ElseIf dGrado > 7 And dGrado <= 8.5 And NTSCDec(rw(0).Item("tb_alvt14")) > 0 And (NTSCDec(rw(0).Item("tb_alvt14")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt14"))
                        ElseIf dGrado > 6 And dGrado <= 15 And NTSCDec(rw(0).Item("tb_alvt15")) > 0 And (NTSCDec(rw(0).Item("tb_alvt15")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt15"))
                        ElseIf dGrado > 15 And dGrado <= 22 And NTSCDec(rw(0).Item("tb_alvt16")) > 0 And (NTSCDec(rw(0).Item("tb_alvt16")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt16"))
                        Else
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt"))
                        End If

                        ' A chosen value of exactly 999 becomes the base column tb_alvt. Example:
                        ' grade 10 falls only in the tb_alvt15 range (over 6, up to 15); if
                        ' tb_alvt15 holds 999, the result is tb_alvt.
                        If dAliquota = 999 Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvt"))
                        End If

                    ' Same chain of ranges and the same 999 rule as 'W200', applied to the tb_alvs
                    ' columns with tb_alvs as the base; a range changed in one block needs the
                    ' same change in the other.
                    Case "W300"
                        'Preparati vitivinicoli(verisegnature)-------------------------------------------------------------------

                        If dGrado <= 8.5 And NTSCDec(rw(0).Item("tb_alvs1")) > 0 Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs1"))
                        ElseIf dGrado >= 1.2 And dGrado <= 6 And NTSCDec(rw(0).Item("tb_alvs2")) > 0 And (NTSCDec(rw(0).Item("tb_alvs2")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs2"))
                        ElseIf dGrado >= 1.2 And dGrado <= 2.8 And NTSCDec(rw(0).Item("tb_alvs3")) > 0 And (NTSCDec(rw(0).Item("tb_alvs3")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs3"))
                        ElseIf dGrado > 2.8 And dGrado <= 5.5 And NTSCDec(rw(0).Item("tb_alvs4")) > 0 And (NTSCDec(rw(0).Item("tb_alvs4")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs4"))
                        ElseIf dGrado > 5.5 And dGrado <= 8 And NTSCDec(rw(0).Item("tb_alvs5")) > 0 And (NTSCDec(rw(0).Item("tb_alvs5")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs5"))
                        ElseIf dGrado <= 6 And NTSCDec(rw(0).Item("tb_alvs6")) > 0 And (NTSCDec(rw(0).Item("tb_alvs6")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs6"))
                        ElseIf dGrado <= 5.5 And NTSCDec(rw(0).Item("tb_alvs7")) > 0 And (NTSCDec(rw(0).Item("tb_alvs7")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs7"))
                        ElseIf dGrado >= 1.2 And dGrado <= 4 And NTSCDec(rw(0).Item("tb_alvs8")) > 0 And (NTSCDec(rw(0).Item("tb_alvs8")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs8"))
                        ElseIf dGrado > 4 And dGrado <= 5.5 And NTSCDec(rw(0).Item("tb_alvs9")) > 0 And (NTSCDec(rw(0).Item("tb_alvs9")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs9"))
                        ElseIf dGrado > 5.5 And dGrado <= 8.5 And NTSCDec(rw(0).Item("tb_alvs10")) > 0 And (NTSCDec(rw(0).Item("tb_alvs10")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs10"))
                        ElseIf dGrado <= 2.25 And NTSCDec(rw(0).Item("tb_alvs11")) > 0 And (NTSCDec(rw(0).Item("tb_alvs11")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs11"))
                        ElseIf dGrado > 2.25 And dGrado <= 4.5 And NTSCDec(rw(0).Item("tb_alvs12")) > 0 And (NTSCDec(rw(0).Item("tb_alvs12")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs12"))
                        ElseIf dGrado > 4.5 And dGrado <= 7 And NTSCDec(rw(0).Item("tb_alvs13")) > 0 And (NTSCDec(rw(0).Item("tb_alvs13")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs13"))
                        ElseIf dGrado > 7 And dGrado <= 8.5 And NTSCDec(rw(0).Item("tb_alvs14")) > 0 And (NTSCDec(rw(0).Item("tb_alvs14")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs14"))
                        ElseIf dGrado > 6 And dGrado <= 15 And NTSCDec(rw(0).Item("tb_alvs15")) > 0 And (NTSCDec(rw(0).Item("tb_alvs15")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs15"))
                        ElseIf dGrado > 15 And dGrado <= 22 And NTSCDec(rw(0).Item("tb_alvs16")) > 0 And (NTSCDec(rw(0).Item("tb_alvs16")) < 999 Or dAliquota = 0) Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs16"))
                        Else
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs"))
                        End If

                        If dAliquota = 999 Then
                            dAliquota = NTSCDec(rw(0).Item("tb_alvs"))
                        End If

                    Case Else

                        ' -1 tells the caller that ar_hhcpa is not one of the two handled codes,
                        ' which keeps this case apart from 0, meaning no rate was found.
                        dAliquota = -1

                End Select

            End If

        End If

        CercaAliquota = dAliquota

    End Function
    ''' <summary>
    ''' Copies into MOVHHDAA one row per MOVMAG line of the company's type 'L' and 'M' documents
    ''' dated in the range, bounds included. A document needs a non-blank tm_hhnumeroarc, and the
    ''' article needs ar_hhcpa 'W200' or 'W300'. The inner joins to anagra, tabstat, artico and
    ''' TESTHHDAA drop a line when any of those rows is missing. Rows are written with mm_nomefile
    ''' NULL and idelaborazione 0.
    ''' </summary>
    Public Overridable Sub EstraeDocumentiRicevuti(strDitta As String, DataInizio As Date, DataFine As Date, PDB_UsaDAADocumentoRicevuto As Boolean)
        Dim sSQL As String = ""

        Try
            sSQL += " INSERT INTO [MOVHHDAA]"
            sSQL += " ("
            sSQL += "[codditt]"
            sSQL += ", [mm_hhtipork]"
            sSQL += ", [mm_hhanno]"
            sSQL += ", [mm_hhserie]"
            sSQL += ", [mm_hhnumdoc]"
            sSQL += ", [mm_hhnumdaa]"
            sSQL += ", [mm_riga]"
            sSQL += ", [mm_dataspedizione]"
            sSQL += ", [mm_progressivorecord]"
            sSQL += ", [mm_tiporecord]"
            sSQL += ", [mm_tiporichiesta]"
            sSQL += ", [mm_tiporegistro]"
            sSQL += ", [mm_codiceufficio]"
            sSQL += ", [mm_annoprotocollo]"
            sSQL += ", [mm_numeroprotocollo]"
            sSQL += ", [mm_datadocumento]"
            sSQL += ", [mm_conto]"
            sSQL += ", [mm_descr1]"
            sSQL += ", [mm_codfis]"
            sSQL += ", [mm_accisaintestatario]"
            sSQL += ", [mm_siglacee]"
            sSQL += ", [mm_note]"
            sSQL += ", [mm_tipomovimentazione]"
            sSQL += ", [mm_causalemovimentazione]"
            sSQL += ", [mm_codart]"
            sSQL += ", [mm_quant]"
            sSQL += ", [mm_prodotto_cpa]"
            sSQL += ", [mm_prodotto_nc]"
            sSQL += ", [mm_prodotto_taric]"
            sSQL += ", [mm_prodotto_cadd]"
            sSQL += ", [mm_qta_kg]"
            sSQL += ", [mm_qta_lt_anidri]"
            sSQL += ", [mm_qta_lt_idrati]"
            sSQL += ", [mm_gradoalcolico]"
            sSQL += ", [mm_tipostoccaggio]"
            sSQL += ", [mm_volumeconfezioni]"
            sSQL += ", [mm_numeroconfezioni]"
            sSQL += ", [mm_tipodocumento]"
            sSQL += ", [mm_numerodocumento]"
            sSQL += ", [mm_mostolitriiniziale]"
            sSQL += ", [mm_mostolitrifinale]"
            sSQL += ", [mm_ettogrado]"
            sSQL += ", [mm_numerodas]"
            sSQL += ", [mm_posizionefiscale]"
            sSQL += ", [mm_accisaerariale]"
            sSQL += ", [mm_sezioneregistro]"
            sSQL += ", [mm_descrizione]"
            sSQL += ", [mm_numprogressivodaa]"
            sSQL += ", [mm_numlocaledaa]"
            sSQL += ", [mm_progressivodettaglidaa]"
            sSQL += ", [mm_nomefile]"
            sSQL += ", [idelaborazione]"
            sSQL += ", [mm_dataemissione]"
            sSQL += ")"
            ' The SELECT list matches the column list above by position, not by name, so a column
            ' added on one side needs its value at the same place on the other.
            sSQL += $"{vbCrLf}SELECT "
            sSQL += $"{CStrSQL(strDitta)}"
            sSQL += ", tm_tipork"
            sSQL += ", tm_anno"
            sSQL += ", tm_serie"
            sSQL += ", tm_numdoc"
            sSQL += ", tm_hhnumeroarc"
            sSQL += ", mm_riga"
            sSQL += ", tm_datdoc"
            ' Fixed values: progressivorecord 0, tiporecord 'C', tiporichiesta 'I', tiporegistro
            ' and codiceufficio empty, annoprotocollo 0. tm_datdoc fills mm_dataspedizione, the
            ' date CaricaMovimenti filters these rows on, while tm_datpar fills mm_datadocumento
            ' and mm_dataemissione.
            sSQL += ", 0"
            sSQL += ", 'C'"
            sSQL += ", 'I'"
            sSQL += ", ''"
            sSQL += ", ''"
            sSQL += ", 0"
            sSQL += ", ''"
            sSQL += ", tm_datpar"
            sSQL += ", tm_conto"
            sSQL += ", an_descr1"
            sSQL += ", ISNULL(an_codfis, ' ')"
            sSQL += ", ISNULL(an_hhaccisa, ' ')"
            sSQL += ", ISNULL(tb_siglacee, ' ')"
            sSQL += ", ISNULL(mm_note, ' ')"
            sSQL += ", 'C'"
            sSQL += ", 107"
            sSQL += ", mm_codart"
            sSQL += ", mm_quant"
            sSQL += ", ar_hhcpa"
            ' The dots are removed from ar_codnomc; for example '1234.56.78' becomes '12345678'.
            sSQL += ", REPLACE(ar_codnomc, '.', '')"
            sSQL += ", ISNULL(ar_hhtaric, ' ')"
            sSQL += ", ISNULL(ar_hhcadd, ' ')"
            ' Weight is mm_quant times ar_pesolor. The hydrated litres are mm_quant times
            ' ar_conver, and ar_conver and mm_quant are also stored as the volume per pack and the
            ' pack count. Example: 12 units with ar_conver 0.75 and ar_pesolor 1.3 give 15.6 in
            ' mm_qta_kg and 9 in mm_qta_lt_idrati.
            sSQL += ", mm_quant * ar_pesolor"
            sSQL += ", 0"
            sSQL += ", mm_quant * ar_conver"
            sSQL += ", ar_hhgradalc"
            ' Storage type is 'S' only when ar_hhcodstatofisico is '1'; any other value, NULL
            ' included, gives 'N'.
            sSQL += ", CASE WHEN ar_hhcodstatofisico = '1' THEN 'S' ELSE 'N' END"
            sSQL += ", ar_conver"
            sSQL += ", mm_quant"
            ' The flag sets mm_tipodocumento to 'DAA' or 'ROR'. CaricaMovimenti first deletes
            ' unsent 'ROR' rows that have a non-blank mm_hhtipork.
            If PDB_UsaDAADocumentoRicevuto Then
                sSQL += ", 'DAA'"
            Else
                sSQL += ", 'ROR'"
            End If
            sSQL += ", ' '"
            sSQL += ", 0"
            sSQL += ", 0"
            sSQL += ", 0"
            sSQL += ", ' '"
            sSQL += ", '2'"
            sSQL += ", 0"
            sSQL += ", ' '"
            sSQL += ", ' '"
            sSQL += ", 1"
            ' mm_numlocaledaa takes tm_hhnumdaa, while mm_hhnumdaa took tm_hhnumeroarc;
            ' mm_progressivodettaglidaa repeats mm_riga.
            sSQL += ", ISNULL(tm_hhnumdaa, ' ')"
            sSQL += ", mm_riga"
            sSQL += ", NULL"
            sSQL += ", 0"
            sSQL += $", tm_datpar {vbCrLf}"
            sSQL += $"FROM testmag {vbCrLf}"
            sSQL += $"INNER JOIN anagra ON TESTMAG.codditt = anagra.codditt AND tm_conto = an_conto{vbCrLf}"
            sSQL += $"INNER JOIN tabstat ON tb_codstat = an_stato{vbCrLf}"
            sSQL += $"INNER JOIN movmag ON TESTMAG.codditt = MOVMAG.codditt AND tm_tipork = mm_tipork AND tm_anno = mm_anno AND tm_serie = mm_serie AND tm_numdoc = mm_numdoc{vbCrLf}"
            sSQL += $"INNER JOIN artico ON artico.codditt = MOVMAG.codditt AND ar_codart = mm_codart{vbCrLf}"
            sSQL += $"INNER JOIN testhhdaa ON TESTMAG.codditt = TESTHHDAA.codditt AND tm_tipork = tm_hhtipork AND tm_anno = tm_hhanno AND tm_serie = tm_hhserie AND tm_numdoc = tm_hhnumdoc{vbCrLf}"
            ' RTRIM(ISNULL(...)) > '' treats NULL, empty and all-space values of tm_hhnumeroarc
            ' alike as absent.
            sSQL += $"WHERE testmag.codditt = {CStrSQL(strDitta)} AND tm_tipork IN ('L', 'M') AND tm_datdoc BETWEEN {CDataSQL(DataInizio)} AND {CDataSQL(DataFine)} AND RTRIM(ISNULL(tm_hhnumeroarc, '')) > '' AND ar_hhcpa IN ('W200', 'W300')"
            ' Rows are added without checking for existing ones. CaricaMovimenti deletes the
            ' unsent 'L' and 'M' rows just before calling this, which keeps a rerun over the same
            ' range from doubling them.
            Execute(sSQL)

        Catch Err As Exception
            GestErr(Err, Me, sSQL)
        End Try

    End Sub
    ''' <summary>
    ''' Prepares a transmission run in this order: delete unsent extracted rows, re-extract received
    ''' documents with EstraeDocumentiRicevuti, clear the markers left by earlier runs, then load
    ''' two tables into ds, MOVIMENTI and GARANZIE, for SalvaMovimenti. Returns True only when every
    ''' step ran without an exception.
    ''' </summary>
    Public Overridable Function CaricaMovimenti(strDitta As String, DataInizio As Date, DataFine As Date,
                                                ByRef ds As DataSet, PDB_UsaDAADocumentoEmesso As Boolean,
                                                PDB_UsaDAADocumentoRicevuto As Boolean) As Boolean
        Dim PDB_FlIntegrazione As Boolean = False
        Dim sSQL As String = ""

        Try
            '------------------------------
            'Elimina i record "Doc. Ricevuto" 
            '------------------------------
            sSQL = "DELETE MOVHHDAA"
            ' ISNULL(mm_nomefile, 'XXXX') = 'XXXX' matches both a NULL file name and the literal
            ' 'XXXX'. Rows never given a real file name are deleted, and rows already sent are
            ' kept.
            sSQL += $" WHERE codditt = {CStrSQL(strDitta)} AND mm_tipodocumento = 'ROR' AND mm_hhtipork > ' ' AND ISNULL(mm_nomefile, 'XXXX') = 'XXXX'"
            Execute(sSQL)

            '------------------------------
            'Elimina precedenti Estrapolazioni NON Trasmesse
            '------------------------------
            sSQL = "DELETE MOVHHDAA"
            ' Removes 'L' and 'M' rows from earlier extractions that were never sent, so the
            ' extraction that follows can insert them again without duplicates.
            sSQL += $" WHERE codditt = {CStrSQL(strDitta)} AND mm_hhtipork IN ('L', 'M') AND ISNULL(mm_nomefile, 'XXXX') = 'XXXX'"
            Execute(sSQL)

            '------------------------------
            'ESTRAZIONE DOCUMENTI RICEVUTI
            'NECESSARIA PER TID 
            'PER ESCLUDERE MOVIMENTI DI SCARICO CHE RIENTRANO
            '------------------------------
            EstraeDocumentiRicevuti(strDitta, DataInizio, DataFine, PDB_UsaDAADocumentoRicevuto)

            ' Runs after the extraction, whose rows already hold 0. Every other row of the company
            ' loses its run id, and SalvaMovimenti sets idelaborazione again on the rows it saves.
            sSQL = "UPDATE MOVHHDAA"
            sSQL += " SET idelaborazione = 0"
            sSQL += $" WHERE codditt = {CStrSQL(strDitta)} AND idelaborazione <> 0"
            Execute(sSQL)

            ' 'XXXX' file names left in MOVHHDAA and MOVHHACC become NULL, so the ISNULL(..., '')
            ' = '' tests in the queries below pick those rows up again.
            sSQL = "UPDATE MOVHHDAA"
            sSQL += " SET mm_nomefile = NULL"
            sSQL += $" WHERE codditt = {CStrSQL(strDitta)} AND mm_nomefile = 'XXXX'"
            Execute(sSQL)

            sSQL = "UPDATE MOVHHACC"
            sSQL += " SET ma_nomefile = NULL"
            sSQL += $" WHERE codditt = {CStrSQL(strDitta)} AND ma_nomefile = 'XXXX'"
            Execute(sSQL)

            '------------------------------
            'ESTRAE I DOCUMENTI SPEDITI DA TYPHOON
            '------------------------------
            sSQL = "SELECT MOVHHDAA.[codditt], [mm_hhtipork], [mm_hhanno], [mm_hhserie], [mm_hhnumdoc], tm_hhnumeroarc AS mm_hhnumdaa, ISNULL(mm_dataemissione, mm_datadocumento) AS mm_dataemissione,"
            ' First part of the UNION: lines of type 'A' or 'B' documents whose header has a
            ' non-empty tm_hhnumeroarc, with no file name yet and mm_dataspedizione in the range.
            ' mm_hhnumdaa comes from the header's tm_hhnumeroarc, and mm_dataemissione falls back
            ' to mm_datadocumento when it is NULL.
            sSQL += " [mm_riga], [mm_tiporecord], [mm_tiporichiesta], [mm_tiporegistro], [mm_codiceufficio], [mm_annoprotocollo], [mm_numeroprotocollo], [mm_progressivorecord],"
            sSQL += " [mm_datadocumento], [mm_conto], [mm_descr1], [mm_codfis], [mm_accisaintestatario], [mm_siglacee], [mm_note], [mm_tipomovimentazione], [mm_causalemovimentazione],"
            sSQL += " [mm_codart], [mm_quant], [mm_dataspedizione], [mm_prodotto_cpa], [mm_prodotto_nc], [mm_prodotto_taric], [mm_prodotto_cadd], [mm_qta_kg], [mm_qta_lt_anidri],"
            sSQL += " [mm_qta_lt_idrati], [mm_gradoalcolico], [mm_tipostoccaggio], [mm_volumeconfezioni], [mm_numeroconfezioni], "
            ' With PDB_UsaDAADocumentoEmesso set, these lines are reported as 'DAA' whatever type
            ' is stored.
            If PDB_UsaDAADocumentoEmesso Then
                sSQL += $"'DAA' AS [mm_tipodocumento], "
            Else
                sSQL += $"[mm_tipodocumento], "
            End If
            sSQL += "[mm_numerodocumento], [mm_mostolitriiniziale], [mm_mostolitrifinale], [mm_ettogrado], [mm_numerodas], [mm_posizionefiscale], [mm_accisaerariale], [mm_sezioneregistro],"
            sSQL += " [mm_descrizione], [mm_numprogressivodaa], [mm_numlocaledaa], [mm_progressivodettaglidaa], [mm_nomefile] "
            sSQL += $"{vbCrLf}FROM TESTHHDAA"
            sSQL += $"{vbCrLf}INNER JOIN MOVHHDAA ON (TESTHHDAA.codditt = MOVHHDAA.codditt And TESTHHDAA.tm_hhtipork = MOVHHDAA.mm_hhtipork And TESTHHDAA.tm_hhanno = MOVHHDAA.mm_hhanno And TESTHHDAA.tm_hhserie = MOVHHDAA.mm_hhserie And TESTHHDAA.tm_hhnumdoc = MOVHHDAA.mm_hhnumdoc)"
            sSQL += $"{vbCrLf}WHERE TESTHHDAA.codditt = {CStrSQL(strDitta)} AND ISNULL(mm_nomefile, '') = '' AND tm_hhnumeroarc <> '' AND MOVHHDAA.mm_dataspedizione BETWEEN {CDataSQL(DataInizio)} AND {CDataSQL(DataFine)} AND mm_hhtipork IN ('A', 'B')"

            '------------------------------
            'ESTRAE I DOCUMENTI EMESSI
            '------------------------------
            sSQL += $"{vbCrLf}UNION"
            ' The second part, chosen by the same flag, covers headers whose tm_hhdatachiusura
            ' lies in the range. All three SELECTs must list the same number of columns in the
            ' same order, because UNION matches them by position and takes names from the first
            ' part. UNION also drops rows that are identical across parts.
            If PDB_UsaDAADocumentoEmesso Then
                ' With the flag, one synthetic row per header is built from TESTHHDAA, TESTMAG,
                ' anagra and tabstat. It has mm_riga 0, tiporichiesta 'A', tipodocumento 'DAA', a
                ' blank article and zero quantities, with tm_hhdatachiusura as mm_dataspedizione.
                ' Its mm_tipomovimentazione is blank, so SalvaMovimenti keys it by
                ' mm_dataspedizione and mm_progressivorecord.
                sSQL += $"{vbCrLf}SELECT TESTHHDAA.[codditt], [tm_hhtipork] AS mm_hhtipork, [tm_hhanno] AS mm_hhanno, [tm_hhserie] AS mm_hhserie, [tm_hhnumdoc] AS mm_hhnumdoc, tm_hhnumeroarc AS mm_hhnumdaa, tm_datdoc AS mm_dataemissione,"
                sSQL += " 0 AS mm_riga, 'C' AS mm_tiporecord, 'A' AS mm_tiporichiesta, ' ' AS mm_tiporegistro, ' ' AS mm_codiceufficio, 0 AS mm_annoprotocollo, ' ' AS mm_numeroprotocollo, 0 AS mm_progressivorecord,"
                sSQL += " tm_datdoc AS mm_datadocumento, [tm_conto] AS mm_conto, [an_descr1] AS mm_descr1, [an_codfis] AS mm_codfis, [an_hhaccisa] AS mm_accisaintestatario, [tb_siglacee] AS mm_siglacee, ' ' AS mm_note, ' ' AS mm_tipomovimentazione, 0 AS mm_causalemovimentazione,"
                sSQL += " ' ' AS mm_codart, 0 AS mm_quant, tm_hhdatachiusura AS [mm_dataspedizione], ' ' AS [mm_prodotto_cpa], ' ' AS [mm_prodotto_nc], ' ' AS [mm_prodotto_taric], ' ' AS [mm_prodotto_cadd],"
                sSQL += " 0 AS [mm_qta_kg], 0 AS [mm_qta_lt_anidri], 0 AS [mm_qta_lt_idrati], 0 AS [mm_gradoalcolico], ' ' AS [mm_tipostoccaggio], 0 AS [mm_volumeconfezioni], 0 AS [mm_numeroconfezioni],"
                sSQL += " 'DAA' AS mm_tipodocumento, ' ' AS [mm_numerodocumento], 0 AS [mm_mostolitriiniziale], 0 AS [mm_mostolitrifinale], 0 AS [mm_ettogrado], ' ' AS [mm_numerodas], ' ' AS [mm_posizionefiscale], 0 AS [mm_accisaerariale], ' ' AS [mm_sezioneregistro], "
                sSQL += "' ' AS [mm_descrizione], 0 AS [mm_numprogressivodaa], ' ' AS [mm_numlocaledaa], 0 AS [mm_progressivodettaglidaa], ' ' AS [mm_nomefile] "
                sSQL += $"{vbCrLf}FROM TESTHHDAA"
                sSQL += $"{vbCrLf}INNER JOIN testmag ON TESTMAG.codditt = TESTHHDAA.codditt AND tm_tipork = tm_hhtipork AND tm_anno = tm_hhanno AND tm_serie = tm_hhserie AND tm_numdoc = tm_hhnumdoc"
                sSQL += $"{vbCrLf}INNER JOIN anagra ON TESTMAG.codditt = anagra.codditt AND tm_conto = an_conto"
                sSQL += $"{vbCrLf}INNER JOIN tabstat ON tb_codstat = an_stato"
                sSQL += $"{vbCrLf}WHERE TESTHHDAA.codditt = {CStrSQL(strDitta)} AND tm_hhnumeroarc <> '' AND TESTHHDAA.tm_hhdatachiusura BETWEEN {CDataSQL(DataInizio)} AND {CDataSQL(DataFine)}"

            Else
                ' Without the flag, the header's stored MOVHHDAA lines are returned labelled
                ' 'ROR', with tm_hhdatachiusura as mm_dataspedizione. Unlike the first part, this
                ' part does not test mm_nomefile.
                sSQL += $"{vbCrLf}SELECT MOVHHDAA.[codditt], [mm_hhtipork], [mm_hhanno], [mm_hhserie], [mm_hhnumdoc], tm_hhnumeroarc AS mm_hhnumdaa, ISNULL(mm_dataemissione, mm_datadocumento) AS mm_dataemissione,"
                sSQL += " [mm_riga], [mm_tiporecord], [mm_tiporichiesta], [mm_tiporegistro], [mm_codiceufficio], [mm_annoprotocollo], [mm_numeroprotocollo], [mm_progressivorecord],"
                sSQL += " [mm_datadocumento], [mm_conto], [mm_descr1], [mm_codfis], [mm_accisaintestatario], [mm_siglacee], [mm_note], [mm_tipomovimentazione], [mm_causalemovimentazione],"
                sSQL += " [mm_codart], [mm_quant], tm_hhdatachiusura AS [mm_dataspedizione], [mm_prodotto_cpa], [mm_prodotto_nc], [mm_prodotto_taric], [mm_prodotto_cadd], [mm_qta_kg], [mm_qta_lt_anidri],"
                sSQL += " [mm_qta_lt_idrati], [mm_gradoalcolico], [mm_tipostoccaggio], [mm_volumeconfezioni], [mm_numeroconfezioni], "
                sSQL += "'ROR' AS mm_tipodocumento, [mm_numerodocumento], [mm_mostolitriiniziale], [mm_mostolitrifinale], [mm_ettogrado], [mm_numerodas], [mm_posizionefiscale], [mm_accisaerariale], [mm_sezioneregistro],"
                sSQL += " [mm_descrizione], [mm_numprogressivodaa], [mm_numlocaledaa], [mm_progressivodettaglidaa], [mm_nomefile] "
                sSQL += $"{vbCrLf}FROM TESTHHDAA"
                sSQL += $"{vbCrLf}INNER JOIN MOVHHDAA ON (TESTHHDAA.codditt = MOVHHDAA.codditt And TESTHHDAA.tm_hhtipork = MOVHHDAA.mm_hhtipork And TESTHHDAA.tm_hhanno = MOVHHDAA.mm_hhanno And TESTHHDAA.tm_hhserie = MOVHHDAA.mm_hhserie And TESTHHDAA.tm_hhnumdoc = MOVHHDAA.mm_hhnumdoc)"
                sSQL += $"{vbCrLf}WHERE TESTHHDAA.codditt = {CStrSQL(strDitta)} AND tm_hhnumeroarc <> '' AND TESTHHDAA.tm_hhdatachiusura BETWEEN {CDataSQL(DataInizio)} AND {CDataSQL(DataFine)}"

            End If

            '------------------------------
            'ESTRAE GLI EXTRA LAVORO DA TRASMETTERE VIA BATCH
            '------------------------------
            sSQL += $"{vbCrLf}UNION"
            ' Third part: 'L' and 'M' rows with no file name and mm_dataspedizione in the range,
            ' returned as stored. These include the rows just written by EstraeDocumentiRicevuti.
            sSQL += $"{vbCrLf}SELECT MOVHHDAA.[codditt], [mm_hhtipork], [mm_hhanno], [mm_hhserie], [mm_hhnumdoc], mm_hhnumdaa, mm_dataemissione,"
            sSQL += " [mm_riga], [mm_tiporecord], [mm_tiporichiesta], [mm_tiporegistro], [mm_codiceufficio], [mm_annoprotocollo], [mm_numeroprotocollo], [mm_progressivorecord],"
            sSQL += " [mm_datadocumento], [mm_conto], [mm_descr1], [mm_codfis], [mm_accisaintestatario], [mm_siglacee], [mm_note], [mm_tipomovimentazione], [mm_causalemovimentazione],"
            sSQL += " [mm_codart], [mm_quant], [mm_dataspedizione], [mm_prodotto_cpa], [mm_prodotto_nc], [mm_prodotto_taric], [mm_prodotto_cadd], [mm_qta_kg], [mm_qta_lt_anidri],"
            sSQL += " [mm_qta_lt_idrati], [mm_gradoalcolico], [mm_tipostoccaggio], [mm_volumeconfezioni], [mm_numeroconfezioni], "
            sSQL += "mm_tipodocumento, [mm_numerodocumento], [mm_mostolitriiniziale], [mm_mostolitrifinale], [mm_ettogrado], [mm_numerodas], [mm_posizionefiscale], [mm_accisaerariale], [mm_sezioneregistro],"
            sSQL += " [mm_descrizione], [mm_numprogressivodaa], [mm_numlocaledaa], [mm_progressivodettaglidaa], [mm_nomefile] "
            sSQL += $"{vbCrLf}FROM MOVHHDAA"
            sSQL += $"{vbCrLf}WHERE MOVHHDAA.codditt = {CStrSQL(strDitta)} AND ISNULL(mm_nomefile, '') = '' AND mm_hhtipork IN ('L', 'M') AND mm_dataspedizione BETWEEN {CDataSQL(DataInizio)} AND {CDataSQL(DataFine)}"
            ' Ordering by date, document type, series, number and line keeps each document's lines
            ' together within a day.
            sSQL += $"{vbCrLf}ORDER BY mm_dataspedizione, mm_tipodocumento, mm_hhserie, mm_hhnumdoc, mm_riga"

            ' The combined result goes into ds as the table MOVIMENTI, the name SalvaMovimenti
            ' reads.
            OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "MOVIMENTI", ds)

            '------------------------------
            'ESTRAE LE GARANZIE
            '------------------------------
            sSQL = "SELECT *"
            ' MOVHHACC rows with no file name and ma_datagaranzia in the range go into ds as table
            ' GARANZIE.
            sSQL += " FROM MOVHHACC"
            sSQL += $" WHERE codditt = {CStrSQL(strDitta)} AND ISNULL(ma_nomefile, '') = '' AND ma_datagaranzia BETWEEN {CDataSQL(DataInizio)} AND {CDataSQL(DataFine)}"

            OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "GARANZIE", ds)

            ' Set only after both tables loaded without an exception; the Catch sets it back to
            ' False.
            PDB_FlIntegrazione = True

        Catch Err As Exception
            PDB_FlIntegrazione = False
            GestErr(Err, Me, sSQL)
        End Try

        Return PDB_FlIntegrazione

    End Function

    ''' <summary>
    ''' Writes the MOVIMENTI and GARANZIE tables of ds back to MOVHHDAA and MOVHHACC. Each row
    ''' updates the matching record, or is inserted when no record matches. Every saved MOVHHDAA row
    ''' gets idElaborazione and the file name carried in the row. Returns True after the commit and
    ''' False after a rollback.
    ''' </summary>
    Public Overridable Function SalvaMovimenti(strDitta As String, DataInizio As Date, DataFine As Date, ds As DataSet, idElaborazione As Integer, PDB_UsaDAADocumentoEmesso As Boolean, PDB_UsaDAADocumentoRicevuto As Boolean) As Boolean
        Dim oTrn As DbConnection = Nothing
        Dim bRet As Boolean = False
        Dim sSQL As String = ""
        Dim sWHR As String = ""

        Try

            ' The connection and the transaction are opened before the loops, so every statement
            ' below is committed or rolled back together.
            oTrn = ApriDB()
            ApriTrans(oTrn)

            Dim row As DataRow
            For Each row In ds.Tables("MOVIMENTI").Rows
                ' A line tied to a document (type not blank, number above 0) with movement 'S' or
                ' 'C' is found by document and line. Its key also uses the movement type when the
                ' matching flag is on, and the document type otherwise. Any other row, such as a
                ' synthetic header with a blank movement, is found by mm_dataspedizione and
                ' mm_progressivorecord.
                If NTSCStr(row("mm_hhtipork")) > "" AndAlso NTSCInt(row("mm_hhnumdoc")) > 0 AndAlso NTSCStr(row("mm_tipomovimentazione")) = "S" Then
                    If PDB_UsaDAADocumentoEmesso Then
                        sWHR = $"codditt = {CStrSQL(strDitta)} AND mm_hhtipork = {CStrSQL(row("mm_hhtipork"))} AND mm_hhanno = {NTSCInt(row("mm_hhanno"))} AND mm_hhserie = {CStrSQL(row("mm_hhserie"))}" &
                               $" AND mm_hhnumdoc = {NTSCInt(row("mm_hhnumdoc"))} AND mm_riga = {NTSCInt(row("mm_riga"))}" &
                               $" AND mm_tipomovimentazione = 'S'"
                    Else
                        ' With the flag off, the stored mm_tipodocumento must equal the row's, so
                        ' 'DAA' and 'ROR' records of the same line stay separate.
                        sWHR = $"codditt = {CStrSQL(strDitta)} AND mm_hhtipork = {CStrSQL(row("mm_hhtipork"))} AND mm_hhanno = {NTSCInt(row("mm_hhanno"))} AND mm_hhserie = {CStrSQL(row("mm_hhserie"))}" &
                               $" AND mm_hhnumdoc = {NTSCInt(row("mm_hhnumdoc"))} AND mm_riga = {NTSCInt(row("mm_riga"))} AND mm_tipodocumento = {CStrSQL(row("mm_tipodocumento"))}"
                    End If
                ElseIf NTSCStr(row("mm_hhtipork")) > "" AndAlso NTSCInt(row("mm_hhnumdoc")) > 0 AndAlso NTSCStr(row("mm_tipomovimentazione")) = "C" Then
                    If PDB_UsaDAADocumentoRicevuto Then
                        sWHR = $"codditt = {CStrSQL(strDitta)} AND mm_hhtipork = {CStrSQL(row("mm_hhtipork"))} AND mm_hhanno = {NTSCInt(row("mm_hhanno"))} AND mm_hhserie = {CStrSQL(row("mm_hhserie"))}" &
                               $" AND mm_hhnumdoc = {NTSCInt(row("mm_hhnumdoc"))} AND mm_riga = {NTSCInt(row("mm_riga"))}" &
                               $" AND mm_tipomovimentazione = 'C'"
                    Else
                        sWHR = $"codditt = {CStrSQL(strDitta)} AND mm_hhtipork = {CStrSQL(row("mm_hhtipork"))} AND mm_hhanno = {NTSCInt(row("mm_hhanno"))} AND mm_hhserie = {CStrSQL(row("mm_hhserie"))}" &
                               $" AND mm_hhnumdoc = {NTSCInt(row("mm_hhnumdoc"))} AND mm_riga = {NTSCInt(row("mm_riga"))} AND mm_tipodocumento = {CStrSQL(row("mm_tipodocumento"))}"
                    End If
                Else
                    sWHR = $"codditt = {CStrSQL(strDitta)} AND mm_dataspedizione = {CDataSQL(row("mm_dataspedizione"))} AND mm_progressivorecord = {NTSCInt(row("mm_progressivorecord"))}"
                End If

                '------------------------------
                '66264
                '------------------------------
                'MOVHHDAA

                sSQL = ""
                ' The statement runs as one batch on the server: IF EXISTS on the key chooses
                ' between UPDATE and INSERT. If the key matches several records, the UPDATE
                ' changes all of them.
                sSQL += "IF EXISTS (SELECT mm_nomefile FROM MOVHHDAA"
                sSQL += $" WHERE {sWHR})"
                sSQL += " BEGIN"
                sSQL += " UPDATE [dbo].[MOVHHDAA]"
                ' The SET list writes every column except codditt, mm_hhtipork, mm_hhanno,
                ' mm_hhserie, mm_hhnumdoc and mm_riga.
                sSQL += $" SET [mm_hhnumdaa] = ISNULL({CStrSQL(row("mm_hhnumdaa"))}, ' ')"
                sSQL += $", [mm_dataspedizione] = {CDataSQL(row("mm_dataspedizione"))}"
                sSQL += $", [mm_progressivorecord] = {NTSCInt(row("mm_progressivorecord"))}"
                sSQL += $", [mm_tiporecord] = {CStrSQL(row("mm_tiporecord"))}"
                sSQL += $", [mm_tiporichiesta] = {CStrSQL(row("mm_tiporichiesta"))}"
                sSQL += $", [mm_tiporegistro] = {CStrSQL(row("mm_tiporegistro"))}"
                sSQL += $", [mm_codiceufficio] = {CStrSQL(row("mm_codiceufficio"))}"
                sSQL += $", [mm_annoprotocollo] = {NTSCInt(row("mm_annoprotocollo"))}"
                sSQL += $", [mm_numeroprotocollo] = {CStrSQL(row("mm_numeroprotocollo"))}"
                sSQL += $", [mm_datadocumento] = {CDataSQL(row("mm_datadocumento"))}"
                sSQL += $", [mm_conto] = {NTSCInt(row("mm_conto"))}"
                sSQL += $", [mm_descr1] = ISNULL({CStrSQL(row("mm_descr1"))}, ' ')"
                sSQL += $", [mm_codfis] = ISNULL({CStrSQL(row("mm_codfis"))}, ' ')"
                sSQL += $", [mm_accisaintestatario] = ISNULL({CStrSQL(row("mm_accisaintestatario"))}, ' ')"
                sSQL += $", [mm_siglacee] = ISNULL({CStrSQL(row("mm_siglacee"))}, ' ')"
                sSQL += $", [mm_note] = ISNULL({CStrSQL(row("mm_note"))}, ' ')"
                sSQL += $", [mm_tipomovimentazione] = ISNULL({CStrSQL(row("mm_tipomovimentazione"))}, ' ')"
                sSQL += $", [mm_causalemovimentazione] = {NTSCInt(row("mm_causalemovimentazione"))}"
                sSQL += $", [mm_codart] = {CStrSQL(row("mm_codart"))}"
                sSQL += $", [mm_quant] = {CDblSQL(row("mm_quant"))}"
                sSQL += $", [mm_prodotto_cpa] = {CStrSQL(row("mm_prodotto_cpa"))}"
                sSQL += $", [mm_prodotto_nc] = {CStrSQL(row("mm_prodotto_nc"))}"
                sSQL += $", [mm_prodotto_taric] = ISNULL({CStrSQL(row("mm_prodotto_taric"))}, ' ')"
                sSQL += $", [mm_prodotto_cadd] = ISNULL({CStrSQL(row("mm_prodotto_cadd"))}, ' ')"
                sSQL += $", [mm_qta_kg] = {CDblSQL(row("mm_qta_kg"))}"
                sSQL += $", [mm_qta_lt_anidri] = {CDblSQL(row("mm_qta_lt_anidri"))}"
                sSQL += $", [mm_qta_lt_idrati] = {CDblSQL(row("mm_qta_lt_idrati"))}"
                sSQL += $", [mm_gradoalcolico] = {CDblSQL(row("mm_gradoalcolico"))}"
                sSQL += $", [mm_tipostoccaggio] = {CStrSQL(row("mm_tipostoccaggio"))}"
                sSQL += $", [mm_volumeconfezioni] = {CDblSQL(row("mm_volumeconfezioni"))}"
                sSQL += $", [mm_numeroconfezioni] = {NTSCInt(row("mm_numeroconfezioni"))}"
                sSQL += $", [mm_tipodocumento] = ISNULL({CStrSQL(row("mm_tipodocumento"))}, ' ')"
                sSQL += $", [mm_numerodocumento] = ISNULL({CStrSQL(row("mm_numerodocumento"))}, ' ')"
                sSQL += $", [mm_mostolitriiniziale] = {CDblSQL(row("mm_mostolitriiniziale"))}"
                sSQL += $", [mm_mostolitrifinale] = {CDblSQL(row("mm_mostolitrifinale"))}"
                sSQL += $", [mm_ettogrado] = {CDblSQL(row("mm_ettogrado"))}"
                sSQL += $", [mm_numerodas] = ISNULL({CStrSQL(row("mm_numerodas"))}, ' ')"
                sSQL += $", [mm_posizionefiscale] = ISNULL({CStrSQL(row("mm_posizionefiscale"))}, ' ')"
                sSQL += $", [mm_accisaerariale] = {CDblSQL(row("mm_accisaerariale"))}"
                sSQL += $", [mm_sezioneregistro] = ISNULL({CStrSQL(row("mm_sezioneregistro"))}, ' ')"
                sSQL += $", [mm_descrizione] = ISNULL({CStrSQL(row("mm_descrizione"))}, ' ')"
                sSQL += $", [mm_numprogressivodaa] = {NTSCInt(row("mm_numprogressivodaa"))}"
                sSQL += $", [mm_numlocaledaa] = ISNULL({CStrSQL(row("mm_numlocaledaa"))}, ' ')"
                sSQL += $", [mm_progressivodettaglidaa] = {NTSCInt(row("mm_progressivodettaglidaa"))}"
                ' A real file name stored here makes the row fail the ISNULL(mm_nomefile, '') = ''
                ' filters in CaricaMovimenti, so later runs skip it. 'XXXX' is turned back into
                ' NULL there.
                sSQL += $", [mm_nomefile] = {CStrSQL(row("mm_nomefile"))}"
                sSQL += $", [idelaborazione] = {NTSCInt(idElaborazione)}"
                sSQL += $", [mm_dataemissione] = {CDataSQL(row("mm_dataemissione"))}"
                sSQL += $" WHERE {sWHR}"
                sSQL += " END"
                sSQL += " ELSE"
                sSQL += " BEGIN"
                ' INSERT branch: the column list and the VALUES are positional. They must stay
                ' aligned with each other, and with the SET list above, when a column is added.
                sSQL += " INSERT INTO [MOVHHDAA]"
                sSQL += " ("
                sSQL += "[codditt]"
                sSQL += ", [mm_hhtipork]"
                sSQL += ", [mm_hhanno]"
                sSQL += ", [mm_hhserie]"
                sSQL += ", [mm_hhnumdoc]"
                sSQL += ", [mm_hhnumdaa]"
                sSQL += ", [mm_riga]"
                sSQL += ", [mm_dataspedizione]"
                sSQL += ", [mm_progressivorecord]"
                sSQL += ", [mm_tiporecord]"
                sSQL += ", [mm_tiporichiesta]"
                sSQL += ", [mm_tiporegistro]"
                sSQL += ", [mm_codiceufficio]"
                sSQL += ", [mm_annoprotocollo]"
                sSQL += ", [mm_numeroprotocollo]"
                sSQL += ", [mm_datadocumento]"
                sSQL += ", [mm_conto]"
                sSQL += ", [mm_descr1]"
                sSQL += ", [mm_codfis]"
                sSQL += ", [mm_accisaintestatario]"
                sSQL += ", [mm_siglacee]"
                sSQL += ", [mm_note]"
                sSQL += ", [mm_tipomovimentazione]"
                sSQL += ", [mm_causalemovimentazione]"
                sSQL += ", [mm_codart]"
                sSQL += ", [mm_quant]"
                sSQL += ", [mm_prodotto_cpa]"
                sSQL += ", [mm_prodotto_nc]"
                sSQL += ", [mm_prodotto_taric]"
                sSQL += ", [mm_prodotto_cadd]"
                sSQL += ", [mm_qta_kg]"
                sSQL += ", [mm_qta_lt_anidri]"
                sSQL += ", [mm_qta_lt_idrati]"
                sSQL += ", [mm_gradoalcolico]"
                sSQL += ", [mm_tipostoccaggio]"
                sSQL += ", [mm_volumeconfezioni]"
                sSQL += ", [mm_numeroconfezioni]"
                sSQL += ", [mm_tipodocumento]"
                sSQL += ", [mm_numerodocumento]"
                sSQL += ", [mm_mostolitriiniziale]"
                sSQL += ", [mm_mostolitrifinale]"
                sSQL += ", [mm_ettogrado]"
                sSQL += ", [mm_numerodas]"
                sSQL += ", [mm_posizionefiscale]"
                sSQL += ", [mm_accisaerariale]"
                sSQL += ", [mm_sezioneregistro]"
                sSQL += ", [mm_descrizione]"
                sSQL += ", [mm_numprogressivodaa]"
                sSQL += ", [mm_numlocaledaa]"
                sSQL += ", [mm_progressivodettaglidaa]"
                sSQL += ", [mm_nomefile]"
                sSQL += ", [idelaborazione]"
                sSQL += ", [mm_dataemissione]"
                sSQL += ")"
                sSQL += " VALUES ("
                sSQL += $"{CStrSQL(strDitta)}"
                sSQL += $", ISNULL({CStrSQL(row("mm_hhtipork"))}, ' ')"
                sSQL += $", {NTSCInt(row("mm_hhanno"))}"
                sSQL += $", ISNULL({CStrSQL(row("mm_hhserie"))}, ' ')"
                sSQL += $", {NTSCInt(row("mm_hhnumdoc"))}"
                sSQL += $", ISNULL({CStrSQL(row("mm_hhnumdaa"))}, ' ')"
                sSQL += $", {NTSCInt(row("mm_riga"))}"
                sSQL += $", {CDataSQL(row("mm_dataspedizione"))}"
                sSQL += $", {NTSCInt(row("mm_progressivorecord"))}"
                sSQL += $", {CStrSQL(row("mm_tiporecord"))}"
                sSQL += $", {CStrSQL(row("mm_tiporichiesta"))}"
                sSQL += $", {CStrSQL(row("mm_tiporegistro"))}"
                sSQL += $", {CStrSQL(row("mm_codiceufficio"))}"
                sSQL += $", {NTSCInt(row("mm_annoprotocollo"))}"
                sSQL += $", {CStrSQL(row("mm_numeroprotocollo"))}"
                sSQL += $", {CDataSQL(row("mm_datadocumento"))}"
                sSQL += $", {NTSCInt(row("mm_conto"))}"
                sSQL += $", ISNULL({CStrSQL(row("mm_descr1"))}, ' ')"
                sSQL += $", ISNULL({CStrSQL(row("mm_codfis"))}, ' ')"
                sSQL += $", ISNULL({CStrSQL(row("mm_accisaintestatario"))}, ' ')"
                sSQL += $", ISNULL({CStrSQL(row("mm_siglacee"))}, ' ')"
                sSQL += $", ISNULL({CStrSQL(row("mm_note"))}, ' ')"
                sSQL += $", ISNULL({CStrSQL(row("mm_tipomovimentazione"))}, ' ')"
                sSQL += $", {NTSCInt(row("mm_causalemovimentazione"))}"
                sSQL += $", {CStrSQL(row("mm_codart"))}"
                sSQL += $", {CDblSQL(row("mm_quant"))}"
                sSQL += $", {CStrSQL(row("mm_prodotto_cpa"))}"
                sSQL += $", {CStrSQL(row("mm_prodotto_nc"))}"
                sSQL += $", ISNULL({CStrSQL(row("mm_prodotto_taric"))}, ' ')"
                sSQL += $", ISNULL({CStrSQL(row("mm_prodotto_cadd"))}, ' ')"
                sSQL += $", {CDblSQL(row("mm_qta_kg"))}"
                sSQL += $", {CDblSQL(row("mm_qta_lt_anidri"))}"
                sSQL += $", {CDblSQL(row("mm_qta_lt_idrati"))}"
                sSQL += $", {CDblSQL(row("mm_gradoalcolico"))}"
                sSQL += $", {CStrSQL(row("mm_tipostoccaggio"))}"
                sSQL += $", {CDblSQL(row("mm_volumeconfezioni"))}"
                sSQL += $", {NTSCInt(row("mm_numeroconfezioni"))}"
                sSQL += $", {CStrSQL(row("mm_tipodocumento"))}"
                sSQL += $", ISNULL({CStrSQL(row("mm_numerodocumento"))}, ' ')"
                sSQL += $", {CDblSQL(row("mm_mostolitriiniziale"))}"
                sSQL += $", {CDblSQL(row("mm_mostolitrifinale"))}"
                sSQL += $", {CDblSQL(row("mm_ettogrado"))}"
                sSQL += $", ISNULL({CStrSQL(row("mm_numerodas"))}, ' ')"
                sSQL += $", ISNULL({CStrSQL(row("mm_posizionefiscale"))}, ' ')"
                sSQL += $", {CDblSQL(row("mm_accisaerariale"))}"
                sSQL += $", ISNULL({CStrSQL(row("mm_sezioneregistro"))}, ' ')"
                sSQL += $", ISNULL({CStrSQL(row("mm_descrizione"))}, ' ')"
                sSQL += $", {NTSCInt(row("mm_numprogressivodaa"))}"
                sSQL += $", ISNULL({CStrSQL(row("mm_numlocaledaa"))}, ' ')"
                sSQL += $", {NTSCInt(row("mm_progressivodettaglidaa"))}"
                sSQL += $", {CStrSQL(row("mm_nomefile"))}"
                sSQL += $", {NTSCInt(idElaborazione)}"
                sSQL += $", {CDataSQL(row("mm_dataemissione"))}"
                sSQL += ")"
                sSQL += " END"

                ' Each statement is passed oTrn, the connection that holds the transaction opened
                ' above.
                Execute(sSQL, , oTrn)
            Next

            '------------------------------
            '66265
            '------------------------------
            'MOVHHACC

            For Each rowGar As DataRow In ds.Tables("GARANZIE").Rows
                ' MOVHHACC records are keyed by company and ma_datagaranzia only. Two GARANZIE
                ' rows with the same date end in one record, and the later row overwrites the
                ' earlier one.
                sWHR = $"codditt = {CStrSQL(strDitta)} AND ma_datagaranzia = {CDataSQL(rowGar("ma_datagaranzia"))}"

                sSQL = ""
                sSQL += "IF EXISTS (SELECT ma_nomefile FROM MOVHHACC"
                sSQL += $" WHERE {sWHR})"
                sSQL += " BEGIN"
                sSQL += " UPDATE [dbo].[MOVHHACC]"
                sSQL += " SET"
                sSQL += $" [ma_tiporecord] = {CStrSQL(rowGar("ma_tiporecord"))}"
                sSQL += $", [ma_tiporichiesta] = {CStrSQL(rowGar("ma_tiporichiesta"))}"
                sSQL += $", [ma_tipogaranzia] = {CStrSQL(rowGar("ma_tipogaranzia"))}"
                sSQL += $", [ma_impegnato] = {CDblSQL(rowGar("ma_impegnato"))}"
                sSQL += $", [ma_svincolato] = {CDblSQL(rowGar("ma_svincolato"))}"
                sSQL += $", [ma_accettato] = {CDblSQL(rowGar("ma_accettato"))}"
                sSQL += $", [ma_scaduto] = {CDblSQL(rowGar("ma_scaduto"))}"
                sSQL += $", [ma_disponibile] = {CDblSQL(rowGar("ma_disponibile"))}"
                sSQL += $", [ma_cogarante] = ISNULL({CStrSQL(rowGar("ma_cogarante"))}, ' ')"
                sSQL += $", [ma_note] = ISNULL({CStrSQL(rowGar("ma_note"))}, ' ')"
                ' The update leaves the key columns codditt and ma_datagaranzia unchanged and
                ' writes ma_nomefile from the row; a non-empty name keeps CaricaMovimenti from
                ' loading the record again.
                sSQL += $", [ma_nomefile] = {CStrSQL(rowGar("ma_nomefile"))}"
                sSQL += $" WHERE {sWHR}"
                sSQL += " END"
                sSQL += " ELSE"
                sSQL += " BEGIN"
                sSQL += " INSERT INTO [MOVHHACC]"
                sSQL += "("
                sSQL += "[codditt]"
                sSQL += ", [ma_datagaranzia]"
                sSQL += ", [ma_tiporecord]"
                sSQL += ", [ma_tiporichiesta]"
                sSQL += ", [ma_tipogaranzia]"
                sSQL += ", [ma_impegnato]"
                sSQL += ", [ma_svincolato]"
                sSQL += ", [ma_accettato]"
                sSQL += ", [ma_scaduto]"
                sSQL += ", [ma_disponibile]"
                sSQL += ", [ma_cogarante]"
                sSQL += ", [ma_note]"
                sSQL += ", [ma_nomefile]"
                sSQL += ")"
                sSQL += " VALUES ("
                sSQL += $"{CStrSQL(strDitta)}"
                sSQL += $", {CDataSQL(rowGar("ma_datagaranzia"))}"
                sSQL += $", {CStrSQL(rowGar("ma_tiporecord"))}"
                sSQL += $", {CStrSQL(rowGar("ma_tiporichiesta"))}"
                sSQL += $", {CStrSQL(rowGar("ma_tipogaranzia"))}"
                sSQL += $", {CDblSQL(rowGar("ma_impegnato"))}"
                sSQL += $", {CDblSQL(rowGar("ma_svincolato"))}"
                sSQL += $", {CDblSQL(rowGar("ma_accettato"))}"
                sSQL += $", {CDblSQL(rowGar("ma_scaduto"))}"
                sSQL += $", {CDblSQL(rowGar("ma_disponibile"))}"
                sSQL += $", ISNULL({CStrSQL(rowGar("ma_cogarante"))}, ' ')"
                sSQL += $", ISNULL({CStrSQL(rowGar("ma_note"))}, ' ')"
                sSQL += $", {CStrSQL(rowGar("ma_nomefile"))}"
                sSQL += ")"
                sSQL += " END"

                Execute(sSQL, , oTrn)
            Next

            ' The commit and the close happen only after both loops have finished.
            ChiudiTrans()
            oTrn.Close()

            bRet = True

        Catch Err As Exception
            ' On any exception the open transaction is rolled back, so none of this call's writes
            ' remain. The connection is closed if it is still open, and the error then goes to
            ' GestErr.
            If IsInTrans Then
                AnnullaTrans()
            End If
            If oTrn IsNot Nothing Then
                If oTrn.State = ConnectionState.Open Then oTrn.Close()
            End If
            bRet = False
            GestErr(Err, Me, sSQL)
        End Try

        Return bRet

    End Function

End Class
