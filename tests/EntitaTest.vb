''' <summary>The entity's public calls (register entries, summary table) and the rules they rest on.</summary>
Public Class EntitaTest
    Private Shared ReadOnly Inizio As New Date(2026, 11, 1)
    Private Shared ReadOnly Fine As New Date(2026, 11, 30)

    <Fact>
    Public Sub CreazioneMovimenti_ScriveSpedizioniELiberazioniConLAliquotaPerGrado()
        Using a As New Ambiente
            ' Each test calls this before CreazioneMovimenti. The trial entries are numbered 41 to
            ' 44 while tb_progacc still reads 40, so the numbering continues from the stored
            ' counter.
            a.Cle.LeggiProgressiviCauzione()
            ' False makes a trial run: the four entries are written with tb_prova 'S', and the
            ' counter in TABHHDIBE stays at 40, as the checks below show.
            Assert.True(a.Cle.CreazioneMovimenti(Inizio, Fine, False))
            Dim righe As DataTable = a.Db.OpenRecordset("SELECT * FROM TABHHACCISA ORDER BY tb_progr")
            ' B/9: VINO75 150 at 12.5 degrees (band 15: 25) and SFUSO 100 at 5 (band 4: 1.5); hl = grade * qty / 100 * conver
            Assert.Equal({41L, 42L, 43L, 44L}, righe.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("tb_progr"))))
            ' The two shipments (S) come first, then the two releases (C) of the same lines, each
            ' pair in the order VINO75 then SFUSO, as the matching rates 25 and 1.5 show.
            Assert.Equal("S|S|C|C", String.Join("|", righe.Rows.Cast(Of DataRow).Select(Function(r) r("tb_movimento"))))
            Assert.Equal({25D, 1.5D, 25D, 1.5D}, righe.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("tb_aliquota"))))
            Assert.Equal(1.125D, CDec(righe.Rows(0)("tb_hlitri")))
            Assert.Equal("DAA9|9/A|Enoteca Rossi srl|Italia|S", righe.Rows(0)("tb_numdaa") & "|" & righe.Rows(0)("tb_nrifer") & "|" & righe.Rows(0)("tb_destin") & "|" & righe.Rows(0)("tb_stato") & "|" & righe.Rows(0)("tb_prova"))
            Assert.Equal(New Date(2026, 11, 25), CDate(righe.Rows(2)("tb_datareg")))
            Assert.Equal(40L, CLng(a.Valore("SELECT tb_progacc FROM TABHHDIBE")))

            ' True makes the run definitive: the same four entries lose their trial flag, and
            ' tb_progacc moves to 44, the last number assigned.
            Assert.True(a.Cle.CreazioneMovimenti(Inizio, Fine, True))
            Assert.Equal("44|300|5.93", a.Valore("SELECT tb_progacc FROM TABHHDIBE") & "|" & CDec(a.Valore("SELECT tb_saldo FROM TABHHDIBE")) & "|" & CDec(a.Valore("SELECT tb_saldoprecs FROM TABHHDIBE")))
            ' The document header and the release row are both marked 'S', and a further
            ' definitive run over the same period then returns False.
            Assert.Equal("S|S", a.Valore("SELECT tm_hhstaracc FROM TESTMAG WHERE tm_numdoc = 9") & "|" & a.Valore("SELECT tb_staracc FROM TABHHLC"))
            Assert.Equal(0L, CLng(a.Valore("SELECT COUNT(*) FROM TABHHACCISA WHERE tb_prova <> 'N'")))
            Assert.False(a.Cle.CreazioneMovimenti(Inizio, Fine, True))
            ' The next run keeps the definitive entries.
            Assert.Equal(4L, CLng(a.Valore("SELECT COUNT(*) FROM TABHHACCISA WHERE tb_prova = 'N'")))
        End Using
    End Sub

    <Fact>
    Public Sub CreazioneMovimenti_SommaGliEttolitriDellaStessaAliquotaESaltaLaLiberazioneSenzaEttolitri()
        Using a As New Ambiente
            ' A second VINO75 line on document 9 has the same rate of 25, so its quantity joins
            ' the same shipment entry: the 150 units gave 1.125 hl, and 200 units give 1.5.
            a.Db.Execute("INSERT INTO MOVMAG VALUES ('0001', 'B', 2026, 'A', 9, 3, 'VINO75', 50, NULL)")
            ' A release of an article with no rate gives no hectolitres.
            a.Db.Execute("INSERT INTO TESTMAG VALUES ('0001', 'B', 2026, 'A', 10, '2026-10-15 00:00:00', 100, 0, 'DAA10', 'N', 10, '', '2026-10-15 00:00:00', NULL)")
            ' NONCE, the code the column test below rejects as absent from the archive, has no
            ' rate.
            a.Db.Execute("INSERT INTO MOVMAG VALUES ('0001', 'B', 2026, 'A', 10, 1, 'NONCE', 10, NULL)")
            ' The release falls on the 26th, inside the period, while the shipment of 15 October
            ' lies before it.
            a.Db.Execute("INSERT INTO TABHHLC VALUES ('0001', 'DAA10', '2026-11-26 00:00:00', 'N')")
            a.Cle.LeggiProgressiviCauzione()
            a.Cle.CreazioneMovimenti(Inizio, Fine, False)
            Dim righe As DataTable = a.Db.OpenRecordset("SELECT * FROM TABHHACCISA WHERE tb_movimento = 'S' ORDER BY tb_progr")
            Assert.Equal({1.5D, 1D}, righe.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("tb_hlitri"))))
            ' Neither a shipment nor a release is written for document 10.
            Assert.Equal(0L, CLng(a.Valore("SELECT COUNT(*) FROM TABHHACCISA WHERE tb_numdaa = 'DAA10'")))
        End Using
    End Sub

    <Fact>
    Public Sub CreazioneTabellaRiepilogo_UnaRigaPerContoConIlNettoDellAnno()
        Using a As New Ambiente
            Dim f As FRM15RACC = a.Form
            ' Fills TTHHST33 with rows tagged by the instance id lIITT, which the query below
            ' filters on; one row per account comes back.
            a.Cle.CreazioneTabellaRiepilogo("", 2026, 0, 999, "")
            Dim t As DataTable = a.Db.OpenRecordset("SELECT * FROM TTHHST33 WHERE instid = " & a.Cle.lIITT)
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal("100|Enoteca Rossi|Verona|01234567890|1000|2.5", t.Rows(0)("tt_conto") & "|" & t.Rows(0)("tt_descr1") & "|" & t.Rows(0)("tt_citta") & "|" & t.Rows(0)("tt_pariva") & "|" & CDec(t.Rows(0)("tt_netto")) & "|" & CDec(t.Rows(0)("tt_supvitata")))
        End Using
    End Sub

    <Fact>
    Public Sub CercaAliquota_FasceDiGrado999EClasseSenzaAccisa()
        Using a As New Ambiente
            ' CercaAliquota is called on the data layer, and each UPDATE below changes the result
            ' of the next call, so the lookup reads TABHHAL and ARTICO on every call.
            Dim cld As CLD15RACC = a.Cle.oCld
            Dim d As Date = New Date(2026, 11, 15)
            Dim litri As Decimal, des As String = ""
            ' The lambda captures litri and des, so the values CercaAliquota writes into them can
            ' be read back after each call.
            Dim aliquota = Function(art As String) cld.CercaAliquota("0001", "IT", art, d, litri, des)
            ' Besides the rate, the call gives the country's description and a litres factor from
            ' the article's ar_hhconver: 1 for SFUSO, and 0.7 once VINO75 is changed.
            Assert.Equal(1.5D, aliquota("SFUSO"))
            Assert.Equal("Italia", des)
            Assert.Equal(1D, litri)
            a.Db.Execute("UPDATE ARTICO SET ar_hhconver = 0.7 WHERE ar_codart = 'VINO75'")
            Assert.Equal(25D, aliquota("VINO75"))
            Assert.Equal(0.7D, litri)
            ' A value in tb_alvt1 takes over SFUSO's rate, turning 1.5 into 3.
            a.Db.Execute("UPDATE TABHHAL SET tb_alvt1 = 3")
            Assert.Equal(3D, aliquota("SFUSO"))
            ' With tb_alvt1 cleared and tb_alvt4 set to 999, SFUSO gets 10. VINO75 also gets 10
            ' once its grade is raised to 23.
            a.Db.Execute("UPDATE TABHHAL SET tb_alvt1 = 0, tb_alvt4 = 999")
            Assert.Equal(10D, aliquota("SFUSO"))
            a.Db.Execute("UPDATE ARTICO SET ar_hhgradalc = 23 WHERE ar_codart = 'VINO75'")
            Assert.Equal(10D, aliquota("VINO75"))
            ' Class W300 moves the lookup to the tb_alvs columns, where tb_alvs4 gives 2.
            a.Db.Execute("UPDATE ARTICO SET ar_hhcpa = 'W300' WHERE ar_codart = 'SFUSO'; UPDATE TABHHAL SET tb_alvs = 7, tb_alvs4 = 2")
            Assert.Equal(2D, aliquota("SFUSO"))
            ' Class B000 gives -1 rather than a rate.
            a.Db.Execute("UPDATE ARTICO SET ar_hhcpa = 'B000' WHERE ar_codart = 'SFUSO'")
            Assert.Equal(-1D, aliquota("SFUSO"))
            ' For a date outside every TABHHAL row, the rate is 0 and the description is cleared.
            Assert.Equal(0D, cld.CercaAliquota("0001", "IT", "SFUSO", New Date(2027, 1, 1), litri, des))
            Assert.Equal("", des)
            ' A second row for IT covering the same November, with only tb_alvt set, brings
            ' VINO75's rate to 0.
            a.Db.Execute("INSERT INTO TABHHAL (codditt, tb_codstat, tb_iniz, tb_fine, tb_alvt) VALUES ('0001', 'IT', '2026-11-01 00:00:00', '2026-11-30 00:00:00', 4)")
            Assert.Equal(0D, aliquota("VINO75"))
        End Using
    End Sub

    ''' <summary>Empty MOVIMENTI and GARANZIE as the data layer gives them, without the entity's handlers.</summary>
    Private Shared Function Registro(ByVal a As Ambiente) As CLE15RACC
        Dim cle As CLE15RACC = a.Cle
        ' Loading a period with no data yields MOVIMENTI and GARANZIE with their columns and no
        ' rows.
        cle.CaricaMovimenti(New Date(2000, 1, 1), New Date(2000, 1, 2))
        ' This is set after the load, so the rows added by Movimento are neither filled nor
        ' checked by the column handlers.
        cle.bNonValidare = True
        Return cle
    End Function

    ''' <summary>
    ''' Adds a MOVIMENTI row with only the date, document type, movement type, document number and
    ''' excise amount set. These are the only fields the renumbering and guarantee tests fill.
    ''' </summary>
    Private Shared Sub Movimento(ByVal cle As CLE15RACC, ByVal giorno As Integer, ByVal tipodoc As String, ByVal tipomov As String, ByVal numdoc As Integer, ByVal accisa As Decimal)
        cle.dsShared.Tables("MOVIMENTI").Rows.Add(cle.dsShared.Tables("MOVIMENTI").NewRow())
        Dim r As DataRow = cle.dsShared.Tables("MOVIMENTI").Rows(cle.dsShared.Tables("MOVIMENTI").Rows.Count - 1)
        r("mm_dataspedizione") = New Date(2026, 11, giorno)
        r("mm_tipodocumento") = tipodoc
        r("mm_tipomovimentazione") = tipomov
        r("mm_hhnumdoc") = numdoc
        r("mm_accisaerariale") = accisa
    End Sub

    <Fact>
    Public Sub RinumeraMovimenti_NumeraPerDataSaltandoLeRigheG()
        Using a As New Ambiente
            Dim cle As CLE15RACC = Registro(a)
            ' Day 3 holds two S rows, added in reverse number order, and one G row; day 4 holds
            ' one S row.
            Movimento(cle, 3, "EAD", "S", 2, 0)
            Movimento(cle, 3, "DDT", "G", 1, 0)
            Movimento(cle, 3, "EAD", "S", 1, 0)
            Movimento(cle, 4, "EAD", "S", 5, 0)
            cle.TipoRegistro = "N"
            cle.RinumeraMovimenti()
            Dim t As DataTable = cle.dsShared.Tables("MOVIMENTI")
            ' The G row gets 0. The S rows of day 3 take 1 and 2 by mm_hhnumdoc, not by the order
            ' they were added, and day 4 starts again from 1.
            Assert.Equal({2L, 0L, 1L, 1L}, t.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("mm_progressivorecord"))))
            ' Renumbering also writes TipoRegistro into the rows; the last row is checked.
            Assert.Equal("N", CStr(t.Rows(3)("mm_tiporegistro")))

            t.Rows(0)("mm_progressivorecord") = 9
            ' With NoRinumeraRighe set, RinumeraMovimenti leaves a hand-set number alone.
            cle.NoRinumeraRighe = True
            cle.RinumeraMovimenti()
            Assert.Equal(9L, CLng(t.Rows(0)("mm_progressivorecord")))
        End Using
    End Sub

    <Fact>
    Public Sub RicalcolaGaranzia_UnaRigaAlGiornoConIlDisponibileProgressivo()
        Using a As New Ambiente
            Dim cle As CLE15RACC = Registro(a)
            ' The opening balance from which the available amount runs.
            cle.GaranziaPrecedente = 1000
            Movimento(cle, 5, "EAD", "S", 1, 200)
            Movimento(cle, 5, "ROR", "S", 2, 50)
            Movimento(cle, 6, "DDT", "G", 3, 0)
            Movimento(cle, 7, "EAD", "S", 4, 100)
            cle.RicalcolaGaranzia()
            Dim g = cle.dsShared.Tables("GARANZIE").Rows.Cast(Of DataRow).ToList
            Assert.Equal(2, g.Count)
            ' On day 5 the EAD commits 200 and the ROR releases 50, so 1000 - 200 + 50 = 850. Both
            ' rows of the day merge into one guarantee row.
            Assert.Equal("5|200|50|850|F|I|C", CDate(g(0)("ma_datagaranzia")).Day & "|" & CDec(g(0)("ma_impegnato")) & "|" & CDec(g(0)("ma_svincolato")) & "|" & CDec(g(0)("ma_disponibile")) & "|" & g(0)("ma_tiporecord") & "|" & g(0)("ma_tiporichiesta") & "|" & g(0)("ma_tipogaranzia"))
            ' Day 6 has only a G row and produces no guarantee row. Day 7 commits 100 out of 850,
            ' leaving 750.
            Assert.Equal("7|100|750", CDate(g(1)("ma_datagaranzia")).Day & "|" & CDec(g(1)("ma_impegnato")) & "|" & CDec(g(1)("ma_disponibile")))
        End Using
    End Sub

    <Fact>
    Public Sub ColonneMovimento_ArticoloSconosciutoBloccatoNonRealeQuantitaContoTipoDocumento()
        Using a As New Ambiente
            a.Elabora()
            ' Elabora turns the column handlers on, so each assignment below is checked and
            ' completes the row at once.
            Dim r As DataRow = a.Movimenti.Select("mm_codart = 'SFUSO' AND mm_tipodocumento = 'EAD'")(0)
            For Each art As String In {"NONCE", "BLOCCATO", "KIT"}
                r("mm_codart") = art
                ' Each rejected code leaves the previous article in place and writes its message
                ' to standard error.
                Assert.Equal("SFUSO", CStr(r("mm_codart")))
            Next
            Dim err As String = a.Errori.ToString
            Assert.Contains("Codice Articolo inserito non presente in archivio", err)
            Assert.Contains("Impossibile movimentare articoli bloccati (BLOCCATO)", err)
            Assert.Contains("Impossibile movimentare articoli non reali", err)

            r("mm_codart") = "VINO75"
            r("mm_quant") = 2
            ' Two VINO75 units fill in the packs, kilograms, litres, storage type N and pack
            ' volume.
            Assert.Equal("2|2.6|1.50|N|0.75", r("mm_numeroconfezioni") & "|" & CDec(r("mm_qta_kg")) & "|" & CDec(r("mm_qta_lt_idrati")) & "|" & r("mm_tipostoccaggio") & "|" & CDec(r("mm_volumeconfezioni")))
            r("mm_codart") = "SFUSO"
            ' Back on SFUSO, the storage type and nomenclature code change, while the pack volume
            ' stays at 0.75.
            Assert.Equal("S|220429|0.75", r("mm_tipostoccaggio") & "|" & r("mm_prodotto_nc") & "|" & CDec(r("mm_volumeconfezioni")))
            r("mm_quant") = 0
            ' A zero quantity resets the pack count but leaves the kilograms as they were.
            Assert.Equal("0|2.6", r("mm_numeroconfezioni") & "|" & CDec(r("mm_qta_kg")))
            ' Another row's quantity is worked out with that row's own article.
            Dim r2 As DataRow = a.Movimenti.Select("mm_codart = 'VINO75'")(0)
            r2("mm_quant") = 4
            ' Four units give 5.2 kg and 3.00 litres, twice the two-unit figures above.
            Assert.Equal("5.2|3.00", CDec(r2("mm_qta_kg")) & "|" & CDec(r2("mm_qta_lt_idrati")))

            r("mm_conto") = 0
            ' Account 0 clears the name, excise code and country code; account 100 fills them from
            ' its master data.
            Assert.Equal("||", r("mm_descr1") & "|" & r("mm_accisaintestatario") & "|" & r("mm_siglacee"))
            r("mm_conto") = 100
            Assert.Equal("Enoteca Rossi|IT00XYZ99999Y|IT", r("mm_descr1") & "|" & r("mm_accisaintestatario") & "|" & r("mm_siglacee"))

            r("mm_tipodocumento") = "ROR"
            ' ROR and COD both map to reason 016 and movement S. DDT clears the reason and gives
            ' movement G, the type that numbering sets to 0.
            Assert.Equal("016|S", r("mm_causalemovimentazione") & "|" & r("mm_tipomovimentazione"))
            r("mm_tipodocumento") = "COD"
            Assert.Equal("016|S", r("mm_causalemovimentazione") & "|" & r("mm_tipomovimentazione"))
            r("mm_tipodocumento") = "DDT"
            Assert.Equal("|G", r("mm_causalemovimentazione") & "|" & r("mm_tipomovimentazione"))
        End Using
    End Sub

    <Fact>
    Public Sub ElaboraEsito_AnnotaLeRigheDelProgressivoEAccendeLogError()
        Using a As New Ambiente
            ' Lines that carry a record number are annotated. The reported number is one above the
            ' register's, so record 5 of type C becomes movement 4, and record 3 of type F becomes
            ' guarantee 2.
            a.Cle.ElaboraEsito("File inviato" & vbCrLf & "Progressivo record: 5, Tipo record: C, Campo: 11, Errore: 18" & vbCrLf & "Progressivo record: 3, Tipo record: F, Campo: 11, Errore: 33")
            Assert.True(a.Cle.LogError)
            Dim log As String = File.ReadAllText(a.Cle.LogFileName)
            Assert.Contains("Registro telematico accise", log)
            Assert.Contains("File inviato", log)
            ' Field 11 is translated by record type: for C it is the product code, for F the total
            ' available amount.
            Assert.Contains("-> Movimento: 4 Campo: Codice prodotto Errore: (Scarto) Codice prodotto errato", log)
            Assert.Contains("-> Garanzia: 2 Campo: Importo complessivo disponibile Errore: (Segnalazione) Importo disponibile dichiarato errato", log)

            ' A line with a record number but no field or error adds no annotation, so LogError
            ' goes back to False.
            a.Cle.ElaboraEsito("Progressivo record: 5, Tipo record: C" & vbCrLf & "Tutto bene")
            Assert.False(a.Cle.LogError)
            Assert.Equal("", a.Cle.TraduceErrore(60))
        End Using
    End Sub

    <Fact>
    Public Sub SalvaMovimenti_AggiornaOInserisceSecondoLaChiaveETornaIndietroSeFallisce()
        Using a As New Ambiente
            a.Elabora()
            ' This edit to a loaded row must be written back by the save.
            a.Movimenti.Select("mm_tipodocumento = 'ROR' AND mm_hhtipork = 'B'")(0)("mm_numerodocumento") = "12/A"
            Assert.True(a.Cle.SalvaMovimenti(Inizio, Fine))
            Assert.Equal(1L, CLng(a.Valore("SELECT COUNT(*) FROM MOVHHDAA WHERE mm_tipodocumento = 'ROR' AND mm_numerodocumento = '12/A'")))
            Dim n As Object = a.Valore("SELECT COUNT(*) FROM MOVHHDAA")
            ' A second save leaves the row count unchanged, because rows already stored are
            ' updated by their key rather than inserted again.
            Assert.True(a.Cle.SalvaMovimenti(Inizio, Fine))
            Assert.Equal(CLng(n), CLng(a.Valore("SELECT COUNT(*) FROM MOVHHDAA")))
            Assert.Equal(4L, CLng(a.Valore("SELECT COUNT(*) FROM MOVHHACC")))
            Assert.Equal(1L, CLng(a.Valore("SELECT COUNT(*) FROM MOVHHDAA WHERE mm_hhnumdoc = 7 AND mm_riga = 1 AND mm_tipodocumento = 'EAD'")))
            Assert.Equal(1L, CLng(a.Valore("SELECT COUNT(*) FROM MOVHHDAA WHERE mm_hhnumdoc = 7 AND mm_riga = 1 AND mm_tipodocumento = 'ROR'")))

            ' With the issued-DAA setting on, the save still matches the existing rows, and the
            ' count stays at n.
            a.Cle.PDB_UsaDAADocumentoEmesso = True
            Assert.True(a.Cle.SalvaMovimenti(Inizio, Fine))
            Assert.Equal(CLng(n), CLng(a.Valore("SELECT COUNT(*) FROM MOVHHDAA")))

            ' A new row is added so the save has something to insert.
            Dim nuova As DataRow = a.Movimenti.NewRow()
            nuova("mm_dataspedizione") = New Date(2026, 11, 28)
            nuova("mm_progressivorecord") = 1
            a.Movimenti.Rows.Add(nuova)
            ' Renaming MOVHHACC makes the guarantee write fail.
            a.Db.Execute("ALTER TABLE MOVHHACC RENAME TO MOVHHACC_X")
            ' The save reports failure, and MOVHHDAA holds the n rows it had before, so this
            ' call's movement writes are undone too.
            Assert.False(a.Cle.SalvaMovimenti(Inizio, Fine))
            Assert.Equal(CLng(n), CLng(a.Valore("SELECT COUNT(*) FROM MOVHHDAA")))
        End Using
    End Sub

    <Fact>
    Public Sub CaricaMovimenti_ConIDAADelleImpostazioni()
        Using a As New Ambiente
            ' Both DAA settings are set before Elabora, because the load depends on them.
            a.Cle.PDB_UsaDAADocumentoEmesso = True
            a.Cle.PDB_UsaDAADocumentoRicevuto = True
            a.Elabora()
            ' Every loaded row is typed DAA.
            Assert.Empty(a.Movimenti.Select("mm_tipodocumento <> 'DAA'"))
            Assert.Equal(1, a.Movimenti.Select("mm_riga = 0 AND mm_tipomovimentazione = ' '").Length)
            Assert.Equal("DAA", CStr(a.Valore("SELECT mm_tipodocumento FROM MOVHHDAA WHERE mm_hhtipork = 'L'")))
        End Using
    End Sub
End Class
