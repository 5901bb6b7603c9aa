' Stand-in for the ERP framework's NTS controls, built on the DevExpress stand-in and Windows Forms,
' with only the members that src/ uses.
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace SytaVan
    Public Class NTSBarManager
        Inherits BarManager
    End Class

    Public Class NTSBar
        Inherits Bar
        ''' <summary>Each button's tooltip is its caption and shortcut, set when the links are made.</summary>
        Public Sub NTSSetToolTip()
        End Sub
    End Class

    Public Class NTSBarButtonItem
        Inherits BarButtonItem
    End Class

    Public Class NTSBarSubItem
        Inherits BarSubItem
    End Class

    ''' <summary>A menu item; as a check box its Checked state toggles on click, before ItemClick.</summary>
    Public Class NTSBarMenuItem
        Inherits BarCheckItem
        Public Property NTSIsCheckBox As Boolean
        Friend Overrides Sub Clicca()
            If NTSIsCheckBox Then
                Checked = Not Checked
                For Each l As ToolStripMenuItem In Links.OfType(Of ToolStripMenuItem)
                    l.Checked = Checked
                Next
            End If
            MyBase.Clicca()
        End Sub
    End Class

    Public Class NTSTabControl
        Inherits DevExpress.XtraTab.XtraTabControl
    End Class

    Public Class NTSTabPage
        Inherits DevExpress.XtraTab.XtraTabPage
    End Class

    Public Class NTSPanel
        Inherits DevExpress.XtraEditors.PanelControl
    End Class

    Public Class NTSGroupBox
        Inherits DevExpress.XtraEditors.GroupControl
        Public Property Tile As Boolean
        Public Property TileIndex As Integer
    End Class

    Public Class NTSFlowLayoutPanel
        Inherits FlowLayoutPanel
        Public Sub NTSSetParam(ByVal menu As CLE__MENU, ByVal caption As String)
            AccessibleName = caption
        End Sub
    End Class

    Public Class NTSLabel
        Inherits Label
        Public Enum NTSBorderStyle
            Flat
            Lowered
        End Enum
        Public Property NTSBordeStyle As NTSBorderStyle
    End Class

    Public Class NTSTextBoxStr
        Inherits DevExpress.XtraEditors.TextEdit
        Public Sub NTSSetParam(ByVal menu As CLE__MENU, ByVal caption As String, ByVal length As Integer, ByVal bAllowEmpty As Boolean)
            AccessibleName = caption
            MaxLength = length
        End Sub
    End Class

    Public Class NTSTextBoxNum
        Inherits DevExpress.XtraEditors.TextEdit
        Public Sub NTSSetParam(ByVal menu As CLE__MENU, ByVal caption As String, ByVal format As String, ByVal length As Integer, ByVal min As Decimal, ByVal max As Decimal)
            AccessibleName = caption
            MaxLength = length
            TextAlign = HorizontalAlignment.Right
        End Sub
    End Class

    Public Class NTSTextBoxData
        Inherits DevExpress.XtraEditors.TextEdit
        Public Sub NTSSetParam(ByVal menu As CLE__MENU, ByVal caption As String, ByVal bAllowEmpty As Boolean)
            AccessibleName = caption
        End Sub
        ''' <summary>The date of the text (1900-01-01 when it is not a date).</summary>
        Public ReadOnly Property TextData As Date
            Get
                Return CLN__STD.NTSCDate(Text)
            End Get
        End Property
    End Class

    Public Class NTSComboBox
        Inherits DevExpress.XtraEditors.ComboBoxEdit
    End Class

    Public Class NTSGrid
        Inherits GridControl
        Public Property NTSNoRidimensionamentoUltimaColonna As Boolean
    End Class

    Public Class NTSGridColumn
        Inherits GridColumn
        Private Sub Imposta(ByVal caption As String, ByVal length As Integer, ByVal format As String)
            Me.Caption = caption
            Lunghezza = length
            Formato = format
        End Sub
        Public Sub NTSSetParamSTR(ByVal menu As CLE__MENU, ByVal caption As String, ByVal length As Integer, ByVal bAllowEmpty As Boolean)
            Imposta(caption, length, "")
        End Sub
        Public Sub NTSSetParamSTRTabe(ByVal menu As CLE__MENU, ByVal caption As String, ByVal length As Integer, ByVal bAllowEmpty As Boolean)
            Imposta(caption, length, "")
        End Sub
        Public Sub NTSSetParamNUM(ByVal menu As CLE__MENU, ByVal caption As String, ByVal format As String, ByVal length As Integer, Optional ByVal min As Decimal = 0, Optional ByVal max As Decimal = 0)
            Imposta(caption, length, format)
        End Sub
        Public Sub NTSSetParamNUMTabe(ByVal menu As CLE__MENU, ByVal caption As String, ByVal length As Integer)
            Imposta(caption, 0, "0")
        End Sub
        Public Sub NTSSetParamDATA(ByVal menu As CLE__MENU, ByVal caption As String, ByVal bAllowEmpty As Boolean)
            Imposta(caption, 0, "d")
        End Sub
        Public Sub NTSSetParamCMB(ByVal menu As CLE__MENU, ByVal caption As String, ByVal list As DataTable, ByVal displayMember As String, ByVal valueMember As String)
            Imposta(caption, 0, "")
            ListaCombo = list
            Me.DisplayMember = displayMember
            Me.ValueMember = valueMember
        End Sub
        Public Sub NTSSetRichiesto()
            Richiesto = True
        End Sub
    End Class

    ''' <summary>
    ''' The grid view of the ERP: raises NTSBeforeRowUpdate when the user leaves an edited row
    ''' (Allow = False keeps the row) and NTSFocusedRowChanged when the focused row changes.
    ''' </summary>
    Public Class NTSGridView
        Inherits DevExpress.XtraGrid.Views.Grid.GridView
        Public Event NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As RowAllowEventArgs)
        Public Event NTSFocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs)
        Private oMenu As CLE__MENU
        Private nRigaPrec As Integer = -1
        Private bFocused As Boolean

        Public Overrides Property GridControl As GridControl
            Get
                Return mGrid
            End Get
            Set(ByVal value As GridControl)
                mGrid = value
                AddHandler mGrid.LasciaRiga, AddressOf Grid_LasciaRiga
                AddHandler mGrid.CurrentCellChanged, AddressOf Grid_CurrentCellChanged
                AddHandler mGrid.Enter, Sub() Attiva(True)
                AddHandler mGrid.Leave, Sub() Attiva(False)
            End Set
        End Property

        Public Sub NTSSetParam(ByVal menu As CLE__MENU, ByVal caption As String)
            oMenu = menu
            mGrid.AccessibleName = caption
        End Sub

        ''' <summary>True while the grid holds the focus (from the user's last entering it).</summary>
        Public ReadOnly Property Focused As Boolean
            Get
                Return bFocused
            End Get
        End Property

        Private Sub Attiva(ByVal bAttiva As Boolean)
            bFocused = bAttiva
            OffriRigaNuova()
        End Sub

        ''' <summary>The new row at the bottom is offered only while the user is in the grid, not on a new row already.</summary>
        Private Sub OffriRigaNuova()
            mGrid.AllowUserToAddRows = bFocused AndAlso Enabled AndAlso OptionsView.NewItemRowPosition <> DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None AndAlso Not Nuova(RigaVista())
        End Sub

        Private ReadOnly Property Origine As BindingSource
            Get
                Return TryCast(mGrid.DataSource, BindingSource)
            End Get
        End Property

        ''' <summary>A row added in the grid and not yet posted.</summary>
        Private Shared Function Nuova(ByVal drv As DataRowView) As Boolean
            Return drv IsNot Nothing AndAlso drv.Row.RowState = DataRowState.Added
        End Function

        ''' <summary>The focused row's data, Nothing on the new row or without data.</summary>
        Private Function RigaVista() As DataRowView
            If mGrid.CurrentRow IsNot Nothing AndAlso mGrid.CurrentRow.IsNewRow Then Return Nothing
            If Origine Is Nothing OrElse Origine.Position < 0 Then Return Nothing
            Return TryCast(Origine.Current, DataRowView)
        End Function

        Public Function GetFocusedRowCellValue(ByVal column As GridColumn) As Object
            If Origine Is Nothing Then Return Nothing
            Dim drv As DataRowView = RigaVista()
            If drv Is Nothing Then Return DBNull.Value
            Return drv(column.FieldName)
        End Function

        Public Function NTSGetCurrentDataRow() As DataRow
            Dim drv As DataRowView = RigaVista()
            If drv Is Nothing OrElse Nuova(drv) Then Return Nothing
            Return drv.Row
        End Function

        Public WriteOnly Property LeftCoord As Integer
            Set(ByVal value As Integer)
                If mGrid.IsHandleCreated Then mGrid.HorizontalScrollingOffset = value
            End Set
        End Property

        ''' <summary>
        ''' Write-only in this stub, while DevExpress's GridView.LeftCoord can also be read.
        ''' </summary>
        Public WriteOnly Property FocusedColumn As GridColumn
            Set(ByVal value As GridColumn)
                If mGrid.CurrentRow Is Nothing OrElse value.Colonna Is Nothing OrElse Not value.Colonna.Visible Then Exit Property
                mGrid.CurrentCell = mGrid.CurrentRow.Cells(value.Colonna.Index)
            End Set
        End Property

        Public Sub DisableColumnSortFilter()
            If Origine IsNot Nothing Then
                Origine.RemoveSort()
                Origine.RemoveFilter()
            End If
        End Sub

        Public Sub NTSMoveFirstRowColunn()
            If Origine IsNot Nothing AndAlso Origine.Count > 0 Then Origine.Position = 0
            Dim c As DataGridViewColumn = mGrid.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
            If c IsNot Nothing AndAlso mGrid.CurrentRow IsNot Nothing Then mGrid.CurrentCell = mGrid.CurrentRow.Cells(c.Index)
        End Sub

        Private Function Conferma(ByVal bAsk As Boolean, ByVal testo As String) As Boolean
            If Not bAsk Then Return True
            Return oMenu.App.MsgBoxInfoYesNo_DefYes(testo) = DialogResult.Yes
        End Function

        ''' <summary>Asks when told to, then deletes the focused row and hands it back.</summary>
        Public Function NTSDeleteRigaCorrente(ByVal source As BindingSource, ByVal bAsk As Boolean, ByRef row As DataRow) As Boolean
            Dim drv As DataRowView = RigaVista()
            If drv Is Nothing Then Return False
            If Not Conferma(bAsk, "Cancellare la riga corrente?") Then Return False
            row = drv.Row
            ' Mono keeps a current cell whose row is gone, so the grid lets go of it first.
            mGrid.CurrentCell = Nothing
            source.RemoveCurrent()
            Return True
        End Function

        ''' <summary>Asks when told to; the entity then rejects the row's changes.</summary>
        Public Function NTSRipristinaRigaCorrenteBefore(ByVal source As BindingSource, ByVal bAsk As Boolean) As Boolean
            If source.Position < 0 Then Return False
            If Not Conferma(bAsk, "Ripristinare la riga corrente?") Then Return False
            mGrid.CancelEdit()
            Return True
        End Function

        Public Sub NTSRipristinaRigaCorrenteAfter()
            If Origine IsNot Nothing Then Origine.ResetBindings(False)
        End Sub

        ''' <summary>
        ''' Posts the row being left (the binding source is still on it): a new row that nothing was
        ''' typed into is dropped; an edited or new one goes to the program, which may keep the user on it.
        ''' </summary>
        Private Sub Grid_LasciaRiga(ByVal sender As Object, ByVal e As CancelEventArgs)
            If Origine Is Nothing Then Exit Sub
            mGrid.EndEdit()
            Dim drv As DataRowView = TryCast(Origine.Current, DataRowView)
            If drv Is Nothing Then Exit Sub
            drv.EndEdit()
            If Nuova(drv) AndAlso drv.Row.ItemArray.All(Function(v) IsDBNull(v)) Then
                drv.Delete()
                Exit Sub
            End If
            If drv.Row.RowState = DataRowState.Unchanged OrElse drv.Row.RowState = DataRowState.Detached Then Exit Sub
            Dim a As New RowAllowEventArgs(Origine.Position, True)
            RaiseEvent NTSBeforeRowUpdate(Me, a)
            e.Cancel = Not a.Allow
        End Sub

        Private Sub Grid_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
            OffriRigaNuova()
            Dim n As Integer = If(mGrid.CurrentRow Is Nothing, -1, mGrid.CurrentRow.Index)
            If n = nRigaPrec Then Exit Sub
            nRigaPrec = n
            RaiseEvent NTSFocusedRowChanged(Me, New FocusedRowChangedEventArgs)
        End Sub
    End Class
End Namespace
