''' <summary>One test for each of the form's commands, through the form as the host opens it.</summary>
Public Class FormTest
    Private Shared ReadOnly Nov(1) As Date

    <Fact>
    Public Sub Apertura_MostraDittaPeriodoERegistro()
        Using a As New Ambiente
            Dim f As FRM15RACC = a.Form
            ' The default period is the whole previous month, from its first day to the day before
            ' the current month's first.
            Dim m As Date = Today.AddMonths(-1)
            Assert.IsType(Of CLD15RACC)(f.oCle.oCld)
            Assert.Equal(Today, CDate(f.EDDataFile.TextData))
            Assert.Equal(New Date(m.Year, m.Month, 1), CDate(f.edDataInizio.TextData))
            Assert.Equal(New Date(Today.Year, Today.Month, 1).AddDays(-1), CDate(f.edDataFine.TextData))
            ' The processing type defaults to the third item, whose value is 3.
            Assert.Equal(2, f.cbTipoElaborazione.SelectedIndex)
            Assert.Equal("3", f.cbTipoElaborazione.SelectedValue)
            ' The previous and total deposits come from the company data: 1000 and 5000.
            Assert.Equal(1000D, NTSCDec(f.XXCauzionePrecedente.Text))
            Assert.Equal(5000D, NTSCDec(f.XXCauzioneTotale.Text))
            Assert.Equal("P", f.CBTipoRegistro.SelectedValue)
            Assert.Equal(Today.Year.ToString, f.EDAnnoProtocollo.Text)
            Assert.Equal("", f.EDProtocollo.Text & f.EDCodiceUfficio.Text)
            ' Delete and restore stay hidden until a processing has loaded rows.
            Assert.False(f.tlbRecordCancella.Visible Or f.tlbRecordRipristina.Visible)
        End Using
        ' Without the rows of Dati.sql, the form still opens, but something is written to standard
        ' error.
        Using a As New Ambiente(False)
            Assert.NotNull(a.Form)
            Assert.NotEqual("", a.Errori.ToString)
        End Using
    End Sub

    <Fact>
    Public Sub Elabora_SenzaProtocolloAvvisaEConUfficioCaricaMovimentiEGaranzie()
        Using a As New Ambiente
            ' Run with no protocol or office filled in, the form warns and loads nothing, so
            ' dsTabe stays Nothing.
            a.Form.tlbElabora_ItemClick(a.Form.tlbElabora, Nothing)
            Assert.Contains("Compilare tutti i dati del registro prima di procedere", a.Errori.ToString)
            Assert.Null(a.Form.dsTabe)

            a.Elabora()
            ' After processing, MOVHHDAA holds one line of type L with reason 107.
            Assert.Equal(1L, CLng(a.Valore("SELECT COUNT(*) FROM MOVHHDAA WHERE mm_hhtipork = 'L' AND mm_causalemovimentazione = '107'")))
            ' On 11/10 the G row is numbered 0, and the two S rows are numbered 1 and 2.
            Dim giorno = a.Movimenti.Select("mm_dataspedizione = #11/10/2026#", "mm_progressivorecord")
            Assert.Equal({0L, 1L, 2L}, giorno.Select(Function(r) CLng(r("mm_progressivorecord"))))
            Assert.Equal("G", CStr(giorno(0)("mm_tipomovimentazione")))
            ' The register type, office and protocol typed into the form are copied into every
            ' loaded row.
            For Each r As DataRow In a.Movimenti.Rows
                Assert.Equal("P|IT0001|P123", r("mm_tiporegistro") & "|" & r("mm_codiceufficio") & "|" & r("mm_numeroprotocollo"))
            Next
            ' 11/10: two EAD of 200 and 30 leave 770; 11/12 the same rows as ROR bring back 1000.
            Dim gar = a.Garanzie.Select("", "ma_datagaranzia")
            Assert.Equal(New Date(2026, 11, 10), CDate(gar(0)("ma_datagaranzia")))
            Assert.Equal(230D, CDec(gar(0)("ma_impegnato")))
            Assert.Equal(770D, CDec(gar(0)("ma_disponibile")))
            Assert.Equal(230D, CDec(gar(1)("ma_svincolato")))
            Assert.Equal(1000D, CDec(gar(1)("ma_disponibile")))
            ' After processing, the form switches to the second tab and enables the row commands.
            Assert.Equal(1, a.Form.TSC.SelectedTabPageIndex)
            Assert.True(a.Form.tlbRecordCancella.Visible And a.Form.tlbRecordRipristina.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ModificaMovimento_NellaGrigliaCompilaERinumeraAllUscitaDallaRiga()
        Using a As New Ambiente
            a.Elabora()
            ' This is set before the row is typed; with it, the row below gets 12 packs and a pack
            ' volume of 0.125 for 2 units.
            a.Cle.UMCartoneScatola = "CRT"
            Dim g As NTSGrid = a.Form.GVMovimenti
            ' The request type is shown as its text, not as its stored code I.
            Assert.Equal("Inserimento", g(g.Columns("mm_tiporichiesta").Index, 0).FormattedValue)
            ' A movement typed in the * row, then the user goes to another row.
            Dim n As Integer = a.Movimenti.Rows.Count
            a.Entra(g)
            ' Clicking the * row puts the current cell in the first column, not in the clicked
            ' one.
            a.Clicca(g, "mm_codart", g.NewRowIndex)
            Assert.Equal(New Drawing.Point(0, n), g.CurrentCellAddress)
            a.Scrivi(g, n, "mm_dataspedizione", "11/10/2026")
            ' The article is typed in lower case and stored as VINO75.
            a.Scrivi(g, n, "mm_codart", "vino75")
            a.Scrivi(g, n, "mm_quant", "2")
            a.Scrivi(g, n, "mm_conto", "200")
            ' The combo receives the item's full text, but the row keeps only the code EAD.
            a.Scrivi(g, n, "mm_tipodocumento", "EAD-Documento di accompagnamento per la circolazione in sospensione di accisa")
            a.Scrivi(g, n, "mm_accisaerariale", "40")
            ' Leaving the row commits it: the row is accepted, so its state is Unchanged, and its
            ' day is renumbered.
            g.CurrentCell = g(0, 0)
            Dim r As DataRow = a.Movimenti.Rows(n)
            Assert.Equal("0001|P|C|I", r("codditt") & "|" & r("mm_tiporegistro") & "|" & r("mm_tiporecord") & "|" & r("mm_tiporichiesta"))
            Assert.Equal("VINO75|W200|22042179|12", r("mm_codart") & "|" & r("mm_prodotto_cpa") & "|" & r("mm_prodotto_nc") & "|" & r("mm_numeroconfezioni"))
            Assert.Equal(2.6D, CDec(r("mm_qta_kg")))
            Assert.Equal(1.5D, CDec(r("mm_qta_lt_idrati")))
            Assert.Equal(0.125D, CDec(r("mm_volumeconfezioni")))
            Assert.Equal("Weinhaus Berg|DE00WH|EX", r("mm_descr1") & "|" & r("mm_accisaintestatario") & "|" & r("mm_siglacee"))
            Assert.Equal("EAD|016|S", r("mm_tipodocumento") & "|" & r("mm_causalemovimentazione") & "|" & r("mm_tipomovimentazione"))
            Assert.Equal(DataRowState.Unchanged, r.RowState)
            ' The new row joins day 11/10 as number 3, after the G row and the two earlier S rows.
            Assert.Equal({0L, 1L, 2L, 3L}, a.Movimenti.Select("mm_dataspedizione = #11/10/2026#", "mm_progressivorecord").Select(Function(x) CLng(x("mm_progressivorecord"))))
            ' The day's commitment grows from 230 to 270 with the new 40.
            Assert.Equal(270D, CDec(a.Garanzie.Select("ma_datagaranzia = #11/10/2026#")(0)("ma_impegnato")))
            ' The grid always keeps one extra row for new entries.
            Assert.Equal(a.Movimenti.Rows.Count + 1, g.Rows.Count)

            ' A combo opened and left as it is keeps its item.
            g.CurrentCell = g(g.Columns("mm_tipodocumento").Index, 2)
            g.BeginEdit(True)
            g.CurrentCell = g(3, 0)
            ' Opening and leaving the combo on row 2 without choosing an item keeps DDT.
            Assert.Equal("DDT", a.Movimenti.Rows(2)("mm_tipodocumento"))

            ' A new row left untouched is dropped; a date changed moves the row to its day.
            a.Clicca(g, "mm_codart", g.NewRowIndex)
            ' Writing into row 3 leaves the * row untouched, so no row is added for it.
            a.Scrivi(g, 3, "mm_dataspedizione", "11/09/2026")
            Assert.Equal(n + 1, a.Movimenti.Rows.Count)
            g.CurrentCell = g(0, 0)
            ' Row 3, moved to 11/09, is alone on that day and is numbered 1, and the guarantees
            ' now start on 11/09.
            Assert.Equal(1L, CLng(a.Movimenti.Rows(3)("mm_progressivorecord")))
            Assert.Equal(New Date(2026, 11, 9), CDate(a.Garanzie.Select("", "ma_datagaranzia")(0)("ma_datagaranzia")))
            ' None of the edits produced a message.
            Assert.Equal("", a.Errori.ToString)
            ' The form then closes with the user on a new row.
            a.Clicca(g, "mm_codart", g.NewRowIndex)
        End Using
    End Sub

    <Fact>
    Public Sub ModificaGaranzia_NuovaRigaHaDittaEDataEResta()
        Using a As New Ambiente
            a.Elabora()
            Dim g As NTSGrid = a.Form.GVGaranzie
            Dim n As Integer = a.Garanzie.Rows.Count
            a.Entra(g)
            ' Pressing Down from the last row opens the new-row line, where 10 is typed.
            g.CurrentCell = g(0, n - 1)
            a.Tasto(g, Keys.Down)
            a.Scrivi(g, n, "ma_impegnato", "10")
            g.CurrentCell = g(0, 0)
            ' Leaving the line keeps it: company 0001 and today's date are filled in, and the row
            ' is accepted.
            Assert.Equal(n + 1, a.Garanzie.Rows.Count)
            Dim r As DataRow = a.Garanzie.Rows(n)
            Assert.Equal("0001|10", r("codditt") & "|" & CDec(r("ma_impegnato")))
            Assert.Equal(Today, CDate(r("ma_datagaranzia")))
            Assert.Equal(DataRowState.Unchanged, r.RowState)
            ' The grid shows n + 1 data rows plus the * row.
            Assert.Equal(n + 2, g.Rows.Count)
            ' An amount edited as the grid shows it, and one cleared.
            a.Scrivi(g, 1, "ma_disponibile", "1,234.50")
            a.Scrivi(g, 1, "ma_svincolato", "")
            g.CurrentCell = g(0, 0)
            ' The grouped amount is read as 1234.50, and the cleared amount becomes empty.
            Assert.Equal("1234.50|", CDec(a.Garanzie.Rows(1)("ma_disponibile")).ToString(Globalization.CultureInfo.InvariantCulture) & "|" & NTSCStr(a.Garanzie.Rows(1)("ma_svincolato")))
            Assert.Equal("", a.Errori.ToString)
        End Using
    End Sub

    <Fact>
    Public Sub CancellaRiga_TogliLaRigaDellaGrigliaAttivaERinumera()
        Using a As New Ambiente
            a.Elabora()
            Dim g As NTSGrid = a.Form.GVMovimenti
            Dim n As Integer = a.Movimenti.Rows.Count
            ' Picks the S row numbered 1 on 11/10.
            Dim prima As DataRow = a.Movimenti.Select("mm_dataspedizione = #11/10/2026# AND mm_progressivorecord = 1")(0)
            a.Entra(g)
            g.CurrentCell = g(0, a.Movimenti.Rows.IndexOf(prima))
            ' Delete acts on the grid that last got the focus.
            a.Form.tlbRecordCancella_ItemClick(a.Form.tlbRecordCancella, Nothing)
            Assert.Equal(n - 1, a.Movimenti.Rows.Count)
            ' The other S row of that day moves down to number 1.
            Assert.Equal(1L, CLng(a.Movimenti.Select("mm_dataspedizione = #11/10/2026# AND mm_tipomovimentazione = 'S'")(0)("mm_progressivorecord")))
            ' The last row, with the * row under it: the focus goes to the row above.
            g.CurrentCell = g(3, n - 2)
            a.Form.tlbRecordCancella_ItemClick(a.Form.tlbRecordCancella, Nothing)
            Assert.Equal(n - 2, a.Movimenti.Rows.Count)
            ' The current cell moves to the first column of the row above.
            Assert.Equal(New Drawing.Point(0, n - 3), g.CurrentCellAddress)
            ' Only the confirmation prompt reached standard error.
            Assert.Equal("", a.Errori.ToString.Replace("Cancellare la riga corrente?", "").Trim)
        End Using
    End Sub

    <Fact>
    Public Sub RipristinaRiga_AnnullaLeModificheNonSalvate()
        Using a As New Ambiente
            a.Elabora()
            Dim bs As BindingSource = a.Origine(a.Form.GVMovimenti)
            ' Setting the position makes row 2 the current row for the restore.
            bs.Position = 2
            Dim r As DataRow = a.Movimenti.Rows(2)
            Dim nota As Object = r("mm_note")
            r("mm_note") = "cambiata"
            a.Entra(a.Form.GVMovimenti)
            a.Form.tlbRecordRipristina_ItemClick(a.Form.tlbRecordRipristina, Nothing)
            Assert.Equal(NTSCStr(nota), NTSCStr(r("mm_note")))
            Assert.Equal(DataRowState.Unchanged, r.RowState)
        End Using
    End Sub

    <Fact>
    Public Sub RiordinaRighe_SalvaERiordinaPerDataEProgressivo()
        Using a As New Ambiente
            a.Elabora()
            Dim g As NTSGrid = a.Form.GVMovimenti
            Dim n As Integer = a.Movimenti.Rows.Count
            a.Entra(g)
            a.Clicca(g, "mm_codart", n)
            a.Scrivi(g, n, "mm_dataspedizione", "11/02/2026")
            a.Scrivi(g, n, "mm_codart", "SFUSO")
            ' Ends the edit so the typed row reaches the table before the reorder.
            g.EndEdit()
            ' Reordering sorts the rows: the 11/02 row comes first with number 1, and all dates
            ' run in ascending order.
            a.Form.tlbRiordinarighe_ItemClick(a.Form.tlbRiordinarighe, Nothing)
            Assert.Equal(New Date(2026, 11, 2), CDate(a.Movimenti.Rows(0)("mm_dataspedizione")))
            Assert.Equal(1L, CLng(a.Movimenti.Rows(0)("mm_progressivorecord")))
            Dim date_ = a.Movimenti.Rows.Cast(Of DataRow).Select(Function(r) CDate(r("mm_dataspedizione"))).ToList
            Assert.Equal(date_.OrderBy(Function(d) d), date_)
            Assert.Equal(a.Movimenti.Rows.Count + 1, g.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub NonRinumera_LasciaINumeriMaRicalcolaLeGaranzie()
        Using a As New Ambiente
            a.Elabora()
            ' The item is ticked first and its click handler is then run, as a user's click would
            ' do both.
            CType(a.Form.tlbNoRinumera, DevExpress.XtraBars.BarCheckItem).Checked = True
            a.Form.tlbNoRinumera_ItemClick(a.Form.tlbNoRinumera, Nothing)
            Dim r As DataRow = a.Movimenti.Select("mm_dataspedizione = #11/10/2026# AND mm_progressivorecord = 2")(0)
            a.Scrivi(a.Form.GVMovimenti, a.Movimenti.Rows.IndexOf(r), "mm_dataspedizione", "11/03/2026")
            a.Form.GVMovimenti.CurrentCell = a.Form.GVMovimenti(0, 0)
            ' The row moved to 11/03 keeps number 2, yet the guarantees are rebuilt and now start
            ' on 11/03.
            Assert.Equal(2L, CLng(r("mm_progressivorecord")))
            Assert.Equal(New Date(2026, 11, 3), CDate(a.Garanzie.Select("", "ma_datagaranzia")(0)("ma_datagaranzia")))
        End Using
    End Sub

    <Fact>
    Public Sub ImpostaStampante_ApreLImpostazioneDellHost()
        Using a As New Ambiente
            a.Form.tlbImpostaStampante_ItemClick(a.Form.tlbImpostaStampante, Nothing)
            ' The host's printer setup shows up as a message on standard error.
            Assert.Contains("Imposta stampante", a.Errori.ToString)
        End Using
    End Sub

    <Fact>
    Public Sub Stampa_ScriveMovimentiEGaranzieEStampaLeRigheDellElaborazione()
        Using a As New Ambiente
            ' Printing before any processing only warns and writes no guarantee rows.
            a.Form.tlbStampa_ItemClick(a.Form.tlbStampa, Nothing)
            Assert.Contains("Non ci sono movimenti da elaborare.", a.Errori.ToString)
            Assert.Equal(0L, CLng(a.Valore("SELECT COUNT(*) FROM MOVHHACC")))

            a.Elabora()
            ' Builds the summary table so that its instance id can be checked after printing.
            a.Cle.CreazioneTabellaRiepilogo("", 2026, 0, 999, "")
            Dim id As Integer = a.Cle.lIITT
            a.Form.tlbStampa_ItemClick(a.Form.tlbStampa, Nothing)
            ' Printing saves every movement under that instance id.
            Assert.Equal(CLng(a.Valore("SELECT COUNT(*) FROM MOVHHDAA")), CLng(a.Valore("SELECT COUNT(*) FROM MOVHHDAA WHERE idelaborazione = " & id)))
            Assert.Equal(CLng(a.Garanzie.Rows.Count), a.Valore("SELECT COUNT(*) FROM MOVHHACC"))
            ' The summary rows are removed after printing.
            Assert.Equal(0L, CLng(a.Valore("SELECT COUNT(*) FROM TTHHST33")))
            ' The report's parameters and rows are written to BS15RACC.txt in the test folder.
            ' With the default processing type, this is a trial print.
            Dim testo As String = File.ReadAllText(Path.Combine(a.Cartella, "BS15RACC.txt"))
            Assert.Contains("PROVADEF = 'Stampa di prova'", testo)
            Assert.Contains("CODICEACCISA = 'IT00ABC12345X'", testo)
            Assert.Contains("SALDO_ACCISE = 1000", testo)
            ' The report has one line per saved movement, each starting with the company code.
            Assert.Equal(CInt(a.Valore("SELECT COUNT(*) FROM MOVHHDAA")), testo.Split({vbLf}, StringSplitOptions.None).Count(Function(l) l.StartsWith("0001 | ")))
            ' A trial print leaves the previous balance at 1000.
            Assert.Equal(1000D, CDec(a.Valore("SELECT tb_saldoprec FROM TABHHDIBE")))

            ' The second type prints to the screen report on standard output without the trial
            ' caption, and stores the last available amount as the previous balance.
            a.Form.cbTipoElaborazione.SelectedIndex = 1
            a.Form.tlbStampaVideo_ItemClick(a.Form.tlbStampaVideo, Nothing)
            Assert.Contains("DADATA = '11/01/2026'", a.Uscita.ToString)
            Assert.DoesNotContain("PROVADEF", a.Uscita.ToString)
            Assert.Equal(CDec(a.Garanzie.Select("", "ma_datagaranzia").Last()("ma_disponibile")), CDec(a.Valore("SELECT tb_saldoprec FROM TABHHDIBE")))
        End Using
    End Sub

    <Fact>
    Public Sub InviaFile_ProvaScriveIlFileDefinitivoLoTimbraSoloRegistroSalva()
        Using a As New Ambiente
            a.Elabora()
            ' The first type makes a trial send.
            a.Form.cbTipoElaborazione.SelectedIndex = 0
            a.Form.tlbInviaFile_ItemClick(a.Form.tlbInviaFile, Nothing)
            ' The shipped lines come without a product code, the received one (the 5th record) with it:
            ' the service's answer goes to the log, which is offered.
            Assert.Contains("Esistono dei messaggi nel file di log del programma. Visualizzare il file?", a.Errori.ToString)
            Assert.DoesNotContain("Invio file completato", a.Errori.ToString)
            ' The only file so far opens with the excise code and today's date.
            Assert.Equal("IT00ABC12345X;" & Today.ToString("yyyyMMdd"), File.ReadAllLines(Directory.GetFiles(a.Cartella, "*.txt").Single())(0))
            Assert.Contains("-> Movimento: 1 Campo: Codice prodotto Errore: (Scarto) Campo obbligatorio assente", a.Uscita.ToString)
            Assert.DoesNotContain("-> Movimento: 5 ", a.Uscita.ToString)

            ' Giving every row a product code removes the rejections.
            For Each r As DataRow In a.Movimenti.Rows
                r("mm_prodotto_cpa") = "W200"
            Next
            a.Form.tlbInviaFile_ItemClick(a.Form.tlbInviaFile, Nothing)
            Assert.Contains("Invio file completato. Procedere con la stampa del registro.", a.Errori.ToString)
            Dim file_ As String = Directory.GetFiles(a.Cartella, "*.txt").Max()
            ' The file holds a header plus one line for each movement and guarantee marked XXXX.
            Assert.Equal(1 + CLng(a.Valore("SELECT (SELECT COUNT(*) FROM MOVHHDAA WHERE mm_nomefile = 'XXXX') + (SELECT COUNT(*) FROM MOVHHACC WHERE ma_nomefile = 'XXXX')")), CLng(File.ReadAllLines(file_).Length))
            ' A trial send leaves no 12-character file name on the movements.
            Assert.Equal(0L, CLng(a.Valore("SELECT COUNT(*) FROM MOVHHDAA WHERE LENGTH(mm_nomefile) = 12")))

            ' The second type sends for real and stamps every row with a 12-character file name.
            a.Form.cbTipoElaborazione.SelectedIndex = 1
            a.Form.tlbInviaFile_ItemClick(a.Form.tlbInviaFile, Nothing)
            Assert.Equal(0L, CLng(a.Valore("SELECT COUNT(*) FROM MOVHHDAA WHERE mm_nomefile = 'XXXX' OR mm_nomefile IS NULL")))
            Assert.Equal(0L, CLng(a.Valore("SELECT COUNT(*) FROM MOVHHACC WHERE LENGTH(ma_nomefile) <> 12")))
            a.Elabora()
            ' The sent shipments come back only as the ROR of their closing, the received line anew.
            Assert.Empty(a.Movimenti.Select("mm_tipodocumento = 'EAD'"))
            Assert.NotEmpty(a.Movimenti.Select("mm_hhtipork = 'L' AND mm_nomefile IS NULL"))

            ' The third type writes no file but marks rows with XXXX again.
            a.Form.cbTipoElaborazione.SelectedIndex = 2
            Dim nFile As Integer = Directory.GetFiles(a.Cartella, "*.txt").Length
            a.Form.tlbInviaFile_ItemClick(a.Form.tlbInviaFile, Nothing)
            Assert.Equal(nFile, Directory.GetFiles(a.Cartella, "*.txt").Length)
            Assert.NotEqual(0L, CLng(a.Valore("SELECT COUNT(*) FROM MOVHHDAA WHERE mm_nomefile = 'XXXX'")))
        End Using
    End Sub

    ' Mono's SendKeys turns the F1 that the Guida button sends into the key P (the F1 key itself works).
    <Fact(Skip:="Mono's SendKeys sends {F1} as the key P")>
    Public Sub Guida_F1RaggiungeLaGuidaDellHost()
        Using a As New Ambiente
            ' The form is shown and activated so that the keys sent by the help button reach it.
            a.Form.Show()
            a.Form.Activate()
            Application.DoEvents()
            a.Form.tlbGuida_ItemClick(a.Form.tlbGuida, Nothing)
            Dim t As Date = Date.Now.AddSeconds(5)
            ' Messages are pumped for up to five seconds, until the host's help text appears on
            ' standard output.
            While Not a.Uscita.ToString.Contains("Guida di FRM15RACC - REGISTRO ACCISE") AndAlso Date.Now < t
                Application.DoEvents()
            End While
            Assert.Contains("Guida di FRM15RACC - REGISTRO ACCISE", a.Uscita.ToString)
        End Using
    End Sub

    <Fact>
    Public Sub Esci_ChiudeESalvaIDatiDelRegistroPerLaProssimaApertura()
        Using a As New Ambiente
            a.Form.CBTipoRegistro.SelectedValue = "M"
            a.Form.EDAnnoProtocollo.Text = "2025"
            a.Form.EDProtocollo.Text = "P77"
            a.Form.EDCodiceUfficio.Text = "IT0009"
            Dim h As IntPtr = a.Form.Handle
            ' Exit stores the register type, year, protocol and office, and a new instance opened
            ' through the menu reads them back when it loads.
            a.Form.tlbEsci_ItemClick(a.Form.tlbEsci, Nothing)
            Dim f As FRM15RACC = CType(a.Menu.ApriProgramma("FRM15RACC"), FRM15RACC)
            f.FRM15RACC_Load(f, EventArgs.Empty)
            Assert.Equal("M|2025|P77|IT0009", f.CBTipoRegistro.SelectedValue & "|" & f.EDAnnoProtocollo.Text & "|" & f.EDProtocollo.Text & "|" & f.EDCodiceUfficio.Text)
            f.Dispose()
        End Using
    End Sub
End Class
