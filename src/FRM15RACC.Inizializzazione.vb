' Sets up and runs the lifecycle of a form with two editable grids, one of document movements (mm_
' columns) and one of guarantees (ma_ columns), plus header fields for the file date, the period
' and the protocol. Init stores the menu, application and call parameters, chooses the company,
' builds the designer controls, then creates the entity object through NTSIstanziaDll and
' initializes it. Load depends on the fields Init sets: it configures the controls, applies
' visibility rules, proposes the previous month as the period and reads deposit totals from
' TABHHDIBE. Header values saved on closing are restored on the next load, and movement row edits
' are saved through the entity before the grid commits them.
Imports System.IO
Imports DevExpress.XtraBars
Imports System.Data.OleDb
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors.Controls

Partial Public Class FRM15RACC
    '
    Inherits FRM__CHIL
    '
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        '-------------------------------------------------
        'Evento Init
        'Inizializzazione dell'oggetto
        '-------------------------------------------------
        oMenu = Menu
        ' The application object is taken from the menu, so every later oApp call uses the menu's
        ' application context.
        oApp = oMenu.App
        oCallParams = Param
        ' An explicit company code wins; an empty string falls back to the application's current
        ' company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        ' The document type is cleared before the controls are built, so nothing from an earlier
        ' use of the form carries over.
        GctlTipoDoc = ""
        '
        InitializeComponent()
        '
        MinimumSize = Size
        '----
        '--- Istanzio la Dll associata al programma tramite la classe Nt_std (per info tecniche leggi la documentazione)
        Dim sErrore As String = ""
        ' Receives the instance created by NTSIstanziaDll through its ByRef argument; it is
        ' assigned to oCle only after the call reports success.
        Dim obj As Object = Nothing
        ' If creation fails, the error text is shown between pipe characters and Init returns
        ' False before any handler is attached or the entity is initialized.
        If SytaVan.CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BN15RACC", "BE15RACC", obj, sErrore, False, "", "") = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222114375121, "ERRORE In fase di creazione Entity:" & vbCrLf & "|" & sErrore & "|"))
            Return False
        End If
        '
        oCle = obj
        '
        AddHandler oCle.RemoteEvent, AddressOf GestisciEventiEntity
        'Inizializzo l'oggetto ENTYTY pilotato dal FORM (devo passargli il riferimento alla connessione) 
        If oCle.Init(oApp, oScript, oMenu.oCleComm, "TABSCON", False, "", "") = False Then Return False
        '-------------------
        '
        Return True
    End Function

    ''' <summary>
    ''' Of all entity events, only an empty event type leads to an action here: its Message is shown
    ''' as an information box. Any other event type passes through with nothing done. Errors go to
    ''' GestErr instead of reaching the entity that raised the event.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntity(ByVal sender As Object, ByVal e As NTSEventArgs)
        '-------------------------------------------------
        'Eventi dell'entity: un tipo vuoto porta un messaggio per l'utente;
        'GRIAGG (tabella§colonna) non chiede altro, la griglia legata mostra già il valore
        '-------------------------------------------------
        Try
            If e.TipoEvento = "" Then oApp.MsgBoxInfo(e.Message)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the lookup tables and configures every header field and grid column. It must run
    ''' before data is bound, and Load calls it first. Any exception ends the setup at that point
    ''' and goes to GestErr.
    ''' </summary>
    Public Overridable Sub InitControls()
        '-----------------------------------
        'Inizializzo i miei contenili video
        '-----------------------------------
        Try
            '--- Assegna le immagini in formato PNG utilizzate dalla toolbar
            Try
                ' The glyphs share one inner Try. If any assignment throws, the images after it
                ' are skipped, but the rest of InitControls still runs.
                tlbElabora.GlyphPath = oApp.ChildImageDir & "\elabora.png"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.png"
                tlbRecordCancella.GlyphPath = oApp.ChildImageDir & "\recdelete.png"
                tlbRecordRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.png"
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.png"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.png"
                tlbInviaFile.GlyphPath = oApp.ChildImageDir & "\export.png"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.png"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.png"
            Catch ex As Exception
                'Immagine mancante!
            End Try
            '-- Assegna automaticamente i ToolTip ai bottoni
            tlbMain.NTSSetToolTip()
            '
            '------------ TEMPORANEO
            'Carico combo Tipo registro
            Dim dtTR As New DataTable
            ' Each lookup table has a code column "cod" and a text column "val". The combos bind
            ' ValueMember to "cod", so saved and stored values are the codes, while users see the
            ' texts.
            dtTR.Columns.Add("cod", GetType(System.String))
            dtTR.Columns.Add("val", GetType(System.String))
            dtTR.Rows.Add("M", "Materie prime")
            dtTR.Rows.Add("L", "Prodotti in lavorazione")
            dtTR.Rows.Add("S", "Semilavorati")
            dtTR.Rows.Add("D", "Prodotti finiti denaturati sfusi")
            dtTR.Rows.Add("G", "Prodotti finiti denaturati condizionati")
            dtTR.Rows.Add("F", "Prodotti finiti sfusi")
            dtTR.Rows.Add("N", "Prodotti finiti condizionati")
            dtTR.Rows.Add("C", "Prodotti finiti condizionati contrassegnati")
            dtTR.Rows.Add("P", "Movimentazioni intracomunitarie di vino in sospensione di accisa")
            'Carico combo Tipo richiesta
            Dim dtTipoRichiesta As New DataTable
            ' This request type table is shared by mm_tiporichiesta and ma_tiporichiesta, so both
            ' grids offer the same four codes.
            dtTipoRichiesta.Columns.Add("cod", GetType(System.String))
            dtTipoRichiesta.Columns.Add("val", GetType(System.String))
            dtTipoRichiesta.Rows.Add("I", "Inserimento")
            dtTipoRichiesta.Rows.Add("C", "Cancellazione")
            dtTipoRichiesta.Rows.Add("A", "Ins. Rientro Terze Copie")
            dtTipoRichiesta.Rows.Add("D", "Canc. Rientro Terze Copie")
            'Carico combo Tipo movimentazione
            Dim dtMovimentazione As New DataTable
            dtMovimentazione.Columns.Add("cod", GetType(System.String))
            dtMovimentazione.Columns.Add("val", GetType(System.String))
            dtMovimentazione.Rows.Add("C", "Carico")
            dtMovimentazione.Rows.Add("S", "Scarico")
            dtMovimentazione.Rows.Add("G", "Giacenza contabile a fine giornata")
            'Carico combo Tipo stoccaggio
            Dim dtStocc As New DataTable
            dtStocc.Columns.Add("cod", GetType(System.String))
            dtStocc.Columns.Add("val", GetType(System.String))
            dtStocc.Rows.Add("S", "Sfuso")
            dtStocc.Rows.Add("N", "Condizionato non contrassegnato")
            dtStocc.Rows.Add("C", "Condizionato contrassegnato")
            'Carico combo Tipo documento
            Dim dtTipoDoc As New DataTable
            ' Codes are up to three characters (for example "X-E", "XA"). The combo stores these
            ' codes, and the descriptions are only shown to the user.
            dtTipoDoc.Columns.Add("cod", GetType(System.String))
            dtTipoDoc.Columns.Add("val", GetType(System.String))
            dtTipoDoc.Rows.Add("C63", "C63")
            dtTipoDoc.Rows.Add("CMR", "CMR")
            dtTipoDoc.Rows.Add("COD", "COD-Documento per il Cambio di destinazione")
            dtTipoDoc.Rows.Add("DAA", "DAA")
            dtTipoDoc.Rows.Add("DAC", "DAC-DAA cumulativo")
            dtTipoDoc.Rows.Add("DAN", "DAN-DAA non scorta merce")
            dtTipoDoc.Rows.Add("DAS", "DAS")
            dtTipoDoc.Rows.Add("DSC", "DSC-DAS collettivo")
            dtTipoDoc.Rows.Add("DSN", "DSN-DAS non scorta merce")
            dtTipoDoc.Rows.Add("DAG", "DAG-Documento agricolo - Reg. CE 884/01")
            dtTipoDoc.Rows.Add("DCP", "DCP-Dichiarazione di carico parziale")
            dtTipoDoc.Rows.Add("DSP", "DSP-Dichiarazione di scarico parziale")
            dtTipoDoc.Rows.Add("DOC", "DOC-Documento commerciale")
            dtTipoDoc.Rows.Add("DDT", "DDT-Documento di trasporto")
            dtTipoDoc.Rows.Add("EAD", "EAD-Documento di accompagnamento per la circolazione in sospensione di accisa")
            dtTipoDoc.Rows.Add("EX1", "EX1-Documento EX1S")
            dtTipoDoc.Rows.Add("EX3", "EX3-Documento EX3S")
            dtTipoDoc.Rows.Add("FBC", "FBC-Documento per il Cambio di destinazione in procedura di riserva")
            dtTipoDoc.Rows.Add("FBE", "FBE-Documento di accompagnamento per la circolazione in sospensione di accisa in procedura di riserva (utilizzato in caso di indisponibilità del sistema)")
            dtTipoDoc.Rows.Add("FBR", "FBR-Constatazione di conclusione della circolazione in procedura di riserva/Documento di conclusione della circolazione / Nota di ricevimento in procedura di riserva")
            dtTipoDoc.Rows.Add("IM0", "IM0-Documento IM0")
            dtTipoDoc.Rows.Add("IM4", "IM4-Documento IM4")
            dtTipoDoc.Rows.Add("IM5", "IM5-Documento IM5")
            dtTipoDoc.Rows.Add("IM7", "IM7-Documento IM7")
            dtTipoDoc.Rows.Add("DT2", "DT2-Documento T2 ")
            dtTipoDoc.Rows.Add("T2L", "T2L-Documento T2L")
            dtTipoDoc.Rows.Add("T2F", "T2F-Documento T2LF")
            dtTipoDoc.Rows.Add("FAT", "FAT-Fattura")
            dtTipoDoc.Rows.Add("FIR", "FIR")
            dtTipoDoc.Rows.Add("INF", "INF 3")
            dtTipoDoc.Rows.Add("MEM", "MEM-Memorandum")
            dtTipoDoc.Rows.Add("MRN", "MRN")
            dtTipoDoc.Rows.Add("MVV", "MVV-Documento MVV")
            dtTipoDoc.Rows.Add("ICL", "ICL-Riepilogo giornaliero imposta di consumo per oli lubrificanti e bitumi di petrolio")
            dtTipoDoc.Rows.Add("NUL", "NUL-Documento per la presa in carico prima dell'appuramento")
            dtTipoDoc.Rows.Add("RCF", "RCF-Ricevuta fiscale")
            dtTipoDoc.Rows.Add("ROR", "ROR-Constatazione di conclusione della circolazione/Documento di conclusione della circolazione / Nota di ricevimento")
            dtTipoDoc.Rows.Add("SCF", "SCF-Scontrino fiscale")
            dtTipoDoc.Rows.Add("X-E", "X-E-Tentata vendita (documento cumulativo)")
            dtTipoDoc.Rows.Add("X-F", "X-F-Tentata vendita (documento non scorta merce)")
            dtTipoDoc.Rows.Add("VDP", "VDP-Verbali di determinazioni del prodotto")
            dtTipoDoc.Rows.Add("VIA", "VIA-Verbali interni azienda")
            dtTipoDoc.Rows.Add("XA", "XA")
            dtTipoDoc.Rows.Add("XAB", "XAB")
            dtTipoDoc.Rows.Add("XAS", "XAS-XAB serie speciale")
            dtTipoDoc.Rows.Add("XB", "XB")
            dtTipoDoc.Rows.Add("XD", "XD-XABD")
            dtTipoDoc.Rows.Add("XDF", "XDF-XADF")
            dtTipoDoc.Rows.Add("XAD", "XAD")
            dtTipoDoc.Rows.Add("AB", "AB-Bolla accompagnamento beni viaggianti")
            'Carico combo TipoElaborazione
            Dim dtTipoElab As New DataTable
            dtTipoElab.Columns.Add("cod", GetType(System.String))
            dtTipoElab.Columns.Add("val", GetType(System.String))
            ' The processing mode codes are "1" to "3". The default is chosen by position further
            ' down, not by code.
            dtTipoElab.Rows.Add("1", "Invio di prova")
            dtTipoElab.Rows.Add("2", "Invio definitivo")
            dtTipoElab.Rows.Add("3", "Solo registro")
            '
            FLPPage1.NTSSetParam(oMenu, oApp.Tr(Me, 129055175458314007, "Pannello"))
            ' The True argument passed to the three date fields is the same for file date, start
            ' and end. Their default values are set in Load.
            EDDataFile.NTSSetParam(oMenu, oApp.Tr(Me, 129055175458314008, "Data"), True)
            edDataInizio.NTSSetParam(oMenu, oApp.Tr(Me, 129055175458314009, "Data inizio"), True)
            edDataFine.NTSSetParam(oMenu, oApp.Tr(Me, 129055175458314010, "Data fine"), True)
            ' The protocol year accepts 0 to 9999 with four digits. Load fills it with the current
            ' year or the last saved value.
            EDAnnoProtocollo.NTSSetParam(oMenu, oApp.Tr(Me, 129055175458314011, "Anno"), "0", 4, 0, 9999)
            ' The lengths 10 and 8 given here are also used for the hidden grid columns
            ' mm_numeroprotocollo and mm_codiceufficio.
            EDProtocollo.NTSSetParam(oMenu, oApp.Tr(Me, 129055175458314012, "Protocollo"), 10, True)
            EDCodiceUfficio.NTSSetParam(oMenu, oApp.Tr(Me, 129055175458314013, "Ufficio dogana"), 8, True)
            '
            cbTipoElaborazione.DataSource = dtTipoElab
            cbTipoElaborazione.ValueMember = "cod"
            cbTipoElaborazione.DisplayMember = "val"
            '
            CBTipoRegistro.DataSource = dtTR
            CBTipoRegistro.ValueMember = "cod"
            CBTipoRegistro.DisplayMember = "val"
            '
            cbTipoElaborazione.SelectedIndex = 2
            '
            GRVMovimenti.NTSSetParam(oMenu, oApp.Tr(Me, 129055175458314013, "Griglia movimenti"))
            ' Each column is configured before its visibility is set, so hidden columns keep their
            ' type and limits.
            mm_hhtipork.NTSSetParamSTR(oMenu, "Tipo doc.", 1, True)
            mm_hhanno.NTSSetParamNUM(oMenu, "Anno doc.", "0", 4, 0, 9999)
            mm_hhserie.NTSSetParamSTR(oMenu, "Serie doc.", CLN__STD.SerieMaxLen, True)
            ' Numeric document fields allow 0 to 999999999 with nine digits. The same range is
            ' used for line numbers, record progressives and EAD progressives.
            mm_hhnumdoc.NTSSetParamNUM(oMenu, "Numero doc.", "0", 9, 0, 999999999)
            mm_hhnumdaa.NTSSetParamSTR(oMenu, "Tipo riga", 21, True)
            mm_riga.NTSSetParamNUM(oMenu, "Riga doc.", "0", 9, 0, 999999999)
            mm_tiporecord.NTSSetParamSTR(oMenu, "Tipo record", 1, True)
            ' Hidden columns stay in the grid view, so their values stay available to the view
            ' even though the user cannot see them.
            GRVMovimenti.Columns.Item("mm_tiporecord").Visible = False
            mm_tiporichiesta.NTSSetParamCMB(oMenu, "Tipo richiesta", dtTipoRichiesta, "val", "cod")
            mm_tiporegistro.NTSSetParamSTR(oMenu, "Tipo registro", 1, True)
            GRVMovimenti.Columns.Item("mm_tiporegistro").Visible = False
            mm_codiceufficio.NTSSetParamSTR(oMenu, "Cod. ufficio", 8, True)
            GRVMovimenti.Columns.Item("mm_codiceufficio").Visible = False
            mm_annoprotocollo.NTSSetParamNUM(oMenu, "Anno prot.", "0", 4, 0, 9999)
            GRVMovimenti.Columns.Item("mm_annoprotocollo").Visible = False
            mm_numeroprotocollo.NTSSetParamSTR(oMenu, "Numero prot.", 10, True)
            GRVMovimenti.Columns.Item("mm_numeroprotocollo").Visible = False
            mm_progressivorecord.NTSSetParamNUM(oMenu, "Progr. record", "0", 9, 0, 999999999)
            mm_datadocumento.NTSSetParamDATA(oMenu, "Data documento", False)
            mm_conto.NTSSetParamNUMTabe(oMenu, "Codice conto", 4)
            ' Account and customer columns are made visible explicitly, while the fiscal code next
            ' to them is hidden.
            GRVMovimenti.Columns.Item("mm_conto").Visible = True
            mm_descr1.NTSSetParamSTR(oMenu, "Cliente.", 50, True)
            GRVMovimenti.Columns.Item("mm_descr1").Visible = True
            mm_codfis.NTSSetParamSTR(oMenu, "Cod. fisc.", 16, True)
            GRVMovimenti.Columns.Item("mm_codfis").Visible = False
            mm_accisaintestatario.NTSSetParamSTR(oMenu, "Cod. accisa", 16, True)
            mm_siglacee.NTSSetParamSTR(oMenu, "Sigla UE", 2, True)
            mm_note.NTSSetParamSTR(oMenu, "Note", 800, True)
            mm_tipomovimentazione.NTSSetParamCMB(oMenu, "Tipo movim.", dtMovimentazione, "val", "cod")
            mm_causalemovimentazione.NTSSetParamNUM(oMenu, "Causale mov.", "0", 3, 0, 999)
            mm_codart.NTSSetParamSTRTabe(oMenu, "Codice articolo", 50, True)
            ' Quantities and volumes use oApp.FormatQta with 13 digits. Amounts such as excise and
            ' guarantee values use oApp.FormatImporti.
            mm_quant.NTSSetParamNUM(oMenu, "Quantità", oApp.FormatQta, 13)
            mm_dataspedizione.NTSSetParamDATA(oMenu, "Data spedizione", False)
            mm_dataemissione.NTSSetParamDATA(oMenu, "Data emissione", True)
            mm_prodotto_cpa.NTSSetParamSTR(oMenu, "CPA", 4, True)
            mm_prodotto_nc.NTSSetParamSTR(oMenu, "NC", 8, True)
            mm_prodotto_taric.NTSSetParamSTR(oMenu, "TARIC", 2, True)
            mm_prodotto_cadd.NTSSetParamSTR(oMenu, "CADD", 4, True)
            mm_qta_kg.NTSSetParamNUM(oMenu, "Qta KG", oApp.FormatQta, 13)
            mm_qta_lt_anidri.NTSSetParamNUM(oMenu, "Lt anidri", oApp.FormatQta, 13)
            mm_qta_lt_idrati.NTSSetParamNUM(oMenu, "Lt idrati", oApp.FormatQta, 13)
            ' The alcohol grade is limited to 0 to 99 and uses the amount format rather than the
            ' quantity format.
            mm_gradoalcolico.NTSSetParamNUM(oMenu, "Grado alcolico", oApp.FormatImporti, 5, 0, 99)
            mm_tipostoccaggio.NTSSetParamCMB(oMenu, "Tipo stoccaggio", dtStocc, "val", "cod")
            mm_volumeconfezioni.NTSSetParamNUM(oMenu, "Lt idrati", oApp.FormatQta, 13)
            mm_numeroconfezioni.NTSSetParamNUM(oMenu, "Anno prot.", "0", 5, 0, 99999)
            mm_tipodocumento.NTSSetParamCMB(oMenu, "Tipo documento", dtTipoDoc, "val", "cod")
            mm_numerodocumento.NTSSetParamSTR(oMenu, "Numero doc.", 21, True)
            mm_mostolitriiniziale.NTSSetParamNUM(oMenu, "Mosto lt iniziale", oApp.FormatQta, 13)
            GRVMovimenti.Columns.Item("mm_mostolitriiniziale").Visible = False
            mm_mostolitrifinale.NTSSetParamNUM(oMenu, "Mosto lt finale", oApp.FormatQta, 13)
            GRVMovimenti.Columns.Item("mm_mostolitrifinale").Visible = False
            mm_ettogrado.NTSSetParamNUM(oMenu, "Ettogrado", oApp.FormatQta, 13)
            mm_numerodas.NTSSetParamSTR(oMenu, "Numero DAS", 21, True)
            mm_posizionefiscale.NTSSetParamSTR(oMenu, "Posizione fiscale", 1, True)
            GRVMovimenti.Columns.Item("mm_posizionefiscale").Visible = False
            mm_accisaerariale.NTSSetParamNUM(oMenu, "Accisa", oApp.FormatImporti, 13)
            mm_sezioneregistro.NTSSetParamSTR(oMenu, "Sezione reg.", 1, True)
            GRVMovimenti.Columns.Item("mm_sezioneregistro").Visible = False
            mm_descrizione.NTSSetParamSTR(oMenu, "Descrizione", 21, True)
            GRVMovimenti.Columns.Item("mm_descrizione").Visible = False
            mm_numprogressivodaa.NTSSetParamNUM(oMenu, "Progr. EAD", "0", 9, 0, 999999999)
            mm_numlocaledaa.NTSSetParamSTR(oMenu, "Draft EAD", 22, True)
            mm_progressivodettaglidaa.NTSSetParamNUM(oMenu, "Progr. dettagli EAD", "0", 9, 0, 999999999)
            mm_nomefile.NTSSetParamSTR(oMenu, "Nome file", 12, True)
            '
            mm_codart.NTSSetRichiesto()
            mm_quant.NTSSetRichiesto()
            mm_conto.NTSSetRichiesto()
            mm_dataspedizione.NTSSetRichiesto()
            mm_datadocumento.NTSSetRichiesto()
            mm_dataemissione.NTSSetRichiesto()
            mm_tipodocumento.NTSSetRichiesto()
            '
            mm_descr1.Enabled = False
            '
            GRVMovimenti.OptionsView.ShowIndicator = True
            '
            GRVGaranzie.NTSSetParam(oMenu, oApp.Tr(Me, 129055175458314013, "Griglia movimenti"))
            ' The guarantee date is the only column marked as required in the guarantee grid.
            ma_datagaranzia.NTSSetParamDATA(oMenu, "Data garanzia", False)
            ma_datagaranzia.NTSSetRichiesto()
            ma_tiporecord.NTSSetParamSTR(oMenu, "Tipo record", 1, True)
            GRVGaranzie.Columns.Item("ma_tiporecord").Visible = False
            ma_tiporichiesta.NTSSetParamCMB(oMenu, "Tipo richiesta", dtTipoRichiesta, "val", "cod")
            ma_tipogaranzia.NTSSetParamSTR(oMenu, "Tipo garanzia", 1, True)
            ' The guarantee type is both disabled and hidden, so users cannot see or change it.
            ma_tipogaranzia.Enabled = False
            GRVGaranzie.Columns.Item("ma_tipogaranzia").Visible = False
            ma_impegnato.NTSSetParamNUM(oMenu, "Impegnato", oApp.FormatImporti, 13)
            ma_svincolato.NTSSetParamNUM(oMenu, "Svincolato", oApp.FormatImporti, 13)
            ma_accettato.NTSSetParamNUM(oMenu, "Accettato", oApp.FormatImporti, 13)
            ma_scaduto.NTSSetParamNUM(oMenu, "Scaduto", oApp.FormatImporti, 13)
            ma_disponibile.NTSSetParamNUM(oMenu, "Disponibile", oApp.FormatImporti, 13)
            GRVGaranzie.OptionsView.ShowIndicator = True
            ma_cogarante.NTSSetParamSTR(oMenu, "Co garante", 16, True)
            ma_note.NTSSetParamSTR(oMenu, "Note", 800, True)
            ma_nomefile.NTSSetParamSTR(oMenu, "Nome file", 12, True)
            '
            NTSScriptExec("InitControls", Me, Nothing)
            '
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The order matters here: InitControls configures the controls first, then GctlSetRoules
    ''' applies the visibility rules to them, and only then are values filled in.
    ''' </summary>
    Public Overridable Sub FRM15RACC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dtabcau As DataTable
        Dim dtSel As DateTime
        '
        Try
            '-- Inizializzo i controlli record/griglie/tab/pagine
            InitControls()
            '
            '--- Applico le regole di visibilità in ambiente
            GctlSetRoules()
            EDDataFile.Text = Today().ToShortDateString
            ' The proposed period is the whole previous month. For example, if today is in March,
            ' the start is 1 February and the end is 1 March minus one day, the last day of
            ' February. In January, AddMonths(-1) moves to December, and 1 January minus one day
            ' gives 31 December, both in the previous year.
            dtSel = Today().AddMonths(-1)
            edDataInizio.Text = New Date(dtSel.Year, dtSel.Month, 1).ToShortDateString
            edDataFine.Text = New Date(Today().Year, Today().Month, 1).AddDays(-1).ToShortDateString
            '
            dtabcau = New DataTable
            ' Fills dtabcau with the current company's TABHHDIBE data. The lines below read only
            ' its first row.
            oMenu.ValCodiceDb("1", DittaCorrente, "TABHHDIBE", "N", "", dtabcau, "", "", "")
            '
            XXCauzionePrecedente.Text = NTSCDec(dtabcau.Rows(0).Item("tb_saldoprec")).ToString(oApp.FormatImporti)
            XXCauzioneTotale.Text = NTSCDec(dtabcau.Rows(0).Item("tb_cauzione")).ToString(oApp.FormatImporti)
            ' CodiceAccisa and TipoDeposito come from the same first row as the deposit amounts.
            CodiceAccisa = NTSCStr(dtabcau.Rows(0).Item("tb_codacc"))
            TipoDeposito = NTSCStr(dtabcau.Rows(0).Item("tb_tipodeposito"))
            '
            EDAnnoProtocollo.Text = Today.Year.ToString
            EDProtocollo.Text = ""
            EDCodiceUfficio.Text = ""
            ' Reads back the values FormClosing saves under the same "BS15RACC"/"RECENT" keys. The
            ' register type falls back to "P", the last row of dtTR.
            CBTipoRegistro.SelectedValue = NTSCStr(oMenu.GetSettingBus("BS15RACC", "RECENT", ".", "TipoRegistro", "P", " ", "P"))
            ' The stored year passes through NTSCInt and back to text before it is shown in the
            ' year field.
            EDAnnoProtocollo.Text = NTSCInt(oMenu.GetSettingBus("BS15RACC", "RECENT", ".", "AnnoProtocollo", Today.Year.ToString, " ", Today.Year.ToString)).ToString
            EDProtocollo.Text = NTSCStr(oMenu.GetSettingBus("BS15RACC", "RECENT", ".", "Protocollo", "", " ", ""))
            EDCodiceUfficio.Text = NTSCStr(oMenu.GetSettingBus("BS15RACC", "RECENT", ".", "CodiceUfficio", "", " ", ""))

            '
            oCle.lIITT = oMenu.GetTblInstId("TTHHST33", False)
            '
            tlbRecordCancella.Visible = False
            tlbRecordRipristina.Visible = False
            tlbRecordCancella.Enabled = False
            tlbRecordRipristina.Enabled = False
            ' The form always opens on the first tab page, whatever page the designer last showed.
            TSC.SelectedTabPageIndex = 0
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the header fields under the keys that Load reads, so the next opening starts from
    ''' these values. A failure goes to GestErr and does not stop the form from closing.
    ''' </summary>
    Public Overridable Sub FRM15RACC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '--- Quando il Form si chiude
        Try
            ' The combo's selected code is saved, not its description, which matches the
            ' code-based restore in Load.
            oMenu.SaveSettingBus("BS15RACC", "RECENT", ".", "TipoRegistro", CBTipoRegistro.SelectedValue, " ", False, True, False)
            oMenu.SaveSettingBus("BS15RACC", "RECENT", ".", "AnnoProtocollo", EDAnnoProtocollo.Text, " ", False, True, False)
            oMenu.SaveSettingBus("BS15RACC", "RECENT", ".", "Protocollo", EDProtocollo.Text, " ", False, True, False)
            oMenu.SaveSettingBus("BS15RACC", "RECENT", ".", "CodiceUfficio", EDCodiceUfficio.Text, " ", False, True, False)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Releases the binding objects after the form has closed. Any error is ignored so that closing
    ''' always completes.
    ''' </summary>
    Public Overridable Sub FRM15RACC_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            dcTabe.Dispose()
            If (Not dsTabe Is Nothing) Then
                dsTabe.Dispose()
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs before a movement row is committed. Unless a deletion is in progress, the entity saves
    ''' the record at dcTabe.Position. If the save returns False, e.Allow is set to False, so the
    ''' grid keeps the row in edit and the user can correct it.
    ''' </summary>
    Private Sub GRVMovimenti_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GRVMovimenti.NTSBeforeRowUpdate
        '
        Try
            ' While bInDeleteRow is set, the save is skipped so that a row being deleted is not
            ' stored again.
            If bInDeleteRow Then Exit Sub
            Cursor = Cursors.WaitCursor
            '
            If oCle.RecordSalva(dcTabe.Position, False, Nothing) = False Then
                e.Allow = False
            End If
            '
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            ' The default cursor is restored in Finally, so it comes back after a successful save,
            ' a failed save or an exception.
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
