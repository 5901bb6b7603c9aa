' Declares the shared part of the FRM15RACC form, a child form built on FRM__CHIL. It holds the
' form's toolbar items, date and register inputs, tab pages and movement grid as WithEvents
' fields, so Handles clauses elsewhere in the class can bind to them. It also keeps module
' counters, exposed through read-only properties, and two binding sources. Dispose releases the
' components container before handing cleanup to the base form.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Repository
Imports BN__STD
Imports SytaVan.CLN__STD
Imports AcciseAuto

Partial Public Class FRM15RACC
  Inherits FRM__CHIL

  ''' <summary>
  ''' The body is empty, so construction only runs the implicit FRM__CHIL parameterless constructor
  ''' and then this class's field initializers, such as Moduli_P and the two BindingSource
  ''' instances.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
  End Sub

  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' disposing is True only on an explicit Dispose call, so managed components are released there
    ' and are never touched from finalization.
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    ' Runs on both paths, so the base form's cleanup happens whether or not components existed.
    MyBase.Dispose(disposing)
  End Sub

  ' Aggiunte definizioni moduli utilizzati dalla maschera.
  Friend Moduli_P As Integer = 512
  ''' <summary>
  ''' There is no setter, so outside callers can only read the value, while code in the same
  ''' assembly can still change Moduli_P through the Friend field.
  ''' </summary>
  Public ReadOnly Property Moduli As Integer
    Get
      Return Moduli_P
    End Get
  End Property

  Friend ModuliExt_P As Integer = 0
  ''' <summary>
  ''' Follows the same pattern as Moduli: a read-only view over a Friend field that starts at zero.
  ''' </summary>
  Public ReadOnly Property ModuliExt As Integer
    Get
      Return ModuliExt_P
    End Get
  End Property

  Friend ModuliSup_P As Integer = 0
  ''' <summary>
  ''' Returns ModuliSup_P unchanged, and it stays zero until code in the assembly assigns it.
  ''' </summary>
  Public ReadOnly Property ModuliSup As Integer
    Get
      Return ModuliSup_P
    End Get
  End Property

  Friend ModuliSupExt_P As Integer = 0
  ''' <summary>
  ''' Read-only wrapper around ModuliSupExt_P, which starts at zero.
  ''' </summary>
  Public ReadOnly Property ModuliSupExt As Integer
    Get
      Return ModuliSupExt_P
    End Get
  End Property

  Friend ModuliPtn_P As Integer = 0
  ''' <summary>
  ''' Read-only wrapper around ModuliPtn_P, which starts at zero.
  ''' </summary>
  Public ReadOnly Property ModuliPtn As Integer
    Get
      Return ModuliPtn_P
    End Get
  End Property

  Friend ModuliPtnExt_P As Integer = 0
  ''' <summary>
  ''' Read-only wrapper around ModuliPtnExt_P, which starts at zero.
  ''' </summary>
  Public ReadOnly Property ModuliPtnExt As Integer
    Get
      Return ModuliPtnExt_P
    End Get
  End Property
  ' Fine aggiunta moduli.

  Dim dcTabe As BindingSource = New BindingSource()
  ''' <summary>
  ''' Each form instance gets its own new BindingSource here and in dcTabe, created during
  ''' construction, so neither is Nothing unless reassigned.
  ''' </summary>
  Dim dcTabeGar As BindingSource = New BindingSource()
  Dim bInDeleteRow As Boolean = False ' Aggiunto per disabilitare il ricalcolo desc. prodotto durante cancellazione riga.
  Dim CodiceAccisa As String = ""
  Dim TipoDeposito As String = ""

  'Richiesto da Progettazione Windows Form
  Private INI_FILE As System.Object

  ''' <summary>
  ''' Reassigning any WithEvents field detaches its Handles-bound events from the old object and
  ''' attaches them to the new one.
  ''' </summary>
  Public WithEvents NtsBarManager1 As NTSBarManager
  Public WithEvents tlbMain As NTSBar
  Public WithEvents tlbStrumenti As NTSBarSubItem
  Public WithEvents tlbImpostaStampante As NTSBarButtonItem
  Public WithEvents tlbInviaFile As NTSBarButtonItem
  Public WithEvents tlbStampa As NTSBarButtonItem
  Public WithEvents tlbStampaVideo As NTSBarButtonItem
  Public WithEvents tlbGuida As NTSBarButtonItem
  Public WithEvents tlbEsci As NTSBarButtonItem
  Public WithEvents tlbRecordCancella As NTSBarButtonItem
  Public WithEvents tlbRecordRipristina As NTSBarButtonItem
  Public WithEvents tlbRiordinarighe As NTSBarMenuItem
  Public WithEvents tlbNoRinumera As NTSBarMenuItem
  Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Public WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
  Public WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
  Public WithEvents tlbZoom As NTSBarButtonItem
  Public WithEvents NtsPanel1 As NTSPanel
  Public WithEvents fm15Gradi As NTSGroupBox
  Public WithEvents edDataFine As NTSTextBoxData
  Public WithEvents edDataInizio As NTSTextBoxData
  Public WithEvents lbDataFine As NTSLabel
  Public WithEvents lbDataInizio As NTSLabel
  Public WithEvents cbTipoElaborazione As NTSComboBox
  Public WithEvents lbTipoElaborazione As NTSLabel
  Public WithEvents TSC As NTSTabControl
  Public WithEvents Page1 As NTSTabPage
  Public WithEvents FLPPage1 As NTSFlowLayoutPanel
  Public WithEvents Page2 As NTSTabPage
  Public WithEvents Page3 As NTSTabPage
  Public WithEvents tlbElabora As NTSBarButtonItem
  Public WithEvents XXCauzionePrecedente As NTSLabel
  Public WithEvents LBCauzionePrecedente As NTSLabel
  Public WithEvents XXCauzioneTotale As NTSLabel
  Public WithEvents LBCauzioneTotale As NTSLabel
  Public WithEvents EDProtocollo As NTSTextBoxStr
  Public WithEvents EDAnnoProtocollo As NTSTextBoxNum
  Public WithEvents LBProtocollo As NTSLabel
  Public WithEvents lbAnnoProtocollo As NTSLabel
  Public WithEvents CBTipoRegistro As NTSComboBox
  Public WithEvents lbTipoRegistro As NTSLabel
  Public WithEvents EDDataFile As NTSTextBoxData
  Public WithEvents LBDataFile As NTSLabel
  Public WithEvents FMDatiRegistro As NTSGroupBox
  Public WithEvents EDCodiceUfficio As NTSTextBoxStr
  Public WithEvents LBCodiceUfficio As NTSLabel
  Public WithEvents PNPage2 As NTSPanel
  ''' <summary>
  ''' The grid and its view are separate fields, so a handler is bound to whichever of the two
  ''' raises the event.
  ''' </summary>
  Public WithEvents GVMovimenti As NTSGrid
  Public WithEvents GRVMovimenti As NTSGridView
  Public WithEvents mm_hhtipork As NTSGridColumn
  Public WithEvents mm_hhanno As NTSGridColumn
  Public WithEvents mm_hhserie As NTSGridColumn
  Public WithEvents mm_hhnumdoc As NTSGridColumn
  Public WithEvents mm_hhnumdaa As NTSGridColumn
  Public WithEvents mm_riga As NTSGridColumn
  Public WithEvents mm_tiporecord As NTSGridColumn
  Public WithEvents mm_tiporichiesta As NTSGridColumn
  Public WithEvents mm_tiporegistro As NTSGridColumn

End Class
