' Drives a register form with two editable grids, one for movements and one for guarantees, bound
' through dcTabe and dcTabeGar to tables of a dataset that oCle fills and shares. Loading starts
' from the process button in CaricaMovimenti, which copies the header fields onto oCle, loads the
' date range and binds the grids. Edits, deletions and restores are then passed back to oCle row
' by row. Printing and file sending both save the movements through oCle first and read
' cbTipoElaborazione, where index 1 selects the definitive path. The bInDeleteRow flag links the
' delete button to the guarantees row-update handler, so the normal save is skipped while a
' deletion saves the row itself.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class FRM15RACC
    Inherits FRM__CHIL

#Region "Dichirazioni Variabili"

#End Region
#Region "Eventi Maschera"

#Region "Griglia Movimenti"
    ''' <summary>
    ''' Runs on every focus move in the movements grid, and the guards stop it while the dataset is
    ''' not loaded or the table is empty. When the mm_dataspedizione cell is empty and there is no
    ''' current data row, the focus is on a row still being entered. The grid then scrolls fully
    ''' left and puts the cursor on that date column, so entry starts there.
    ''' </summary>
    Private Sub GRVMovimenti_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GRVMovimenti.NTSFocusedRowChanged
        Try
            If dsTabe Is Nothing Then Exit Sub
            If dsTabe.Tables("MOVIMENTI") Is Nothing Then Exit Sub
            If dsTabe.Tables("MOVIMENTI").Rows.Count = 0 Then Exit Sub

            If GRVMovimenti.GetFocusedRowCellValue(mm_dataspedizione) Is Nothing Then Exit Sub

            If NTSCStr(GRVMovimenti.GetFocusedRowCellValue(mm_dataspedizione)) = "" And GRVMovimenti.NTSGetCurrentDataRow() Is Nothing Then
                GRVMovimenti.LeftCoord = 0
                GRVMovimenti.FocusedColumn = mm_dataspedizione
            End If

            ' Hook for derived forms; the base version only returns True.
            Call GRVMovimenti_RowColChange()
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub
#End Region
#Region "Griglia Garanzie"
    ''' <summary>
    ''' Saves the edited guarantee row through oCle before the grid commits it; a False result sets
    ''' e.Allow to False, so the grid keeps the row in edit. During a deletion the handler returns
    ''' at once, because the delete path saves the removed row itself.
    ''' </summary>
    Private Sub GRVGaranzie_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GRVGaranzie.NTSBeforeRowUpdate
        Try
            If bInDeleteRow = True Then Exit Sub
            Me.Cursor = Cursors.WaitCursor

            If oCle.RecordSalvaGAR(dcTabeGar.Position, False) = False Then e.Allow = False

        Catch ex As Exception
            Call GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same logic as the movements handler, applied to the guarantees grid and its ma_datagaranzia
    ''' column.
    ''' </summary>
    Private Sub GRVGaranzie_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GRVGaranzie.NTSFocusedRowChanged
        Try
            If dsTabe Is Nothing Then Exit Sub
            If dsTabe.Tables("GARANZIE") Is Nothing Then Exit Sub
            If dsTabe.Tables("GARANZIE").Rows.Count = 0 Then Exit Sub

            If GRVGaranzie.GetFocusedRowCellValue(ma_datagaranzia) Is Nothing Then Exit Sub

            If NTSCStr(GRVGaranzie.GetFocusedRowCellValue(ma_datagaranzia)) = "" And GRVGaranzie.NTSGetCurrentDataRow() Is Nothing Then
                GRVGaranzie.LeftCoord = 0
                GRVGaranzie.FocusedColumn = ma_datagaranzia
            End If

            Call GRVGaranzie_RowColChange()
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub
#End Region
#Region "Toolbar e Menu"
    Public Overridable Sub tlbZoom_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Try
            Call NTSCallStandardZoom()
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Print and screen preview differ only in the destination value that Stampa forwards to
    ''' ReportPEInit: 1 here, 0 for the preview button.
    ''' </summary>
    Public Overridable Sub tlbStampa_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            Call Stampa(1)
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub
    Public Overridable Sub tlbStampaVideo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            Call Stampa(0)
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' InviaFile has no handler of its own, so exceptions from its save or send steps end up here.
    ''' </summary>
    Public Overridable Sub tlbInviaFile_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInviaFile.ItemClick
        Try
            Call InviaFile()
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Sends an F1 keystroke, so help is raised by whatever handles F1 on the focused control.
    ''' </summary>
    Public Overridable Sub tlbGuida_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        SendKeys.Send("{F1}")
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Call Me.Close()
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub
    Public Overridable Sub tlbImpostaStampante_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        Try
            oMenu.ReportImposta(Me)
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' No Try here, because CaricaMovimenti catches its own errors.
    ''' </summary>
    Public Overridable Sub tlbElabora_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElabora.ItemClick
        Call CaricaMovimenti()
    End Sub
    Public Overridable Sub tlbRecordCancella_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordCancella.ItemClick
        Dim oDRw As DataRow = Nothing
        Try
            If GRVMovimenti.Focused = True Then
                ' Set before deleting so GRVGaranzie_NTSBeforeRowUpdate skips its normal save of
                ' the row being removed. The Finally block resets it even when a step exits early.
                bInDeleteRow = True

                Me.Cursor = Cursors.WaitCursor
                ' The position is captured before the delete, because removing the row moves the
                ' binding source. oCle then receives the old position together with the removed
                ' row returned through oDRw.
                Dim lPosVal As Integer = dcTabe.Position
                If GRVMovimenti.NTSDeleteRigaCorrente(dcTabe, True, oDRw) = False Then Exit Sub
                Call oCle.RecordSalva(lPosVal, True, oDRw)

                ' Called directly with Nothing as event args, which the handler never reads, to
                ' rerun the row/column hook after the row disappears.
                Call GRVMovimenti_NTSFocusedRowChanged(GRVMovimenti, Nothing)

                GRVMovimenti.LeftCoord = 0
                GRVMovimenti.FocusedColumn = mm_dataspedizione
            End If

            If GRVGaranzie.Focused = True Then
                bInDeleteRow = True

                Me.Cursor = Cursors.WaitCursor
                Dim lPosVal As Integer = dcTabeGar.Position
                If GRVGaranzie.NTSDeleteRigaCorrente(dcTabeGar, True, oDRw) = False Then Exit Sub
                Call oCle.RecordSalvaGAR(lPosVal, True, oDRw)

                Call GRVGaranzie_NTSFocusedRowChanged(GRVGaranzie, Nothing)

                GRVGaranzie.LeftCoord = 0
                GRVGaranzie.FocusedColumn = ma_datagaranzia
            End If

        Catch ex As Exception
            Call GestErr(ex, Me)
        Finally
            bInDeleteRow = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Restore works in two phases. The grid's Before step may veto it; oCle then reloads the row
    ''' at the current position under the binding source's filter. The grid's After step runs only
    ''' if oCle reports success.
    ''' </summary>
    Public Overridable Sub tlbRecordRipristina_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick
        Try
            If GRVMovimenti.Focused = True Then
                If GRVMovimenti.NTSRipristinaRigaCorrenteBefore(dcTabe, True) = False Then Exit Sub
                If oCle.RecordRipristina(dcTabe.Position, dcTabe.Filter) = True Then
                    GRVMovimenti.NTSRipristinaRigaCorrenteAfter()
                End If
            End If
            If GRVGaranzie.Focused = True Then
                If GRVGaranzie.NTSRipristinaRigaCorrenteBefore(dcTabeGar, True) = False Then Exit Sub
                If oCle.RecordRipristinaGAR(dcTabeGar.Position, dcTabeGar.Filter) = True Then
                    GRVGaranzie.NTSRipristinaRigaCorrenteAfter()
                End If
            End If

        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub
    Public Overridable Sub tlbNoRinumera_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNoRinumera.ItemClick
        ' Mirrors the toggle state into oCle each time the button is clicked.
        oCle.NoRinumeraRighe = tlbNoRinumera.Checked
    End Sub
    Public Overridable Sub tlbRiordinarighe_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRiordinarighe.ItemClick
        Dim oTb As New DataTable
        Try
            ' Commits the value of the control being edited, so the saves below see it.
            ValidaLastControl()

            ' Both grids must save first, since AcceptChanges below marks every row unchanged.
            ' Otherwise unsaved edits would lose their pending state.
            If oCle.RecordSalva(dcTabe.Position, False) = False Then Exit Sub
            If oCle.RecordSalvaGAR(dcTabeGar.Position, False) = False Then Exit Sub


            Dim sOrd As String

            'griglia Movimenti
            GRVMovimenti.DisableColumnSortFilter()
            ' Example: movements dated 5 March/1, 1 March/2 and 1 March/1 (date/progressive) come
            ' back as 1 March/1, 1 March/2, 5 March/1.
            sOrd = "mm_dataspedizione, mm_progressivorecord"
            ' The table is copied, emptied and refilled from the copy in sorted order. Select with
            ' an empty filter returns all rows sorted by sOrd, and ImportRow appends them with
            ' their values.
            oTb = dsTabe.Tables("MOVIMENTI").Copy
            dsTabe.Tables("MOVIMENTI").Clear()
            Dim oDRead As DataRow
            For Each oDRead In oTb.Select("", sOrd)
                dsTabe.Tables("MOVIMENTI").ImportRow(oDRead)
            Next
            ' Marks the rebuilt rows unchanged, so the reordering itself is not seen as pending
            ' edits.
            dsTabe.Tables("MOVIMENTI").AcceptChanges()
            GRVMovimenti.NTSMoveFirstRowColunn()

            'griglia garanzie
            GRVGaranzie.DisableColumnSortFilter()
            ' Guarantees are sorted on their date column alone.
            sOrd = "ma_datagaranzia"
            oTb = dsTabe.Tables("GARANZIE").Copy
            dsTabe.Tables("GARANZIE").Clear()
            For Each oDRead In oTb.Select("", sOrd)
                dsTabe.Tables("GARANZIE").ImportRow(oDRead)
            Next
            dsTabe.Tables("GARANZIE").AcceptChanges()
            GRVGaranzie.NTSMoveFirstRowColunn()

        Catch ex As Exception
            Call GestErr(ex, Me)
        Finally
            ' Empties whichever copy oTb holds last, also when a step fails.
            oTb.Clear()
        End Try
    End Sub
#End Region

#End Region
#Region "Funzionali"

#Region "Griglie"
    ''' <summary>
    ''' Overridable hooks called after focus changes in each grid; the base versions always return
    ''' True.
    ''' </summary>
    Public Overridable Function GRVMovimenti_RowColChange() As Boolean
        Try
            Return True
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Function
    Public Overridable Function GRVGaranzie_RowColChange() As Boolean
        Try
            Return True
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Function
#End Region
    Public Overridable Sub CaricaMovimenti()
        Try
            ' Protocol number and office code are both required. The check uses the converted
            ' text, while the raw text is what gets stored on oCle.
            If CLN__STD.NTSCStr(EDProtocollo.Text) = "" OrElse CLN__STD.NTSCStr(EDCodiceUfficio.Text) = "" Then
                oApp.MsgBoxExclamation("Compilare tutti i dati del registro prima di procedere")
                Exit Sub
            End If

            oCle.TipoRegistro = CBTipoRegistro.SelectedValue
            oCle.AnnoProtocollo = CLN__STD.NTSCInt(EDAnnoProtocollo.Text)
            oCle.NumeroProtocollo = EDProtocollo.Text
            oCle.GaranziaPrecedente = CLN__STD.NTSCDec(XXCauzionePrecedente.Text)
            oCle.CodiceUfficio = EDCodiceUfficio.Text
            ' A False result leaves the existing dataset and bindings untouched.
            If oCle.CaricaMovimenti(CLN__STD.NTSCDate(edDataInizio.Text), CLN__STD.NTSCDate(edDataFine.Text)) = False Then Exit Sub

            ' dsTabe is the same dataset that oCle exposes, so changes oCle makes to it show in
            ' the grids through dcTabe and dcTabeGar.
            dsTabe = oCle.dsShared
            dcTabe.DataSource = dsTabe.Tables("MOVIMENTI")
            GVMovimenti.DataSource = dcTabe

            dcTabeGar.DataSource = dsTabe.Tables("GARANZIE")
            GVGaranzie.DataSource = dcTabeGar

            ' The restore and delete buttons are shown and enabled here, after the data is bound.
            GctlSetVisible(tlbRecordRipristina)
            GctlSetVisible(tlbRecordCancella)
            GctlSetEnable(tlbRecordRipristina)
            GctlSetEnable(tlbRecordCancella)

            ' Moves the user to the second tab page after a successful load.
            TSC.SelectedTabPageIndex = 1
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Not wrapped in Try, so errors from the save or the send reach the toolbar handler's GestErr.
    ''' </summary>
    Public Overridable Sub InviaFile()
        Dim bEliminaDefinitivo As Boolean = False
        ' Index 0 makes a trial send, index 1 a real send, and index 2 or above saves without
        ' sending. Any path whose save and send succeed ends with the completion message.
        If cbTipoElaborazione.SelectedIndex = 1 Then bEliminaDefinitivo = True

        If oCle.SalvaMovimenti(CLN__STD.NTSCDate(edDataInizio.Text), CLN__STD.NTSCDate(edDataFine.Text)) = False Then Exit Sub

        If cbTipoElaborazione.SelectedIndex < 2 Then
            If InvioEAD(bEliminaDefinitivo) = False Then Exit Sub
        End If

        oApp.MsgBoxInfo("Invio file completato. Procedere con la stampa del registro.")

    End Sub
    ''' <summary>
    ''' The save runs outside Try. If it fails, the method leaves before the Finally that calls
    ''' ResetTblInstId.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim oSources As Object
        Dim nRptObj As Integer
        Dim sSelForm As String
        Dim sRptName As String
        Dim sTitRpt As String
        Dim sFrmRpt As String
        Dim nJx As Integer
        Dim bEliminaDefinitivo As Boolean = False
        If cbTipoElaborazione.SelectedIndex = 1 Then bEliminaDefinitivo = True
        If oCle.SalvaMovimenti(CLN__STD.NTSCDate(edDataInizio.Text), CLN__STD.NTSCDate(edDataFine.Text)) = False Then Exit Sub

        Try
            ' Only a definitive print calls SalvaCauzioneAttuale before the report runs.
            If bEliminaDefinitivo = True Then
                oCle.SalvaCauzioneAttuale()
            End If

            sRptName = "BS15RACC.RPT"
            sTitRpt = "Visualizzazione Stampa Registro Accisa"
            sFrmRpt = "Reports1"

            ' ReportPEInit returns a two-dimensional array of report entries, or Nothing. On
            ' Nothing the method exits, and the Finally block still runs.
            oSources = oMenu.ReportPEInit(oApp.Ditta, Me, "BS15RACC", sFrmRpt, " ", 0, nDestin, sRptName, False, sTitRpt, False)
            If oSources Is Nothing Then Exit Sub

            'Preparo Formula Selezione
            sSelForm = "{movhhdaa.codditt} = " & CLN__STD.ConvStrRpt(oApp.Ditta) & " AND {movhhdaa.idelaborazione} = " & oCle.lIITT
            ' Entries are read from index 1 of the second dimension. For each one, element 0 is
            ' the report handle passed to every PE call, and element 2 is the formula resolved by
            ' CrpeResolveFormula against sSelForm.
            For nJx = 1 To UBound(oSources, 2)
                'Inserisco la selectionformula
                nRptObj = oMenu.PESetSelectionFormula(NTSCInt(CType(oSources, Array).GetValue(0, nJx)), CrpeResolveFormula(Me, CStr(CType(oSources, Array).GetValue(2, nJx)), sSelForm))
                nRptObj = oMenu.PESetFormula(NTSCInt(CType(oSources, Array).GetValue(0, nJx)), "DESAZ", CLN__STD.ConvStrRpt(oApp.Ditta))
                nRptObj = oMenu.PESetFormula(NTSCInt(CType(oSources, Array).GetValue(0, nJx)), "DADATA", CLN__STD.ConvStrRpt(edDataInizio.Text))
                nRptObj = oMenu.PESetFormula(NTSCInt(CType(oSources, Array).GetValue(0, nJx)), "ADATA", CLN__STD.ConvStrRpt(edDataFine.Text))
                nRptObj = oMenu.PESetFormula(NTSCInt(CType(oSources, Array).GetValue(0, nJx)), "CODICEACCISA", CLN__STD.ConvStrRpt(CodiceAccisa))

                nRptObj = oMenu.PESetFormula(NTSCInt(CType(oSources, Array).GetValue(0, nJx)), "SALDO_ACCISE", CLN__STD.CDblSQL(XXCauzionePrecedente.Text))

                ' Trial prints get a PROVADEF caption; definitive prints leave that formula unset.
                If bEliminaDefinitivo = False Then
                    nRptObj = oMenu.PESetFormula(NTSCInt(CType(oSources, Array).GetValue(0, nJx)), "PROVADEF", CLN__STD.ConvStrRpt("Stampa di prova"))
                End If

                nRptObj = oMenu.ReportPEVai(NTSCInt(CType(oSources, Array).GetValue(0, nJx)))
            Next
        Catch ex As Exception
            Call GestErr(ex, Me)
        Finally
            ' Calls ResetTblInstId for TTHHST33 and this run's lIITT whether the report loop
            ' finished, failed or returned early.
            Call oMenu.ResetTblInstId("TTHHST33", False, oCle.lIITT)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the send completes and oCle reports no logged errors. An exception or
    ''' a logged error returns False; a logged error first offers to open the log file in Notepad.
    ''' </summary>
    Public Overridable Function InvioEAD(ByVal InvioReale As Boolean) As Boolean
        InvioEAD = False

        Try
            ' The mode string is REALE or PROVA depending on InvioReale, which InviaFile sets from
            ' the definitive choice. IIf yields an Object, hence the ToString.
            Dim oCacc As AcciseAuto.CAccise = New AcciseAuto.CAccise(IIf(InvioReale = True, "REALE", "PROVA").ToString(), TipoDeposito, EDDataFile.TextData, oApp.DbAp.Connect, oApp.Db.connect)

            With oCacc
                .UsaDAADocumentoEmesso = oCle.PDB_UsaDAADocumentoEmesso
                .UsaDAADocumentoRicevuto = oCle.PDB_UsaDAADocumentoRicevuto
                .CodiceDitta = DittaCorrente

                ' MessaggioRitorno is read only after PreparaInviaFile and handed to
                ' oCle.ElaboraEsito; LogError is checked after that call.
                .PreparaInviaFile()

                oCle.ElaboraEsito(.MessaggioRitorno)

                If oCle.LogError = True Then
                    If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127940796626250000, "Esistono dei messaggi nel file di log del programma. Visualizzare il file?")) = Windows.Forms.DialogResult.Yes Then
                        NTSProcessStart("notepad", oCle.LogFileName)
                    End If
                Else
                    Return True
                End If
            End With
        Catch ex As Exception
            Call GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

#End Region

End Class
