' Manages a telematic excise register: it loads movement rows and guarantee rows into the shared
' DataSet, edits them, and saves them back through the data object oCld. CaricaMovimenti fills the
' MOVIMENTI and GARANZIE tables and attaches column-change handlers. RinumeraMovimenti then stamps
' the register identifiers, numbers the movements per shipment date, and calls RicalcolaGaranzia
' to rebuild one guarantee row per date with a running available amount. The handlers validate
' each edit and call per-column methods by name through reflection, so new derivation rules are
' added as methods, not as branches. CreazioneMovimenti separately builds excise movements from
' documents by grouping hectolitres per rate. ElaboraEsito turns the reply of the telematic
' service into readable log lines.
Imports DevExpress.XtraEditors
Imports Bn__std
Imports System.Reflection
Imports AcciseAuto

''' <summary>
''' Keeps state that several methods share: the register identifiers, the balances and progressive
''' numbers read by LeggiProgressiviCauzione, the article cache dttArti, and the flags the column
''' handlers check before they act.
''' </summary>
Public Class CLE15RACC
    Inherits CLE__BASE

#Region " Proprieta "

    ' DICHIARAZIONI GENERALI
    Public oCld As CLD15RACC
    ''' <summary>
    ''' Only read in this class. It is passed unchanged to oCld by CreazioneTabellaRiepilogo and
    ''' SalvaMovimenti.
    ''' </summary>
    Public lIITT As Integer                 ' Contiene l'IITT (anno*1000000 + conto*1000 + numconto) prima riga 
    ''' <summary>
    ''' Progressive number loaded by LeggiProgressiviCauzione. CreazioneMovimenti starts numbering
    ''' its inserted movements from this value and does not write it back here.
    ''' </summary>
    Public lProg As Integer = 0
    ''' <summary>
    ''' Running excise balance. When CreazioneMovimenti runs in definitive mode, each document line
    ''' lowers it by hectolitres*rate/10 and each liberation line raises it by the same formula.
    ''' </summary>
    Public dSaldo As Decimal = 0
    ''' <summary>
    ''' Loaded by LeggiProgressiviCauzione and only passed on to oCld.AggiornaProgressivi in this
    ''' class.
    ''' </summary>
    Public dSaldoPrecC As Decimal = 0
    ''' <summary>
    ''' Grows by hectolitres*rate/10 for every definitive line in both loops of CreazioneMovimenti,
    ''' whichever way dSaldo moves.
    ''' </summary>
    Public dsaldoPrecS As Decimal = 0
    ''' <summary>
    ''' The three guarantee strings and dCauzione are filled, or reset to empty or zero, only by
    ''' LeggiProgressiviCauzione.
    ''' </summary>
    Public strGaranzia1 As String = ""
    Public strGaranzia2 As String = ""
    Public strGaranzia3 As String = ""
    Public dCauzione As Decimal = 0

    ''' <summary>
    ''' The four register identifiers are copied into every movement row by RinumeraMovimenti and
    ''' into each new row by MOVOnAddNewRow, so callers must set them before loading or adding rows.
    ''' </summary>
    Public TipoRegistro As String = ""
    Public CodiceUfficio As String = ""
    Public AnnoProtocollo As Integer = 0
    Public NumeroProtocollo As String = ""
    ''' <summary>
    ''' Opening available amount. RicalcolaGaranzia starts its running ma_disponibile total from
    ''' this value.
    ''' </summary>
    Public GaranziaPrecedente As Decimal = 0
    ''' <summary>
    ''' When True, RinumeraMovimenti leaves progressive numbers and register fields untouched but
    ''' still rebuilds the guarantee table.
    ''' </summary>
    Public NoRinumeraRighe As Boolean = False

    ''' <summary>
    ''' Per-document accumulator of hectolitres keyed by rate. CreazioneMovimenti resets it to one
    ''' empty slot before each document, and Inserimento fills it. A slot 0 with dHlitri = 0 means
    ''' the array is still empty.
    ''' </summary>
    Private ArrayAliquota() As StrutturaAliquota

    ' DICHIARAZIONI PER PARAMETRI IN CHIAVE
    Public bInUnload As Boolean = False
    ''' <summary>
    ''' Set by the save methods and by the after-change handlers whenever a real edit or delete
    ''' happens. Nothing in this class clears it.
    ''' </summary>
    Public bHasChangesET As Boolean = False
    Public bInOnAddNewRow As Boolean = False
    ''' <summary>
    ''' Raised by the add-row methods while they write default values, so those writes skip the
    ''' before- and after-change handlers instead of re-entering them.
    ''' </summary>
    Public bNonValidare As Boolean = False
    ''' <summary>
    ''' Holds the article code the row had before the edit now in progress. It is written by
    ''' BeforeColUpdate_MOV_mm_codart.
    ''' </summary>
    Public strOldArt As String
    ''' <summary>
    ''' Semicolon-separated list of units of measure read from settings. When an article's unit is
    ''' in this list and it has more than one package per unit, its volume is divided and its
    ''' package count multiplied.
    ''' </summary>
    Public UMCartoneScatola As String = ""

    ' DICHIARAZIONI PER PARAMETRI BUSINESS
    Public PDB_CartellaProgrammaAccise As String
    ''' <summary>
    ''' Both DAA flags are read as settings strings with default "0". VB's string-to-Boolean
    ''' conversion turns "0" into False, and oCld receives them on load and save.
    ''' </summary>
    Public PDB_UsaDAADocumentoEmesso As Boolean
    Public PDB_UsaDAADocumentoRicevuto As Boolean
    ''' <summary>
    ''' Cache of the article row last validated. The mm_codart and mm_quant handlers read its row 0,
    ''' so it must hold the article of the row being edited.
    ''' </summary>
    Public dttArti As New DataTable

    ' DICHIARAZIONI PER CONTROLLO COSTANTI AMBIENTE CORRENTE

    Private Moduli_P As Integer = 512
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

#End Region

#Region " Proprieta' Property "

    ''' <summary>
    ''' The six Moduli properties return their backing fields unchanged and have no setters.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

#End Region

#Region " Routine Principali "

    ''' <summary>
    ''' Runs the base initialisation with fixed filler arguments. It then binds oCld and loads the
    ''' business settings. It returns True whether or not the settings were read.
    ''' </summary>
    Public Overrides Function Init( _
                                    ByRef App As CLE__APP, _
                                    ByRef oScriptEngine As INT__SCRIPT, _
                                    ByRef oCleLbmenu As Object, _
                                    ByVal strTabella As String, _
                                    ByVal bFiller1 As Boolean, _
                                    ByVal strFiller1 As String, _
                                    ByVal strFiller2 As String _
                                    ) As Boolean

        ' The data-layer name is replaced only while it still holds the base value, so a name
        ' already set to something else is kept.
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BD15RACC"
        End If
        ' This must run before the next statements, because oCld is taken from ocldBase only after
        ' this call.
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")

        ' Impostazione degli oggetti dati
        oCld = ocldBase

        ' Inizializzazione oggetti dati
        oCld.Init(oApp)

        ' Lettura dati dal registro
        LeggiRegistro()

        Return True

    End Function

    ''' <summary>
    ''' Reads the four settings for the current company. If any read throws, the error goes to
    ''' GestErr and the method returns False; settings read before the failure keep their new
    ''' values.
    ''' </summary>
    Public Overridable Function LeggiRegistro() As Boolean

        Dim b As Boolean = False

        Try
            UMCartoneScatola = oCld.GetSettingBusDitt(strDittaCorrente, "BS15TELE", "Opzioni", ".", "UMCartoneScatola", " ", " ", "")
            PDB_CartellaProgrammaAccise = oCld.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "Opzioni", ".", "PDB_CartellaProgrammaAccise", "", " ", "")
            PDB_UsaDAADocumentoEmesso = oCld.GetSettingBusDitt(strDittaCorrente, "BS15RACC", "Opzioni", ".", "PDB_UsaDAADocumentoEmesso", "", " ", "0")
            PDB_UsaDAADocumentoRicevuto = oCld.GetSettingBusDitt(strDittaCorrente, "BS15RACC", "Opzioni", ".", "PDB_UsaDAADocumentoRicevuto", "", " ", "0")
            b = True
        Catch ex As Exception
            b = False
            GestErr(ex, Me, "")
        End Try

        Return b

    End Function

    ''' <summary>
    ''' Loads movements and guarantees for a date range. On success it wires the column handlers and
    ''' renumbers the movements. It returns oCld's result, or False after any exception.
    ''' </summary>
    Public Overridable Function CaricaMovimenti(ByVal DataInizio As DateTime, ByVal DataFine As DateTime) As Boolean

        Dim b As Boolean = False

        Try
            ' A new DataSet replaces the shared one on every call, so rows from an earlier load,
            ' with their pending edits, are dropped before oCld fills the new one.
            dsShared = New DataSet
            If dsShared.Tables.Contains("MMOVIMENTI") Then
                RemoveHandler dsShared.Tables("MOVIMENTI").ColumnChanging, AddressOf BeforeColUpdate_MOV
                RemoveHandler dsShared.Tables("MOVIMENTI").ColumnChanged, AddressOf AfterColUpdate_MOV

                RemoveHandler dsShared.Tables("GARANZIE").ColumnChanging, AddressOf BeforeColUpdate_GAR
                RemoveHandler dsShared.Tables("GARANZIE").ColumnChanged, AddressOf AfterColUpdate_GAR
            End If

            ' oCld fills MOVIMENTI and GARANZIE in dsShared. The handlers below index both tables
            ' by name, so both must exist whenever this returns True.
            b = oCld.CaricaMovimenti(strDittaCorrente, DataInizio, DataFine, dsShared, PDB_UsaDAADocumentoEmesso, PDB_UsaDAADocumentoRicevuto)

            If b Then
                ' The handlers are attached only after the fill, so they act only on later edits.
                ' The writes in RinumeraMovimenti, which runs next, already pass through them.
                AddHandler dsShared.Tables("MOVIMENTI").ColumnChanging, AddressOf BeforeColUpdate_MOV
                AddHandler dsShared.Tables("MOVIMENTI").ColumnChanged, AddressOf AfterColUpdate_MOV

                AddHandler dsShared.Tables("GARANZIE").ColumnChanging, AddressOf BeforeColUpdate_GAR
                AddHandler dsShared.Tables("GARANZIE").ColumnChanged, AddressOf AfterColUpdate_GAR

                RinumeraMovimenti()
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
            b = False
        End Try

        Return b

    End Function

    ''' <summary>
    ''' Sorts movements by shipment date, document type, series, number and line, and numbers them
    ''' within each date. Rows of type "G" get progressive 0 and do not advance the counter.
    ''' Example: on one date, rows of types S, G, S get 1, 0, 2, and the first row of the next date
    ''' starts again at 1.
    ''' </summary>
    Public Overridable Sub RinumeraMovimenti()

        Dim x As Integer = 0
        ' The sentinel date differs from any real shipment date, so the first row always resets
        ' the counter.
        Dim datapre As New Date(1900, 1, 1)

        If dsShared.Tables("MOVIMENTI") IsNot Nothing Then
            If NoRinumeraRighe = False Then
                For Each RigaMov As DataRow In dsShared.Tables("MOVIMENTI").Select("", "mm_dataspedizione, mm_tipodocumento, mm_hhserie, mm_hhnumdoc, mm_riga")

                    ' Every row gets the current register identifiers, overwriting whatever was
                    ' loaded.
                    RigaMov("mm_tiporegistro") = TipoRegistro
                    RigaMov("mm_codiceufficio") = CodiceUfficio
                    RigaMov("mm_annoprotocollo") = AnnoProtocollo
                    RigaMov("mm_numeroprotocollo") = NumeroProtocollo

                    If datapre <> NTSCDate(RigaMov("mm_dataspedizione")) Then
                        datapre = NTSCDate(RigaMov("mm_dataspedizione"))
                        x = 0
                    End If

                    If NTSCStr(RigaMov("mm_tipomovimentazione")) = "G" Then
                        RigaMov("mm_progressivorecord") = 0
                    Else
                        x += 1
                        RigaMov("mm_progressivorecord") = x
                    End If
                Next

                ' Accepting here keeps the renumbering from showing as pending edits, so a later
                ' RecordSalva sees only the user's own changes.
                dsShared.Tables("MOVIMENTI").AcceptChanges()
            End If

            ' Guarantees are recomputed from the movements even when renumbering is off, because
            ' they depend on the date order and the amounts.
            RicalcolaGaranzia()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds GARANZIE from scratch, one row per shipment date that has excise amounts. Rows of
    ''' document type ROR add to the released total (ma_svincolato) and raise the available amount.
    ''' Every other type adds to the committed total (ma_impegnato) and lowers it. Example:
    ''' GaranziaPrecedente 1000; on date D1, EAD 200, EAD 50 and ROR 30 give impegnato 250,
    ''' svincolato 30, disponibile 780; on D2, EAD 100 gives impegnato 100, disponibile 680.
    ''' </summary>
    Public Overridable Sub RicalcolaGaranzia()

        Dim datapre As New Date(1900, 1, 1)
        Dim nImporto As Decimal = 0
        Dim nImpegnatoRor As Decimal = 0
        Dim nImpegnatoCod As Decimal = 0
        Dim nImpegnatoEad As Decimal = 0
        Dim nSvincolato As Decimal = 0
        Dim disponibile As Decimal = GaranziaPrecedente

        Try
            ' Clearing first makes the result depend only on the movements, so manual edits to
            ' guarantee rows are lost on every rebuild.
            dsShared.Tables("GARANZIE").Clear()

            ' Only rows with a positive excise amount count, ordered by date and then progressive.
            ' If none qualify, GARANZIE stays empty.
            For Each RigaMov As DataRow In dsShared.Tables("MOVIMENTI").Select("mm_accisaerariale > 0", "mm_dataspedizione, mm_progressivorecord")
                ' The first qualifying row sets the current date, so no row is written before any
                ' amount has been added.
                If datapre = Date.Parse("01/01/1900") Then
                    datapre = NTSCDate(RigaMov("mm_dataspedizione"))
                End If

                ' A change of date writes out the previous date's totals before the current row is
                ' added. At that moment disponibile is still the balance at the end of the
                ' previous date.
                If NTSCDate(RigaMov("mm_dataspedizione")) <> datapre Then
                    If nImpegnatoRor <> 0 _
                        Or nImpegnatoCod <> 0 _
                        Or nImpegnatoEad <> 0 _
                        Or nSvincolato <> 0 Then

                        Dim Riga As DataRow = dsShared.Tables("GARANZIE").NewRow
                        Riga("ma_datagaranzia") = datapre
                        Riga("ma_tiporecord") = "F"
                        Riga("ma_tiporichiesta") = "I"
                        ' ma_accettato and ma_scaduto come from totals this method never
                        ' increases, so generated rows always carry 0 in them.
                        Riga("ma_tipogaranzia") = "C"
                        Riga("ma_impegnato") = nImpegnatoRor
                        Riga("ma_svincolato") = nImpegnatoCod
                        Riga("ma_accettato") = nImpegnatoEad
                        Riga("ma_scaduto") = nSvincolato
                        Riga("ma_disponibile") = disponibile

                        dsShared.Tables("GARANZIE").Rows.Add(Riga)
                    End If

                    nImpegnatoRor = 0
                    nImpegnatoCod = 0
                    nImpegnatoEad = 0
                    nSvincolato = 0

                    datapre = NTSCDate(RigaMov("mm_dataspedizione"))
                End If

                ' The amount is added only after a possible flush, so it counts toward its own
                ' date.
                nImporto = NTSCDec(RigaMov("mm_accisaerariale"))

                If NTSCStr(RigaMov("mm_tipodocumento")) = "ROR" Then
                    nImpegnatoCod += nImporto
                    disponibile += nImporto
                Else
                    nImpegnatoRor += nImporto
                    disponibile -= nImporto
                End If
            Next

            ' The last date is never followed by a change of date, so its totals are written here
            ' after the loop.
            If nImpegnatoRor <> 0 _
                Or nImpegnatoCod <> 0 _
                Or nImpegnatoEad <> 0 _
                Or nSvincolato <> 0 Then

                Dim Riga As DataRow = dsShared.Tables("GARANZIE").NewRow
                Riga("ma_datagaranzia") = datapre
                Riga("ma_tiporecord") = "F"
                Riga("ma_tiporichiesta") = "I"
                Riga("ma_tipogaranzia") = "C"
                Riga("ma_impegnato") = nImpegnatoRor
                Riga("ma_svincolato") = nImpegnatoCod
                Riga("ma_accettato") = nImpegnatoEad
                Riga("ma_scaduto") = nSvincolato
                Riga("ma_disponibile") = disponibile

                dsShared.Tables("GARANZIE").Rows.Add(Riga)
            End If
            ' Generated rows are accepted so that they look like loaded data rather than pending
            ' inserts.
            dsShared.Tables("GARANZIE").AcceptChanges()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Commits the edit of one grid row and re-derives numbering and guarantees. It returns True
    ''' for a negative index or an empty table, and False during unload or when the index is past
    ''' the end. Unchanged rows are accepted without renumbering. On an exception it reports through
    ''' GestErr and returns False.
    ''' </summary>
    Public Overridable Function RecordSalva(ByVal nRow As Integer, ByVal bDelete As Boolean, Optional ByRef dtrDeleted As DataRow = Nothing) As Boolean

        Dim nOperation As Integer

        Try

            If bInUnload Then
                RecordSalva = False
                Exit Function
            End If
            ' A negative index can come from an empty grid or a cleared selection, and is treated
            ' as nothing to save.
            If (nRow < 0 OrElse dsShared.Tables("MOVIMENTI").Rows.Count = 0) Then
                RecordSalva = True
                Exit Function
            End If

            If nRow >= dsShared.Tables("MOVIMENTI").Rows.Count Then
                RecordSalva = False
                Exit Function
            End If

            ' A delete always counts as a change. Otherwise only a row whose state is not
            ' Unchanged counts.
            If bDelete Then
                bHasChangesET = True
            Else
                If dsShared.Tables("MOVIMENTI").Rows(nRow).RowState <> DataRowState.Unchanged Then
                    bHasChangesET = True
                End If
            End If

            ' Accetto eventuali "delete" pendenti
            If nRow > dsShared.Tables("MOVIMENTI").Rows.Count Then
                RecordSalva = True
                Exit Function
            End If

            If bDelete = False Then
                Select Case dsShared.Tables("MOVIMENTI").Rows(nRow).RowState
                    Case DataRowState.Deleted
                    Case DataRowState.Unchanged
                        dsShared.Tables("MOVIMENTI").Rows(nRow).AcceptChanges()
                    Case Else
                        ' Nessuna azione
                End Select
            End If

            ' Aggiornamento esplicito di dtrHeader che gestisce gli eventi e quindi
            ' mantiene sincronizzati riga e dataTable interno: questi non si possono
            ' interrompere mai questi statement !!!!
            If Not bDelete Then
                If nRow >= 0 Then ' if per errore [ByVal nRow As Integer] = -1
                    ' The row state is captured before AcceptChanges, which resets it to
                    ' Unchanged. nOperation stays 0 for rows that were already Unchanged, and then
                    ' no renumbering follows.
                    If dsShared.Tables("MOVIMENTI").Rows(nRow).RowState = DataRowState.Added Then
                        nOperation = 1
                    End If
                    If dsShared.Tables("MOVIMENTI").Rows(nRow).RowState = DataRowState.Modified Then
                        nOperation = 2
                    End If
                    ' This accepts every table in the DataSet, not just this row, and the
                    ' renumbering that follows rebuilds GARANZIE and discards any guarantee edits.
                    dsShared.AcceptChanges()
                    If nOperation = 1 Then
                        RinumeraMovimenti()
                    End If
                    If nOperation = 2 Then
                        RinumeraMovimenti()
                    End If
                End If
            Else
                ' After a delete, accepting removes the deleted rows from the table before
                ' numbering and guarantees are recomputed.
                dsShared.AcceptChanges()
                RinumeraMovimenti()
            End If

            RecordSalva = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally

        End Try

    End Function

    ''' <summary>
    ''' nRow indexes the rows returned by the filter, not the table, so the caller must pass the
    ''' same filter its grid uses. Any failure, including a bad index or filter, returns False
    ''' without reporting.
    ''' </summary>
    Public Overridable Function RecordRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            dsShared.Tables("MOVIMENTI").Select(strFilter)(nRow).RejectChanges()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same flow as RecordSalva for GARANZIE, but nothing is recomputed after the commit, so a
    ''' saved guarantee edit stays until the next RinumeraMovimenti or RicalcolaGaranzia.
    ''' </summary>
    Public Overridable Function RecordSalvaGAR(ByVal nRow As Integer, ByVal bDelete As Boolean, Optional ByRef dtrDeleted As DataRow = Nothing) As Boolean

        Dim nOperation As Integer

        Try

            If bInUnload Then
                RecordSalvaGAR = False
                Exit Function
            End If
            If (nRow < 0 OrElse dsShared.Tables("GARANZIE").Rows.Count = 0) Then
                RecordSalvaGAR = True
                Exit Function
            End If

            If nRow >= dsShared.Tables("GARANZIE").Rows.Count Then
                RecordSalvaGAR = False
                Exit Function
            End If

            If bDelete Then
                bHasChangesET = True
            Else
                If dsShared.Tables("GARANZIE").Rows(nRow).RowState <> DataRowState.Unchanged Then
                    bHasChangesET = True
                End If
            End If

            ' Accetto eventuali "delete" pendenti
            If nRow > dsShared.Tables("GARANZIE").Rows.Count Then
                RecordSalvaGAR = True
                Exit Function
            End If

            If bDelete = False Then
                Select Case dsShared.Tables("GARANZIE").Rows(nRow).RowState
                    Case DataRowState.Deleted
                    Case DataRowState.Unchanged
                        dsShared.Tables("GARANZIE").Rows(nRow).AcceptChanges()
                    Case Else
                        ' Nessuna azione
                End Select
            End If

            ' Aggiornamento esplicito di dtrHeader che gestisce gli eventi e quindi
            ' mantiene sincronizzati riga e dataTable interno: questi non si possono
            ' interrompere mai questi statement !!!!
            If Not bDelete Then
                If nRow >= 0 Then ' if per errore [ByVal nRow As Integer] = -1
                    If dsShared.Tables("GARANZIE").Rows(nRow).RowState = DataRowState.Added Then
                        nOperation = 1
                    End If
                    If dsShared.Tables("GARANZIE").Rows(nRow).RowState = DataRowState.Modified Then
                        nOperation = 2
                    End If
                    ' Accepting the whole DataSet here also commits pending MOVIMENTI edits
                    ' without renumbering them.
                    dsShared.AcceptChanges()
                    If nOperation = 1 Then
                    End If
                    If nOperation = 2 Then
                    End If
                End If
            Else
                dsShared.AcceptChanges()
            End If

            RecordSalvaGAR = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Reverts one guarantee row picked from the filtered selection, with the same index rules and
    ''' silent False as RecordRipristina.
    ''' </summary>
    Public Overridable Function RecordRipristinaGAR(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            dsShared.Tables("GARANZIE").Select(strFilter)(nRow).RejectChanges()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Delegates the summary build to oCld, adding lIITT and the current company to the caller's
    ''' arguments.
    ''' </summary>
    Public Overridable Sub CreazioneTabellaRiepilogo(ByVal TipoStampa As String, ByVal Anno As Integer, ByVal ContoDa As Integer, ByVal ContoA As Integer, ByVal Qualita As String)

        oCld.EseguiElaborazione(lIITT, strDittaCorrente, TipoStampa, Anno, ContoDa, ContoA, Qualita)

    End Sub

    ''' <summary>
    ''' Loads the company's progressive number, balances, guarantee texts and deposit. The values
    ''' are taken only when exactly one row comes back; with no table, zero rows or several rows,
    ''' every field is reset to zero or empty.
    ''' </summary>
    Public Overridable Sub LeggiProgressiviCauzione()

        Dim dtt As DataTable = Nothing

        oCld.LeggiProgressiviCauzione(strDittaCorrente, dtt)

        If Not dtt Is Nothing AndAlso dtt.Rows.Count = 1 Then
            lProg = NTSCInt(dtt.Rows(0)("tb_progacc"))
            dSaldo = NTSCDec(dtt.Rows(0)("tb_saldo"))
            dSaldoPrecC = NTSCDec(dtt.Rows(0)("tb_saldoprecc"))
            dsaldoPrecS = NTSCDec(dtt.Rows(0)("tb_saldoprecs"))
            strGaranzia1 = NTSCStr(dtt.Rows(0)("tb_garanzia1"))
            strGaranzia2 = NTSCStr(dtt.Rows(0)("tb_garanzia2"))
            strGaranzia3 = NTSCStr(dtt.Rows(0)("tb_garanzia3"))
            dCauzione = NTSCDec(dtt.Rows(0)("tb_cauzione"))
        Else
            lProg = 0
            dSaldo = 0
            dSaldoPrecC = 0
            dsaldoPrecS = 0
            strGaranzia1 = ""
            strGaranzia2 = ""
            strGaranzia3 = ""
            dCauzione = 0
        End If

    End Sub

    ''' <summary>
    ''' Adds hectolitres to the slot with the same rate, or appends a new slot. Example: the calls
    ''' (10, 2), (12, 1), (10, 3) leave [(10, 5), (12, 1)]. ArrayAliquota must already be
    ''' dimensioned, which CreazioneMovimenti does before each document.
    ''' </summary>
    Public Overridable Sub Inserimento(ByVal dAliquota As Decimal, ByVal dHlitri As Decimal)

        Dim Ix As Integer
        Dim b As Boolean
        Dim appo As Integer

        ' An empty slot 0 is overwritten in place, so the first rate never adds a second slot.
        If ArrayAliquota(0).dHlitri = 0 Then
            b = False
            ArrayAliquota(0).dAliquota = dAliquota
            ArrayAliquota(0).dHlitri = dHlitri
        Else
            b = True
            ' Every slot is checked. A matching rate clears b, which stops the append below.
            For Ix = 0 To UBound(ArrayAliquota)
                If ArrayAliquota(Ix).dAliquota = dAliquota Then
                    ArrayAliquota(Ix).dHlitri = ArrayAliquota(Ix).dHlitri + dHlitri
                    b = False
                End If
            Next
        End If

        If b = True Then
            ' ReDim Preserve grows the array by one while keeping the existing slots.
            appo = UBound(ArrayAliquota) + 1
            ReDim Preserve ArrayAliquota(appo)
            ArrayAliquota(appo).dAliquota = dAliquota
            ArrayAliquota(appo).dHlitri = dHlitri
        End If

    End Sub

    ''' <summary>
    ''' Builds excise movements for the period from two sources. Documents found by LeggiDocumenti
    ''' lower dSaldo, and liberations found by LeggiLiberazioni raise it. Each source writes one
    ''' movement per rate per document through oCld.Inserimento. With Definitiva False, rows are
    ''' still inserted (flag "S" instead of "N") but the balances do not change and the progressives
    ''' are not stored. It returns True only when at least one movement was inserted.
    ''' </summary>
    Public Overridable Function CreazioneMovimenti(ByVal DataInizo As DateTime, ByVal DataFine As DateTime, ByVal Definitiva As Boolean) As Boolean

        Dim appo, appo1 As Integer
        Dim Alcool As Decimal
        Dim Stato, SiglaStato, CodCaus As String
        Dim dAliquota, CoeRes As Decimal
        Dim nProgDa As Integer
        Dim nProgA As Integer
        Dim dAccisa As Decimal
        Dim bEmesso As Boolean = False
        Dim dttRor As DataTable
        Dim dttLib As DataTable

        Try

            ' Operazioni da fare sempre prima di qualsiasi altra.
            oCld.PrimoAggiornamento(strDittaCorrente)

            ' 2) Lettura della Cauzione dalla TABHHDIBE ( dSaldoCauzione )
            dAccisa = dSaldo

            ' Il Numero di progressivo va adeguato ogni operazione
            nProgDa = lProg
            ' nProgDa marks where numbering started, for RinumeraAccise at the end. nProgA goes up
            ' by one for each movement inserted in either loop.
            nProgA = lProg

            ' 3) Lettura Tabella MOVHHDAA DI TUTTI i registri che contengono sull'associazione ROR tra rientri EAD e RCH il NR_ROR 
            ' Lettura Tabella TESMHDAA e Impiegate e scarichi prodotti finali o terze copie

            dttRor = Nothing
            ' dttRor is filled by oCld. If it comes back Nothing or empty, this loop is skipped.
            oCld.LeggiDocumenti(strDittaCorrente, DataInizo, DataFine, dttRor)
            If Not dttRor Is Nothing AndAlso dttRor.Rows.Count > 0 Then
                ' TIPORK è ROR oppure tipork è EAD o ROM con NUMROR diverso da zero 
                For Each dtr As DataRow In dttRor.Rows
                    Dim dttMov As DataTable = Nothing
                    oCld.LeggiMovimenti(strDittaCorrente, NTSCStr(dtr.Item("tm_tipork")), NTSCInt(dtr.Item("tm_anno")), NTSCStr(dtr.Item("tm_serie")), NTSCInt(dtr.Item("tm_numdoc")), dttMov)
                    '--------------------------------------------------------------------------------------------------------------------------
                    ' 4) Reperimento Aliquota da Attribuire al lotto trovato (Tabella TABHHDAA Campo [TB_SOGGETTO] tramite contocxreso)
                    ' Cerca Aliquota 
                    ReDim ArrayAliquota(0)
                    ArrayAliquota(0).dAliquota = 0
                    ArrayAliquota(0).dHlitri = 0
                    SiglaStato = "" : CodCaus = ""
                    ' Both outputs are cleared before each lookup, so values from a previous
                    ' document cannot leak into this one.
                    Stato = oCld.CercaStato(strDittaCorrente, NTSCInt(dtr.Item("tm_conto")), NTSCInt(dtr.Item("tm_coddest2")), SiglaStato)

                    ' Sgancia l'elenco degli articoli movimentati nella testa  !!!!!!!!!!!!!!!!!
                    appo = 0 ' rottura chiave su causale
                    For Each dtrc2 As DataRow In dttMov.Rows
                        Alcool = 0
                        ' A rate of -1 means the line has no applicable rate and is skipped.
                        ' Alcool is zeroed before each lookup, so a line whose alcohol stays 0
                        ' gives CoeRes 0 and adds nothing.
                        dAliquota = oCld.CercaAliquota(strDittaCorrente, Stato, NTSCStr(dtrc2("mm_codart")), NTSCDate(dtr("tm_datdoc")), Alcool, CodCaus)
                        If dAliquota <> -1 Then
                            ' Example: Alcool 40 and quantity 750 give 40*750/100 = 300, which is
                            ' added under the line's rate.
                            CoeRes = ((Alcool * NTSCDec(dtrc2.Item("mm_quant"))) / 100)
                            If CoeRes <> 0 Then
                                Inserimento(dAliquota, CoeRes)
                            End If
                        End If
                    Next

                    ' aGGIORNAMENTO CONTATORE
                    If ArrayAliquota(0).dHlitri <> 0 Then
                        ' array popolato 
                        appo1 = UBound(ArrayAliquota)
                        ' One movement is inserted per rate collected for this document, each with
                        ' the next progressive number.
                        appo = 0
                        Do While appo <= appo1
                            nProgA = nProgA + 1
                            If Definitiva = True Then
                                ' Example: 300 hectolitres at rate 10 lower dSaldo by 300*10/10 =
                                ' 300 and raise dsaldoPrecS by the same 300.
                                dSaldo -= ((ArrayAliquota(appo).dHlitri * ArrayAliquota(appo).dAliquota) / 10)
                                dsaldoPrecS += ((ArrayAliquota(appo).dHlitri * ArrayAliquota(appo).dAliquota) / 10)
                            End If

                            If Definitiva Then
                                ' The last argument is False for this document loop and True in
                                ' the liberation loop below.
                                oCld.Inserimento(strDittaCorrente, dtr, SiglaStato, CodCaus, ArrayAliquota(appo).dHlitri, ArrayAliquota(appo).dAliquota, "N", nProgA, False)
                            Else
                                oCld.Inserimento(strDittaCorrente, dtr, SiglaStato, CodCaus, ArrayAliquota(appo).dHlitri, ArrayAliquota(appo).dAliquota, "S", nProgA, False)
                            End If
                            bEmesso = True
                            appo += 1
                        Loop
                    End If
                    '--------------------------------------------------------------------------------------------------------------------------
                Next
            End If

            ' 5) Si prenda la Tabella MOVHHDAA in lettura con causale 065(==LIB) e nr_DAA in join con TESMHDAA
            ' Tabella TESMHDAA o Maschera Terze copie
            dttLib = Nothing
            ' Liberations go through the same per-line rate grouping as the documents above. Their
            ' lines raise dSaldo instead of lowering it, and in definitive mode each document is
            ' then marked through AggiornaAccisa.
            oCld.LeggiLiberazioni(strDittaCorrente, DataInizo, DataFine, dttLib)
            If Not dttLib Is Nothing AndAlso dttLib.Rows.Count > 0 Then
                For Each dtr As DataRow In dttLib.Rows
                    Dim dttMov As DataTable = Nothing
                    oCld.LeggiMovimenti(strDittaCorrente, NTSCStr(dtr.Item("tm_tipork")), NTSCInt(dtr.Item("tm_anno")), NTSCStr(dtr.Item("tm_serie")), NTSCInt(dtr.Item("tm_numdoc")), dttMov)

                    '--------------------------------------------------------------------------------------------------------------------------
                    ' 4) Reperimento Aliquota da Attribuire al lotto trovato (Tabella TABHHDAA Campo [TB_SOGGETTO] tramite contocxreso)
                    ' Cerca Aliquota 
                    ReDim ArrayAliquota(0)
                    ArrayAliquota(0).dAliquota = 0
                    ArrayAliquota(0).dHlitri = 0
                    SiglaStato = "" : CodCaus = ""
                    Stato = oCld.CercaStato(strDittaCorrente, NTSCInt(dtr.Item("tm_conto")), NTSCInt(dtr.Item("tm_coddest2")), SiglaStato)

                    ' Sgancia l'elenco degli articoli movimentati nella testa  !!!!!!!!!!!!!!!!!
                    appo = 0
                    For Each dtrc2 As DataRow In dttMov.Rows
                        Alcool = 0
                        dAliquota = oCld.CercaAliquota(strDittaCorrente, Stato, NTSCStr(dtrc2("mm_codart")), NTSCDate(dtr("tm_datdoc")), Alcool, CodCaus)
                        If dAliquota <> -1 Then
                            CoeRes = ((Alcool * NTSCDec(dtrc2.Item("mm_quant"))) / 100)
                            If CoeRes <> 0 Then
                                Inserimento(dAliquota, CoeRes)
                            End If
                        End If
                    Next

                    ' As in the block above, nothing is written when no hectolitres were collected.
                    appo1 = UBound(ArrayAliquota)
                    appo = 0
                    Do While appo <= appo1 And ArrayAliquota(0).dHlitri <> 0
                        nProgA = nProgA + 1

                        If Definitiva = True Then
                            dSaldo += ((ArrayAliquota(appo).dHlitri * ArrayAliquota(appo).dAliquota) / 10)
                            dsaldoPrecS += ((ArrayAliquota(appo).dHlitri * ArrayAliquota(appo).dAliquota) / 10)
                        End If

                        If Definitiva Then
                            oCld.Inserimento(strDittaCorrente, dtr, SiglaStato, CodCaus, ArrayAliquota(appo).dHlitri, ArrayAliquota(appo).dAliquota, "N", nProgA, True)
                        Else
                            oCld.Inserimento(strDittaCorrente, dtr, SiglaStato, CodCaus, ArrayAliquota(appo).dHlitri, ArrayAliquota(appo).dAliquota, "S", nProgA, True)
                        End If
                        bEmesso = True
                        appo += 1
                    Loop
                    '--------------------------------------------------------------------------------------------------------------------------

                    If Definitiva = True Then oCld.AggiornaAccisa(strDittaCorrente, NTSCStr(dtr("tb_codhhdaa"))) '  Uguagliare a tabhhdaa - anno - nr_sigillo la tabhhprevricsv - anno - sigillo_doc 

                Next
                ' In definitive mode the liberations of the period are updated once, after all
                ' their documents have been processed.
                If Definitiva = True Then oCld.AggiornaLiberazioni(strDittaCorrente, DataInizo, DataFine)

            End If

            '********************************************************************************************************************
            ' 6) Aggiornamento Ultimi progressivi di comodo
            If Definitiva And bEmesso Then
                ' Progressives and balances are stored only when the run is definitive and
                ' something was written, so a simulation leaves the stored counters as they were.
                oCld.AggiornaProgressivi(strDittaCorrente, DataInizo, DataFine, nProgA, dSaldo, dSaldoPrecC, dsaldoPrecS, dAccisa)
            End If

            ' Renumbering from nProgDa runs in both modes, including when nothing was inserted.
            oCld.RinumeraAccise(strDittaCorrente, nProgDa)

            CreazioneMovimenti = bEmesso

        Catch ex As Exception
            GestErr(ex, Me, "")
            CreazioneMovimenti = False
        End Try

    End Function

    ''' <summary>
    ''' Saves the loaded movements and guarantees through oCld. It needs both tables and at least
    ''' one movement; an empty guarantee table does not block the save. When there is nothing to
    ''' save, it raises a message event instead and returns False.
    ''' </summary>
    Public Overridable Function SalvaMovimenti(ByVal DataInizo As DateTime, ByVal DataFine As DateTime) As Boolean

        Dim b As Boolean = False

        Try
            If Not dsShared Is Nothing _
                AndAlso dsShared.Tables.Contains("MOVIMENTI") _
                AndAlso dsShared.Tables.Contains("GARANZIE") _
                AndAlso dsShared.Tables("MOVIMENTI").Rows.Count > 0 Then

                ' Every row gets the same fixed value in its file-name column, and the table is
                ' then accepted so that these writes are not pending edits.
                For Each RigaMov As DataRow In dsShared.Tables("MOVIMENTI").Rows
                    RigaMov("mm_nomefile") = "XXXX"
                Next

                dsShared.Tables("MOVIMENTI").AcceptChanges()

                For Each RigaGar As DataRow In dsShared.Tables("GARANZIE").Rows
                    RigaGar("ma_nomefile") = "XXXX"
                Next

                dsShared.Tables("GARANZIE").AcceptChanges()

                ' The whole shared DataSet goes to oCld with the same two DAA flags used when
                ' loading.
                b = oCld.SalvaMovimenti(strDittaCorrente, DataInizo, DataFine, dsShared, lIITT, PDB_UsaDAADocumentoEmesso, PDB_UsaDAADocumentoRicevuto)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", "Non ci sono movimenti da elaborare."))
            End If

        Catch ex As Exception
            b = False
            GestErr(ex, Me, "")
        End Try

        Return b

    End Function

    ''' <summary>
    ''' Stores the available amount of the last guarantee row as the company's previous balance in
    ''' the row with tb_coddibe = 1 of TABHHDIBE. RicalcolaGaranzia adds rows in date order, so
    ''' after a rebuild this is the closing balance of the latest date; for rows with 780 then 680,
    ''' 680 is written. If the table is missing or empty, nothing is written and the result is
    ''' False.
    ''' </summary>
    Public Overridable Function SalvaCauzioneAttuale() As Boolean

        Dim b As Boolean = False
        Dim cauzione As Decimal = 0

        Try
            If dsShared.Tables.Contains("GARANZIE") _
                AndAlso dsShared.Tables("GARANZIE").Rows.Count > 0 Then
                cauzione = NTSCDec(dsShared.Tables("GARANZIE").Rows(dsShared.Tables("GARANZIE").Rows.Count - 1)("ma_disponibile"))

                ' The amount and the company code are formatted through CDblSQL and CStrSQL before
                ' they go into the SQL text.
                oCld.Execute(String.Format("UPDATE TABHHDIBE SET tb_saldoprec = {0} WHERE tb_coddibe = 1 AND codditt = {1}", _
                                               CDblSQL(cauzione), _
                                               CStrSQL(strDittaCorrente)), CLE__APP.DBTIPO.DBAZI, Nothing)

                b = True
            End If

        Catch ex As Exception
            b = False
            GestErr(ex, Me, "")
        End Try

        Return b
    End Function

    ''' <summary>
    ''' Writes the service reply into a log, one entry per line. A line containing "Progressivo
    ''' record:" that splits into exactly four comma-separated parts gets an explanation appended
    ''' and is written with the possible-warning flag set. Every other non-empty line is logged as
    ''' it is. If LogStart returns False, nothing is logged.
    ''' </summary>
    Public Overridable Sub ElaboraEsito(ByVal MessaggioRitorno As String)

        Dim PossibileAvviso As Boolean

        Try
            PossibileAvviso = False
            If LogStart("BN15RACC", oApp.Tr(Me, 130367803161777330, "Registro telematico accise") & vbNewLine) Then
                If Not String.IsNullOrWhiteSpace(MessaggioRitorno) Then
                    For Each linea As String In MessaggioRitorno.Split(vbNewLine)
                        PossibileAvviso = False
                        ' The code reads only the text after the colon of each part. For
                        ' "Progressivo record: 5,T: C,F: 11,E: 18" it appends " -> Movimento: 4
                        ' Campo: Codice prodotto Errore: (Scarto) Codice prodotto errato".
                        If linea.Contains("Progressivo record:") Then
                            Dim campi As String() = linea.Split(","c)
                            If campi.Length = 4 Then
                                linea = linea & " -> "
                                ' A record type containing ": C" is labelled as a movement; any
                                ' other type is labelled as a guarantee.
                                If campi(1).Contains(": C") Then
                                    linea = linea & "Movimento: "
                                Else
                                    linea = linea & "Garanzia: "
                                End If
                                If IsNumeric(campi(0).Split(":"c)(1)) Then
                                    ' The progressive number from the reply is shown minus one, so
                                    ' 5 becomes 4.
                                    linea = linea & CInt(campi(0).Split(":"c)(1)) - 1 & " "
                                End If
                                If IsNumeric(campi(2).Split(":"c)(1)) Then
                                    linea = linea & "Campo: "
                                    If campi(1).Contains(": C") Then
                                        ' Field numbers for a movement record (": C") go through
                                        ' this table, and those for a guarantee record (": F")
                                        ' through the one below. A number missing from the table,
                                        ' or any other record type, adds only "Campo: ".
                                        Select Case CInt(campi(2).Split(":"c)(1))
                                            Case 1 : linea = linea & "Valore fisso ALCOAV"
                                            Case 2 : linea = linea & "Codice accisa del soggetto obbligato"
                                            Case 3 : linea = linea & "Data della movimentazione o del rientro della terza copia"
                                            Case 4 : linea = linea & "Tipo record"
                                            Case 5 : linea = linea & "Tipo richiesta"
                                            Case 6 : linea = linea & "Identificativo registro: Tipo registro"
                                            Case 7 : linea = linea & "Identificativo registro: Codice Ufficio"
                                            Case 8 : linea = linea & "Identificativo registro: Anno protocollo"
                                            Case 9 : linea = linea & "Identificativo registro: Numero protocollo"
                                            Case 10 : linea = linea & "Identificativo registro: Numero progressivo record"
                                            Case 11 : linea = linea & "Codice prodotto"
                                            Case 12 : linea = linea & "Quantità In chilogrammi"
                                            Case 13 : linea = linea & "Quantità In litri anidri"
                                            Case 14 : linea = linea & "Quantità In litri idrati"
                                            Case 15 : linea = linea & "Campo obbligatoriamente assente"
                                            Case 16 : linea = linea & "Campo obbligatoriamente assente"
                                            Case 17 : linea = linea & "Campo obbligatoriamente assente"
                                            Case 18 : linea = linea & "Grado alcolico"
                                            Case 19 : linea = linea & "Tipo stoccaggio"
                                            Case 20 : linea = linea & "Volume nominale confezioni"
                                            Case 21 : linea = linea & "Numero delle confezioni"
                                            Case 22 : linea = linea & "Tipo documento"
                                            Case 23 : linea = linea & "Numero documento"
                                            Case 24 : linea = linea & "Data emissione documento/convalida"
                                            Case 25 : linea = linea & "Campo obbligatoriamente assente"
                                            Case 26 : linea = linea & "Provenienza / destinazione della merce (sigla paese comunitario)"
                                            Case 27 : linea = linea & "Mittente / Destinatario del prodotto."
                                            Case 28 : linea = linea & "Tipo movimentazione"
                                            Case 29 : linea = linea & "Causale di movimentazione"
                                            Case 30 : linea = linea & "Valore fisso 002 (accisa sospesa)"
                                            Case 31 : linea = linea & "Campo obbligatoriamente assente"
                                            Case 32 : linea = linea & "Note"
                                            Case 33 : linea = linea & "Numero progressivo DAA per l'ARC di riferimento"
                                            Case 34 : linea = linea & "Numero identificativo locale del Draft DAA"
                                            Case 35 : linea = linea & "Progressivo dettagli del DAA univoco"
                                        End Select
                                    End If
                                    If campi(1).Contains(": F") Then
                                        Select Case CInt(campi(2).Split(":"c)(1))
                                            Case 1 : linea = linea & "Valore fisso ALCOAV"
                                            Case 2 : linea = linea & "Codice accisa del soggetto obbligato"
                                            Case 3 : linea = linea & "Data della movimentazione o del rientro della terza copia"
                                            Case 4 : linea = linea & "Tipo record"
                                            Case 5 : linea = linea & "Tipo richiesta"
                                            Case 6 : linea = linea & "Valore fisso 'C' (Cauzione)"
                                            Case 7 : linea = linea & "Importo complessivamente impegnato per le spedizioni"
                                            Case 8 : linea = linea & "Importo complessivamente svincolato per il rientro delle terze copie"
                                            Case 9 : linea = linea & "Importo complessivo nuovi provvedimenti accettati "
                                            Case 10 : linea = linea & "Importo complessivo provvedimenti scaduti"
                                            Case 11 : linea = linea & "Importo complessivo disponibile"
                                            Case 12 : linea = linea & "Codice fiscale del co-garante"
                                            Case 13 : linea = linea & "Note"
                                        End Select
                                    End If
                                    linea = linea & " "
                                End If
                                ' The error code is turned into text by TraduceErrore, which
                                ' returns an empty string for codes it does not list.
                                If IsNumeric(campi(3).Split(":"c)(1)) Then
                                    linea = linea & "Errore: "
                                    linea = linea & TraduceErrore(CInt(campi(3).Split(":"c)(1)))
                                End If
                                PossibileAvviso = True
                            End If
                        End If
                        If Not String.IsNullOrEmpty(linea) Then
                            Me.LogWrite(linea, PossibileAvviso)
                        End If
                    Next
                End If
                Me.LogStop()
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Maps an error code from the service to its description. Texts starting with "(Scarto)" mark
    ''' a rejected record and texts starting with "(Segnalazione)" a warning. Codes without a case,
    ''' such as 60 or 69, give an empty string.
    ''' </summary>
    Public Overridable Function TraduceErrore(ByVal nErrore As Integer) As String

        Dim sTraduzione As String = ""

        Select Case nErrore
            Case 1 : sTraduzione = "(Scarto) Rappresentazione del campo errata"
            Case 2 : sTraduzione = "(Scarto) Campo obbligatorio assente"
            Case 3 : sTraduzione = "(Scarto) Valore del campo errato"
            Case 4 : sTraduzione = "(Scarto) Record DATI DI CONTROLLO assente"
            Case 5 : sTraduzione = "(Scarto) Record DATI DI CONTROLLO duplicato"
            Case 6 : sTraduzione = "(Scarto) Codice accisa non censito o non utilizzabile"
            Case 7 : sTraduzione = "(Segnalazione) Codice fiscale o Partita IVA non associato al codice accisa"
            Case 8 : sTraduzione = "(Scarto) Piu' di un codice accisa presente nel file"
            Case 9 : sTraduzione = "(Scarto) Numero del protocollo errato"
            Case 10 : sTraduzione = "(Segnalazione) Identificativo del registro non rilasciato "
            Case 11 : sTraduzione = "(Segnalazione) Registro associato ad altro codice accisa"
            Case 12 : sTraduzione = "(Scarto) Presenza del campo non consentita"
            Case 13 : sTraduzione = "(Scarto) Record duplicato nel file"
            Case 14 : sTraduzione = "(Scarto) Dati periodici gia' presentati per la data di riferimento"
            Case 15 : sTraduzione = "(Scarto) Riga registro di carico/scarico gia' presente"
            Case 16 : sTraduzione = "(Scarto) Riga registro di carico/scarico gia' annullata"
            Case 17 : sTraduzione = "(Scarto) Riga registro di carico/scarico da annullare non presente"
            Case 18 : sTraduzione = "(Scarto) Codice prodotto errato"
            Case 19 : sTraduzione = "(Scarto) Data non consentita"
            Case 20 : sTraduzione = "(Scarto) Riga giacenza contabile gia' presente"
            Case 21 : sTraduzione = "(Scarto) Riga giacenza contabile gia' annullata"
            Case 22 : sTraduzione = "(Scarto) Riga giacenza contabile da annullare non presente"
            Case 23 : sTraduzione = "(Scarto) Mosto ottenuto In litri: lettura finale inferiore alla lettura iniziale"
            Case 24 : sTraduzione = "(Scarto) Codice prodotto equivalente non consentito"
            Case 25 : sTraduzione = "(Scarto) Tipo documento errato"
            Case 26 : sTraduzione = "(Scarto) Numero documento duplicato"
            Case 27 : sTraduzione = "(Scarto) Numero record dichiarato diverso da numero record presenti nel file"
            Case 28 : sTraduzione = "(Scarto) Non esiste il DAA cumulativo o il DAS collettivo"
            Case 29 : sTraduzione = "(Segnalazione) Importo disponibile dichiarato non verificabile"
            Case 30 : sTraduzione = "(Scarto) Riga garanzia gia' presente"
            Case 31 : sTraduzione = "(Scarto) Riga garanzia gia' annullata"
            Case 32 : sTraduzione = "(Scarto) Riga garanzia da annullare non presente"
            Case 33 : sTraduzione = "(Segnalazione) Importo disponibile dichiarato errato"
            Case 34 : sTraduzione = "(Scarto) Dati di riepilogo gia' presenti per il periodo di riferimento"
            Case 35 : sTraduzione = "(Scarto) Dati di riepilogo gia' annullati "
            Case 36 : sTraduzione = "(Scarto) Dati di riepilogo da annullare non presenti"
            Case 37 : sTraduzione = "(Scarto) Provvedimento non rilasciato"
            Case 38 : sTraduzione = "(Scarto) Provvedimento associato ad altro codice accisa"
            Case 39 : sTraduzione = "(Scarto) Provvedimento imputato ad altro capitolo/conto"
            Case 40 : sTraduzione = "(Scarto) Provvedimento emesso per importo diverso da importo dichiarato"
            Case 41 : sTraduzione = "(Scarto) Dati non richiesti per il mese di dicembre"
            Case 42 : sTraduzione = "(Segnalazione) Importo non congruente con dati giornalieri/crediti e riaccrediti"
            Case 43 : sTraduzione = "(Segnalazione) Totale importo non congruente con i dati riepilogativi corrispondenti"
            Case 44 : sTraduzione = "(Scarto) Causale non congruente con tipo movimentazione"
            Case 45 : sTraduzione = "(Segnalazione) Codice ufficio non di competenza del codice accisa"
            Case 46 : sTraduzione = "(Scarto) Causale non congruente con settore d'imposta"
            Case 47 : sTraduzione = "(Scarto) Causale non congruente con tipo documento"
            Case 48 : sTraduzione = "(Scarto) Codice prodotto non congruente con l'identificativo del registro"
            Case 49 : sTraduzione = "(Scarto) Codice fiscale o Partita IVA non associato al codice utente autorizzato"
            Case 50 : sTraduzione = "(Segnalazione) Registro non rilasciato telematicamente o annullato"

            Case 51 : sTraduzione = "(Scarto) L'importo scontato alla data eccede l'importo complessivo disponibile"
            Case 52 : sTraduzione = "(Scarto) Codice fiscale errato"
            Case 53 : sTraduzione = "(Scarto) Codice fiscale inesistente"
            Case 54 : sTraduzione = "(Scarto) Dati del ravvedimento gia' presenti per il periodo di riferimento indicato"
            Case 55 : sTraduzione = "(Scarto) Dati del ravvedimento gia' annullati "
            Case 56 : sTraduzione = "(Scarto) Dati del ravvedimento da annullare non presenti"
            Case 57 : sTraduzione = "(Segnalazione) Codice Destinatario/Proprietario non censito"
            Case 58 : sTraduzione = "(Scarto) Non risultano movimentazioni corrispondenti al documento indicato "
            Case 59 : sTraduzione = "(Segnalazione) Il registro non si riferisce al prodotto movimentato "
            Case 61 : sTraduzione = "(Scarto) Importo  interessi dovuti non congruente con gli altri dati del ravvedimento"
            Case 62 : sTraduzione = "(Segnalazione) Importo  interessi dovuti non verificabile"
            Case 63 : sTraduzione = "(Scarto) Richiesta non accolta a causa di attivita di accertamento In corso"
            Case 64 : sTraduzione = "(Scarto) Incongruenza tra Tipo documento e Tipo movimentazione"
            Case 65 : sTraduzione = "(Scarto) Codice posizione fiscale non consentito ai destinatari per il tipo documento"
            Case 66 : sTraduzione = "(Scarto) Non risulta indicata alcuna quantita"
            Case 67 : sTraduzione = "(Segnalazione) Codice fiscale o Partita IVA momentaneamente non verificabile"
            Case 68 : sTraduzione = "(Segnalazione) Codice Paese Comunitario non consentito"
            Case 70 : sTraduzione = "(Scarto) Causale non valida alla data di riferimento della movimentazione "
            Case 71 : sTraduzione = "(Scarto) Richiesta di cancellazione di dati giornalieri pervenuta oltre la data consentita"
            Case 72 : sTraduzione = "(Scarto) Non risultano dati giornalieri da cancellare per la data richiesta"
            Case 73 : sTraduzione = "(Scarto) Non risulta comunicata alcuna giacenza contabile per il registro"
            Case 74 : sTraduzione = "(Scarto) Non risultano presenti nel file richieste di rettifica anche per cali e/o eccedenze comunicati successivamente"
            Case 75 : sTraduzione = "(Scarto) I dati della giacenza non concidono con quanto dichiarato (solo per ALCOPP, ALCOAR, ALCODC)"
            Case 76 : sTraduzione = "(Scarto) Non e' possibile cancellare la prima giacenza a fine giornata del registro"
            Case 77 : sTraduzione = "(Scarto) Periodo non consentito"
            Case 78 : sTraduzione = "(Segnalazione) I dati della giacenza non concidono con quanto dichiarato (solo per ALCODA)"
            Case 80 : sTraduzione = "(Scarto) Codice prodotto non valido alla data di riferimento della movimentazione "
            Case 81 : sTraduzione = "(Scarto) Codice prodotto non congruente con il Tipo registro/Tipo flusso "
            Case 85 : sTraduzione = "(Scarto) Codice accisa/ditta cessato alla data/periodo di riferimento indicato"
            Case 86 : sTraduzione = "(Scarto) Codice posizione fiscale non consentito per il tipo movimentazione"
            Case 87 : sTraduzione = "(Scarto) Numero documento non presente In base dati"
            Case 88 : sTraduzione = "(Scarto) Codice prodotto non valido per il registro telematico alla data della movimentazione"
            Case 89 : sTraduzione = "(Segnalazione) Codice prodotto non presente nei dati impianto della ditta"
            Case 90 : sTraduzione = "(Scarto) Dato incongruente con il DAA Telematico "
            Case 91 : sTraduzione = "(Scarto) Rappresentazione del campo errata  - errore generale"
            Case 92 : sTraduzione = "(Scarto) Campo obbligatorio assente - errore generale"
            Case 93 : sTraduzione = "(Scarto) Valore del campo errato - errore generale"
            Case 94 : sTraduzione = "(Scarto) Tipo record non previsto - errore generale"
            Case 95 : sTraduzione = "(Scarto) Richiesta di cancellazione di dati giornalieri non consentita per il tipo di operatore"
            Case 96 : sTraduzione = "(Scarto) Non sono presenti dati riferiti al Codice accisa/ditta indicato"
            Case 97 : sTraduzione = "(Segnalazione) Dato incongruente con il DAA Telematico "
            Case 98 : sTraduzione = "(Scarto) Documento non di competenza dell'operatore "
            Case 99 : sTraduzione = "(Segnalazione) Valore del campo non corrispondente alla lettura finale della precedente operazione contabilizzata"
            Case 100 : sTraduzione = "(Segnalazione) Quantità non congruente con le quantità indicate  nelle letture e/o con  il coefficiente di resa"
            Case 101 : sTraduzione = "(Scarto) Nota di ricevimento non presente In base dati"
            Case 102 : sTraduzione = "(Scarto) Data non corrispondente alla data del documento di presa In carico prima dell'appuramento (NUL)"

            Case 114 : sTraduzione = "(Scarto) Registro non più utilizzabile"

            Case 120 : sTraduzione = "(Scarto) Soggetto non censito o revocato In Contrassegni di Stato"
            Case 121 : sTraduzione = "(Scarto) Il soggetto non può comunicare movimentazioni di Contrassegni di Stato nella data di riferimento indicata"
            Case 122 : sTraduzione = "(Scarto) Causale non utilizzabile oltre il limite temporale consentito"
            Case 123 : sTraduzione = "(Scarto) Alla data indicata non è stata comunicata alcuna giacenza iniziale"
            Case 124 : sTraduzione = "(Scarto) Il soggetto non risulta disporre di alcuna giacenza iniziale nella data indicata"
            Case 125 : sTraduzione = "(Scarto) Il soggetto non è autorizzato a  inviare telematicamente i dati relativi ai contrassegni di Stato"
            Case 126 : sTraduzione = "(Scarto) Causale non consentita se i contrassegni non risultano nella giacenza iniziale"
            Case 127 : sTraduzione = "(Scarto) Data non consentita per presenza di comunicazioni di scarico acquisite da Ufficio"
            Case 128 : sTraduzione = "(Scarto) Dato non risultante nella disponibilità del soggetto"
            Case 129 : sTraduzione = "(Scarto) Dato non riscontrato nei Buoni di scarico validati da Ufficio"
            Case 130 : sTraduzione = "(Scarto) Quantità non disponibile"
            Case 131 : sTraduzione = "(Scarto) Superata la quantità riscontrata nei Buoni di scarico validati da Ufficio"
            Case 132 : sTraduzione = "(Scarto) I contrassegni da scaricare non risultano presenti nel Registro"
            Case 133 : sTraduzione = "(Scarto) Causale non consentita In assenza dello scarico corrispondente"
            Case 134 : sTraduzione = "(Scarto) Cancellazione di carico non ammessa In presenza di scarichi relativi allo stesso lotto"

            Case 138 : sTraduzione = "(Scarto) Non è stata indicata la data di inizio validità della sezione/giacenza del registro telematico "
            Case 139 : sTraduzione = "(Scarto) Data non congruente con la data di inizio validità della sezione/giacenza del registro telematico"
            Case 140 : sTraduzione = "(Scarto) Valore non congruente con la giacenza a cui si riferisce la movimentazione"
            Case 141 : sTraduzione = "(Scarto) Codice prodotto non congruente con l'identificativo giacenza indicato"
            Case 142 : sTraduzione = "(Scarto) Codice prodotto non associato all'identificativo giacenza alla data della movimentazione indicata"
            Case 143 : sTraduzione = "(Scarto) Valore non consentito per giornate diverse dalla giornata iniziale"
            Case 144 : sTraduzione = "(Scarto) Non risultano comunicati i quantitativi iniziali della giacenza contabile cui si riferisce il record"
            Case 145 : sTraduzione = "(Scarto) Identificativo giacenza non associato al registro telematico"
            Case 146 : sTraduzione = "(Scarto) Non e' possibile cancellare la giacenza di verifica\inventario"
            Case 147 : sTraduzione = "(Scarto) Rimanenza iniziale già acquisita"
            Case 148 : sTraduzione = "(Scarto) Non è consentito l'invio di movimentazioni non riferite al registro telematico"
            Case 149 : sTraduzione = "(Scarto) Tipo richiesta non consentito In assenza di comunicazioni di inizio verifica/inventario"
            Case 150 : sTraduzione = "(Scarto) Tipo richiesta non consentito In periodi non oggetto di verifica/inventario"
            Case 151 : sTraduzione = "(Scarto) Comunicazione di inizio verifica/inventario già presente"
            Case 152 : sTraduzione = "(Scarto) Tipo richiesta non consentito per record precedenti la comunicazione di verifica/inventario"
            Case 153 : sTraduzione = "(Scarto) La data della giacenza iniziale non può essere antecedente alla data di inizio validità della sezione/giacenza del registro telematico"
            Case 154 : sTraduzione = "(Scarto) Cancellazione non consentita per il tipo di record indicato."
            Case 155 : sTraduzione = "(Scarto) Codice prodotto non presente nei dati impianto della ditta alla data della movimentazione indicata"
            Case 156 : sTraduzione = "(Scarto) Non è consentito l'invio delle giacenze iniziali o giornaliere riferite al registro telematico"

        End Select

        Return sTraduzione

    End Function

#End Region

#Region " Gestione Dataset MOVIMENTI "

    ''' <summary>
    ''' ColumnChanging handler for MOVIMENTI. A write that does not change the value is flagged so
    ''' the after-handler skips it. A row with an empty company code gets its defaults first. The
    ''' cell is then checked, and any public method named BeforeColUpdate_MOV_ followed by the
    ''' lowercase column name is called; for example, mm_codart reaches
    ''' BeforeColUpdate_MOV_mm_codart, which can change e.ProposedValue.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_MOV(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim strName As String = ""

        Try
            If bInUnload Then Exit Sub
            If bNonValidare Then Exit Sub

            ' strPrevCelValue is overwritten, not added to, so it holds the marker of the most
            ' recent unchanged column only, in the form "COLUMN;".
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            ' An empty company code identifies a row that has not yet received its defaults.
            If NTSCStr(e.Row("codditt")) = "" Then
                MOVOnAddNewRow(sender, e)
            End If
            If CheckCellaShort(e, strName) = False Then
                Throw New NTSException(strName)
            End If

            ' Invoca subroutine specifica, se presente
            Dim strSubName As String = "BeforeColUpdate_MOV_" & e.Column.ColumnName.ToLower
            ' GetMethod by name finds only public methods, so a per-column rule must be Public and
            ' must take (sender, e). Its return value is ignored.
            Dim mi As MethodInfo = Me.GetType().GetMethod(strSubName)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Normalises and validates an article code before it is stored. The code is upper-cased and
    ''' trailing spaces are removed. The article must exist, must not be blocked, and its option
    ''' type must be blank or "O". On any failure e.ProposedValue goes back to the row's current
    ''' code, so the cell keeps its old value.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_MOV_mm_codart(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean

        Dim strOut As String = ""
        Dim nOrigine As Integer = 0
        Try

            If e.ProposedValue.ToString <> e.ProposedValue.ToString.ToUpper Then
                e.ProposedValue = e.ProposedValue.ToString.ToUpper
            End If

            If e.ProposedValue.ToString.Trim <> "" Then
                ' Trim is already known to be non-blank here, so the string has at least one
                ' character and the substring index is valid.
                If NTSCStr(e.ProposedValue).Substring(NTSCStr(e.ProposedValue).Length - 1) = " " Then
                    e.ProposedValue = NTSCStr(e.ProposedValue).TrimEnd
                End If
            End If

            strOldArt = NTSCStr(e.Row("mm_codart"))

            ' Clearing the cache makes GetMemDttArti read the database again for this code instead
            ' of reusing an earlier row.
            dttArti.Clear()
            strOut = NTSCStr(e.ProposedValue)
            ' On success dttArti holds the article in row 0, which the next checks and
            ' AfterColUpdate_MOV_mm_codart read.
            If BeforeColUpdateCodart_TrovaArticolo(strOut, nOrigine) = False Then
                e.ProposedValue = e.Row("mm_codart")
                Return False
            Else
                If strOut <> NTSCStr(e.ProposedValue) Then
                    e.ProposedValue = strOut
                End If

                ' Articolo bloccato ?
                If dttArti.Rows(0)("ar_blocco").ToString = "S" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222092968750, "Impossibile movimentare articoli bloccati ") & "(" & NTSCStr(e.ProposedValue) & ")"))
                    e.ProposedValue = e.Row("mm_codart")
                    Return False
                End If

                ' Articolo non reale ?

                If dttArti.Rows(0)("ar_tipoopz").ToString <> " " Then
                    If dttArti.Rows(0)("ar_tipoopz").ToString <> "O" Then
                        e.ProposedValue = e.Row("mm_codart")
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222093125000, "Impossibile movimentare articoli non reali")))
                        Return False
                    End If
                End If

                Return True
            End If

        Catch ex As Exception
            If e.Column.ColumnName = "mm_codart" Then
                e.ProposedValue = "D"
            End If
            GestErr(ex, Me, "")
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Convenience overload: the origin starts at 0 and its returned value is discarded.
    ''' </summary>
    Public Overridable Function BeforeColUpdateCodart_TrovaArticolo(ByRef strIn As String) As Boolean

        Try
            Return BeforeColUpdateCodart_TrovaArticolo(strIn, 0)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Checks that an article exists and loads it into dttArti. A custom function registered for
    ''' this method is tried first; if it handles the call, its updated arguments and result are
    ''' returned instead. A blank code or an unknown article clears strIn, raises a message and
    ''' returns False.
    ''' </summary>
    Public Overridable Function BeforeColUpdateCodart_TrovaArticolo(ByRef strIn As String, ByRef nOrigine As Integer) As Boolean

        Dim strOrig As String = ""

        Try

            Dim _Retval As Object = Nothing
            Dim _Params As New ArrayList(New Object() {strIn, nOrigine})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), _Params, _Retval) Then
                strIn = NTSCStr(_Params(0))
                nOrigine = NTSCInt(_Params(1))
                Return CBool(_Retval)
            End If

            '******************************************************************************************************************
            ' Inizio Traccia del contenuto della variabile e setta il default dell'origine 0 da visualizzazione elenco
            '******************************************************************************************************************
            strOrig = strIn
            nOrigine = 0

            ' With Or, the lookup runs even when the code is blank, and either condition alone
            ' rejects the code.
            If GetMemDttArti(strIn).Rows.Count = 0 _
                Or strOrig.Trim = "" Then
                strIn = ""
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222092812500, "Codice Articolo inserito non presente in archivio")))
                Return False
            End If
            Return True

            '******************************************************************************************************************

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Returns dttArti, reloading it when it is missing, empty, or cached for a different code; the
    ''' comparison ignores case. Example: with "ABC" cached, asking for "abc" reuses the cache,
    ''' while asking for "XYZ" clears it and reads the database. A blank code returns whatever is
    ''' cached.
    ''' </summary>
    Public Overridable Function GetMemDttArti(ByVal strCodart As String) As DataTable

        Dim strMsg As String = ""

        Try
            If dttArti Is Nothing Then
                oCld.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", strMsg, dttArti, "", "", "")
                Return dttArti
            End If
            If dttArti.Rows.Count = 0 Then
                oCld.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", strMsg, dttArti, "", "", "")
                Return dttArti
            End If
            If dttArti.Rows(0)("ar_codart").ToString.ToUpper <> strCodart.ToUpper And strCodart.Trim <> "" Then
                dttArti.Clear()
                oCld.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", strMsg, dttArti, "", "", "")
                Return dttArti
            End If
            Return dttArti

        Catch ex As Exception
            GestErr(ex, Me, "")
            Return Nothing
        Finally

        End Try

    End Function

    ''' <summary>
    ''' ColumnChanged handler for MOVIMENTI. A column flagged as unchanged by the before-handler has
    ''' its marker removed and is otherwise ignored. Any real change sets bHasChangesET, notifies
    ''' the grid with "table§column", ends the edit and calls any public method named
    ''' AfterColUpdate_MOV_ followed by the lowercase column name.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_MOV(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Try
            If bInUnload Then Exit Sub
            If bNonValidare Then Exit Sub

            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Only the first occurrence of the marker is removed, leaving any other markers in
                ' place.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            Else
                bHasChangesET = True
            End If

            ' Grid Reflection
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            ' Event Driver
            e.Row.EndEdit()
            e.Row.EndEdit()


            ' Invoca subroutine specifica, se presente
            Dim strSubName As String = "AfterColUpdate_MOV_" & e.Column.ColumnName.ToLower
            Dim mi As MethodInfo = Me.GetType().GetMethod(strSubName)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the article's product codes, alcohol grade and packaging from row 0 of dttArti into
    ''' the movement row. Example: ar_conver 9, ar_qtacon2 12 and a unit in the list give a package
    ''' volume of 9/12 = 0.75. These writes go back through the column handlers for each target
    ''' column.
    ''' </summary>
    Public Overridable Function AfterColUpdate_MOV_mm_codart(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean

        Try
            e.Row("mm_prodotto_cpa") = dttArti.Rows(0)("ar_hhcpa")
            ' Dots are removed from the nomenclature code, so "2208.30" is stored as "220830".
            e.Row("mm_prodotto_nc") = NTSCStr(dttArti.Rows(0)("ar_codnomc")).Replace(".", "")
            e.Row("mm_prodotto_taric") = dttArti.Rows(0)("ar_hhtaric")
            e.Row("mm_prodotto_cadd") = dttArti.Rows(0)("ar_hhcadd")
            e.Row("mm_gradoalcolico") = dttArti.Rows(0)("ar_hhgradalc")
            ' Physical state "1" is stored as storage type "S" with no package volume; every other
            ' state gets "N" and a volume.
            If NTSCStr(dttArti.Rows(0)("ar_hhcodstatofisico")) = "1" Then
                e.Row("mm_tipostoccaggio") = "S"
            Else
                e.Row("mm_tipostoccaggio") = "N"
                e.Row("mm_volumeconfezioni") = NTSCDec(dttArti.Rows(0)("ar_conver"))
                Dim UMCpg As New List(Of String)(UMCartoneScatola.Split(CChar(";")))
                If NTSCDec(dttArti.Rows(0)("ar_qtacon2")) > 1 _
                    And UMCpg.Contains(NTSCStr(dttArti.Rows(0)("ar_unmis"))) Then
                    e.Row("mm_volumeconfezioni") = NTSCDec(dttArti.Rows(0)("ar_conver")) / NTSCInt(dttArti.Rows(0)("ar_qtacon2"))
                Else
                    e.Row("mm_volumeconfezioni") = NTSCDec(dttArti.Rows(0)("ar_conver"))
                End If
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Derives package count, kilograms and hydrated litres from the new quantity. Example:
    ''' quantity 2, 12 packages per unit with a unit in the list, gross weight 1.5 and ar_conver 9
    ''' give 24 packages, 3 kg and 18 litres. A quantity of zero or less only zeroes the package
    ''' count and leaves kilograms and litres as they were.
    ''' </summary>
    Public Overridable Function AfterColUpdate_MOV_mm_quant(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim dQuant As Decimal = 0
        Try
            ' dttArti is loaded with this row's article first.
            GetMemDttArti(NTSCStr(e.Row("mm_codart")))
            dQuant = NTSCDec(e.ProposedValue)
            If dQuant > 0 Then
                Dim UMCpg As New List(Of String)(UMCartoneScatola.Split(CChar(";")))
                If NTSCDec(dttArti.Rows(0)("ar_qtacon2")) > 1 _
                    And UMCpg.Contains(NTSCStr(dttArti.Rows(0)("ar_unmis"))) Then
                    e.Row("mm_numeroconfezioni") = dQuant * NTSCInt(dttArti.Rows(0)("ar_qtacon2"))
                Else
                    e.Row("mm_numeroconfezioni") = dQuant
                End If
                e.Row("mm_qta_kg") = dQuant * NTSCDec(dttArti.Rows(0)("ar_pesolor"))
                e.Row("mm_qta_lt_idrati") = dQuant * NTSCDec(dttArti.Rows(0)("ar_conver"))

            Else
                e.Row("mm_numeroconfezioni") = 0

            End If
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Fills the holder's description, tax code and excise code from the account. Destination type
    ''' "6" sets the EU code to "EX"; otherwise the code comes from the account's country in
    ''' tabstat, or stays blank when the country is not found. A zero, negative or unknown account
    ''' clears all four fields.
    ''' </summary>
    Public Overridable Function AfterColUpdate_MOV_mm_conto(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim nConto As Integer = 0
        Dim dttApp As New DataTable
        Dim dttApp1 As New DataTable
        Dim strMsg As String = ""
        Try
            nConto = NTSCInt(e.ProposedValue)
            If nConto > 0 Then
                If oCld.ValCodiceDb(nConto.ToString, strDittaCorrente, "anagra", "N", strMsg, dttApp, "", "", "") Then
                    e.Row("mm_descr1") = dttApp.Rows(0)("an_descr1")
                    e.Row("mm_codfis") = dttApp.Rows(0)("an_codfis")
                    If NTSCStr(dttApp.Rows(0)("an_hhtipodestinazione")) = "6" Then
                        e.Row("mm_accisaintestatario") = dttApp.Rows(0)("an_hhaccisa")
                        e.Row("mm_siglacee") = "EX"
                    Else
                        e.Row("mm_accisaintestatario") = dttApp.Rows(0)("an_hhaccisa")
                        strMsg = ""
                        If oCld.ValCodiceDb(NTSCStr(dttApp.Rows(0)("an_stato")), strDittaCorrente, "tabstat", "S", strMsg, dttApp1, "", "", "") Then
                            e.Row("mm_siglacee") = dttApp1.Rows(0)("tb_siglacee")
                        Else
                            e.Row("mm_siglacee") = ""
                        End If
                    End If

                Else
                    e.Row("mm_descr1") = ""
                    e.Row("mm_codfis") = ""
                    e.Row("mm_accisaintestatario") = ""
                    e.Row("mm_siglacee") = ""
                End If
            Else
                e.Row("mm_descr1") = ""
                e.Row("mm_codfis") = ""
                e.Row("mm_accisaintestatario") = ""
                e.Row("mm_siglacee") = ""
            End If
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Derives the movement type and cause from the document type. EAD, COD and ROR give cause
    ''' "016" and type "S". Any other type gives a blank cause and type "G", and RinumeraMovimenti
    ''' gives "G" rows progressive 0.
    ''' </summary>
    Public Overridable Function AfterColUpdate_MOV_mm_tipodocumento(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim strTD As String = ""
        Try
            strTD = NTSCStr(e.ProposedValue)

            If strTD = "EAD" OrElse strTD = "COD" Then
                e.Row("mm_causalemovimentazione") = "016"
                e.Row("mm_tipomovimentazione") = "S"
            ElseIf strTD = "ROR" Then
                e.Row("mm_causalemovimentazione") = "016"
                e.Row("mm_tipomovimentazione") = "S"
            Else
                e.Row("mm_causalemovimentazione") = ""
                e.Row("mm_tipomovimentazione") = "G"
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Writes defaults for a new movement row while both flags hold the column handlers off.
    ''' Because of that, the default document type "ROR" does not go through
    ''' AfterColUpdate_MOV_mm_tipodocumento, and cause and movement type are not derived from it.
    ''' The column whose edit triggered this call still receives its proposed value after the
    ''' before-handler returns. The Finally block clears both flags even when a write fails.
    ''' </summary>
    Public Overridable Sub MOVOnAddNewRow(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)


        Try
            bInOnAddNewRow = True
            bNonValidare = True

            e.Row("codditt") = strDittaCorrente
            e.Row("mm_tiporegistro") = TipoRegistro
            e.Row("mm_codiceufficio") = CodiceUfficio
            e.Row("mm_annoprotocollo") = AnnoProtocollo
            e.Row("mm_numeroprotocollo") = NumeroProtocollo

            e.Row("mm_progressivorecord") = 0

            e.Row("mm_ettogrado") = 0
            e.Row("mm_mostolitriiniziale") = 0
            e.Row("mm_mostolitrifinale") = 0
            e.Row("mm_progressivodettaglidaa") = 0
            e.Row("mm_numprogressivodaa") = 0

            e.Row("mm_conto") = 0
            e.Row("mm_hhnumdoc") = 0
            e.Row("mm_hhanno") = 0
            e.Row("mm_riga") = 0
            e.Row("mm_quant") = 0
            e.Row("mm_qta_kg") = 0
            e.Row("mm_qta_lt_anidri") = 0
            e.Row("mm_qta_lt_idrati") = 0
            e.Row("mm_tiporecord") = "C"
            e.Row("mm_tiporichiesta") = "I"
            e.Row("mm_tipodocumento") = "ROR"

            ' A date equal to 1900-01-01 is treated as unset and replaced with today.
            If NTSCDate(e.Row("mm_dataspedizione")) = #1/1/1900# Then
                e.Row("mm_dataspedizione") = Date.Today
            End If

            bNonValidare = False

        Catch ex As Exception
            bNonValidare = False
            GestErr(ex, Me, "")
        Finally
            bInOnAddNewRow = False
            bNonValidare = False
        End Try

    End Sub

#End Region

#Region " Gestione Dataset GARANZIE "

    ''' <summary>
    ''' ColumnChanging handler for GARANZIE. It follows the same steps as BeforeColUpdate_MOV: skip
    ''' unchanged values, fill defaults for rows without a company code, check the cell, and call
    ''' any public BeforeColUpdate_GAR_ method for the column.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_GAR(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim strName As String = ""

        Try
            If bInUnload Then Exit Sub
            If bNonValidare Then Exit Sub

            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            If NTSCStr(e.Row("codditt")) = "" Then
                GAROnAddNewRow(sender, e)
            End If
            If CheckCellaShort(e, strName) = False Then
                Throw New NTSException(strName)
            End If

            ' Invoca subroutine specifica, se presente
            Dim strSubName As String = "BeforeColUpdate_GAR_" & e.Column.ColumnName.ToLower
            Dim mi As MethodInfo = Me.GetType().GetMethod(strSubName)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' ColumnChanged handler for GARANZIE. It mirrors AfterColUpdate_MOV and calls any public
    ''' AfterColUpdate_GAR_ method for the column.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_GAR(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Try
            If bInUnload Then Exit Sub
            If bNonValidare Then Exit Sub

            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            Else
                bHasChangesET = True
            End If

            ' Grid Reflection
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            ' Event Driver
            e.Row.EndEdit()
            e.Row.EndEdit()


            ' Invoca subroutine specifica, se presente
            Dim strSubName As String = "AfterColUpdate_GAR_" & e.Column.ColumnName.ToLower
            Dim mi As MethodInfo = Me.GetType().GetMethod(strSubName)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Sets the company code and, when the guarantee date is 1900-01-01, today's date. The flags
    ''' keep these writes out of the handlers and are cleared in Finally.
    ''' </summary>
    Public Overridable Sub GAROnAddNewRow(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)


        Try
            bInOnAddNewRow = True
            bNonValidare = True

            e.Row("codditt") = strDittaCorrente

            If NTSCDate(e.Row("ma_datagaranzia")) = #1/1/1900# Then
                e.Row("ma_datagaranzia") = Date.Today
            End If

            bNonValidare = False

        Catch ex As Exception
            bNonValidare = False
            GestErr(ex, Me, "")
        Finally
            bInOnAddNewRow = False
            bNonValidare = False
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' One slot of the per-document accumulator: a rate and the hectolitres collected at that rate.
    ''' </summary>
    Private Structure StrutturaAliquota
        Dim dAliquota As Decimal
        Dim dHlitri As Decimal
    End Structure

End Class
