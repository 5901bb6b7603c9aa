' Stand-in for the DevExpress controls the form is designed with (bars, tabs, editors, grids),
' built on Windows Forms with only the members that src/ uses.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO

Namespace DevExpress.Utils
    ''' <summary>
    ''' The members run Default, True, False here, so the zero value is Default; DevExpress declares
    ''' True, False, Default, so a DefaultBoolean cast to or from a number reads differently in the
    ''' two.
    ''' </summary>
    Public Enum DefaultBoolean
        [Default]
        [True]
        [False]
    End Enum
    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum
    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    ''' <summary>Colours, font and text options of a control part; kept, the editors show them.</summary>
    Public Class AppearanceObject
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
        Public ReadOnly Property Header As AppearanceObject
            Get
                If mHeader Is Nothing Then mHeader = New AppearanceObject
                Return mHeader
            End Get
        End Property
        Private mHeader As AppearanceObject
    End Class
    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseFont As Boolean
        Public Property UseTextOptions As Boolean
    End Class
    Public Class TextOptions
        Public Property WordWrap As WordWrap
        Public Property HAlignment As HorzAlignment
    End Class

    ''' <summary>The option flags of bars, grid views and columns.</summary>
    Public Class Opzioni
        Public Property AllowQuickCustomization As Boolean
        Public Property DisableClose As Boolean
        Public Property DrawDragBorder As Boolean
        Public Property UseWholeRow As Boolean
        Public Property ColumnAutoWidth As Boolean = True
        Public Property NewItemRowPosition As XtraGrid.Views.Grid.NewItemRowPosition
        Public Property ShowGroupPanel As Boolean
        Public Property ShowIndicator As Boolean = True
        Public Property EnterMoveNextColumn As Boolean
        Public Property UseTabKey As Boolean = True
        Public Property EnableAppearanceFocusedRow As Boolean
        Public Property AllowRowSizing As Boolean
        Public Property AllowSort As DefaultBoolean
        Public Property AllowFilter As Boolean = True
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum ButtonPredefines
        Ellipsis
        Combo
    End Enum
    Public Enum BorderStyles
        [Default]
        NoBorder
    End Enum
    Public Enum TextEditStyles
        Standard
        DisableTextEditor
    End Enum
    Public Class EditorButton
        Public Sub New()
        End Sub
        ''' <summary>
        ''' The kind is ignored and no button is drawn in this stub, whereas DevExpress keeps it in
        ''' the button's Kind and shows its glyph on the editor.
        ''' </summary>
        Public Sub New(ByVal kind As ButtonPredefines)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    ''' <summary>Editor settings as the designer writes them.</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String
        Public Property AutoHeight As Boolean
        Public Property MaxLength As Integer
        Public Property DropDownRows As Integer
        Public Property TextEditStyle As Controls.TextEditStyles
        Public ReadOnly Property Buttons As New List(Of Controls.EditorButton)
        Public ReadOnly Property Appearance As New Utils.AppearanceObject
        Public ReadOnly Property AppearanceDisabled As New Utils.AppearanceObject
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
    Public Class RepositoryItemComboBox
        Inherits RepositoryItem
    End Class
    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItem
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Public Class TextEdit
        Inherits TextBox
        Public ReadOnly Property Properties As New Repository.RepositoryItem
        ''' <summary>
        ''' EditValue here is the box's text, so reading it back always gives a String (a Decimal
        ''' set comes back as its text, Nothing as an empty string), while DevExpress's TextEdit
        ''' returns the object that was set.
        ''' </summary>
        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(ByVal value As Object)
                Text = If(value Is Nothing, "", value.ToString)
            End Set
        End Property
    End Class

    Public Class ComboBoxEdit
        Inherits ComboBox
        Public ReadOnly Property Properties As New Repository.RepositoryItemComboBox
        ''' <summary>
        ''' The list is always drop-down only here and Properties.TextEditStyle is never read; in
        ''' DevExpress a ComboBoxEdit lets the user type unless TextEditStyle is DisableTextEditor.
        ''' </summary>
        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
        End Sub
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize
        Public ReadOnly Property Appearance As New Utils.AppearanceObject
        ''' <summary>
        ''' The style is stored and never applied, so the panel keeps the Windows Forms border
        ''' whatever is set, unlike DevExpress, where NoBorder removes the frame.
        ''' </summary>
        Public Shadows Property BorderStyle As Controls.BorderStyles
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize
        Public ReadOnly Property Appearance As New Utils.AppearanceObject
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraTab
    Public Class XtraTabPage
        Inherits TabPage
        Public ReadOnly Property Appearance As New Utils.AppearanceObject
        Public Property Enable As Boolean
            Get
                Return Enabled
            End Get
            Set(ByVal value As Boolean)
                Enabled = value
            End Set
        End Property
    End Class

    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize
        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(ByVal value As XtraTabPage)
                If TabPages.Contains(value) Then SelectedTab = value
            End Set
        End Property
        Public Property SelectedTabPageIndex As Integer
            Get
                Return SelectedIndex
            End Get
            Set(ByVal value As Integer)
                SelectedIndex = value
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraBars
    Public Enum BarDockStyle
        None
        Top
    End Enum
    Public Enum BarItemPaintStyle
        [Standard]
        CaptionInMenu
    End Enum

    Public Class BarShortcut
        Public ReadOnly Property Key As Keys
        Public Sub New(ByVal key As Keys)
            Me.Key = key
        End Sub
    End Class

    ''' <summary>
    ''' Carries nothing in this stub, while DevExpress's ItemClickEventArgs gives the clicked Item
    ''' and Link; a handler here can tell items apart only by sender.
    ''' </summary>
    Public Class ItemClickEventArgs
        Inherits EventArgs
    End Class

    Public Class LinkPersistInfo
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property BeginGroup As Boolean
        Public Sub New(ByVal item As BarItem, Optional ByVal beginGroup As Boolean = False)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub
    End Class

    ''' <summary>A toolbar or menu command; each link shown for it is a ToolStripItem.</summary>
    Public Class BarItem
        Inherits Component
        Public Event ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Public Property Id As Integer
        Public Property Name As String
        Public Property ItemShortcut As BarShortcut
        Public Property PaintStyle As BarItemPaintStyle
        Friend ReadOnly Links As New List(Of ToolStripItem)
        Private mVisible As Boolean = True
        Private mEnabled As Boolean = True
        Private mGlyph As Image

        Public Property Caption As String = ""
        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                For Each l As ToolStripItem In Links : l.Available = value : Next
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(ByVal value As Boolean)
                mEnabled = value
                For Each l As ToolStripItem In Links : l.Enabled = value : Next
            End Set
        End Property
        ''' <summary>Loads the image when the file exists; a missing image is no error.</summary>
        Public WriteOnly Property GlyphPath As String
            Set(ByVal value As String)
                If File.Exists(value) Then mGlyph = Image.FromFile(value)
                For Each l As ToolStripItem In Links : l.Image = mGlyph : Next
            End Set
        End Property

        Friend Overridable Function CreaLink(ByVal inMenu As Boolean) As ToolStripItem
            Dim l As ToolStripItem
            If inMenu Then l = New ToolStripMenuItem(Caption) Else l = New ToolStripButton(Caption)
            If ItemShortcut IsNot Nothing Then l.ToolTipText = Caption & " (" & ItemShortcut.Key.ToString & ")"
            AddHandler l.Click, Sub() Clicca()
            Return Collega(l)
        End Function
        Friend Function Collega(ByVal l As ToolStripItem) As ToolStripItem
            l.Available = mVisible
            l.Enabled = mEnabled
            l.Image = mGlyph
            Links.Add(l)
            Return l
        End Function
        Friend Overridable Sub Clicca()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs)
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    Public Class BarCheckItem
        Inherits BarItem
        ''' <summary>
        ''' Checked is a plain flag here: a click raises ItemClick but never toggles it, and there
        ''' is no CheckedChanged, whereas DevExpress's BarCheckItem flips Checked on each click.
        ''' </summary>
        Public Property Checked As Boolean
    End Class

    Public Class BarSubItem
        Inherits BarItem
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
        Friend Overrides Function CreaLink(ByVal inMenu As Boolean) As ToolStripItem
            Dim l As New ToolStripDropDownButton(Caption)
            For Each info As LinkPersistInfo In LinksPersistInfo
                If info.BeginGroup Then l.DropDownItems.Add(New ToolStripSeparator)
                l.DropDownItems.Add(info.Item.CreaLink(True))
            Next
            Return Collega(l)
        End Function
    End Class

    Public Class Bar
        Inherits Component
        Public Property BarName As String
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        ''' <summary>
        ''' DockStyle, DockRow and DockCol are only stored: EndInit docks every bar's strip at the
        ''' top in the order of Bars, where DevExpress places each bar by these values and floats
        ''' one whose DockStyle is None.
        ''' </summary>
        Public Property DockStyle As BarDockStyle
        Public Property Text As String
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
        Public ReadOnly Property OptionsBar As New Utils.Opzioni
        Friend Strip As ToolStrip
    End Class

    ''' <summary>Hosts the bars on the form once the designer is done with them.</summary>
    Public Class BarDockControl
        Inherits Panel
        ''' <summary>
        ''' An empty panel here: the strips go straight into the form's controls and never into this
        ''' control, unlike DevExpress, where the dock controls hold the docked bars.
        ''' </summary>
        Public Property Manager As BarManager
    End Class

    ''' <summary>
    ''' Shows each bar as a ToolStrip at the top of Form, with its items in order, and runs an
    ''' item's ItemClick when its shortcut is pressed while the form is active.
    ''' </summary>
    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize
        Public Property AllowCustomization As Boolean
        Public Property MaxItemId As Integer
        Public ReadOnly Property Bars As New List(Of Bar)
        Public ReadOnly Property Items As New List(Of BarItem)
        Public ReadOnly Property DockControls As New List(Of BarDockControl)
        Private mForm As Form
        Public Property Form As Control
            Get
                Return mForm
            End Get
            Set(ByVal value As Control)
                mForm = CType(value, Form)
                mForm.KeyPreview = True
                AddHandler mForm.KeyDown, AddressOf Form_KeyDown
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If mForm Is Nothing Then Exit Sub
            For Each b As Bar In Bars
                If b.Strip IsNot Nothing Then Continue For
                b.Strip = New ToolStrip With {.Dock = DockStyle.Top, .Name = b.BarName}
                For Each info As LinkPersistInfo In b.LinksPersistInfo
                    If info.BeginGroup AndAlso b.Strip.Items.Count > 0 Then b.Strip.Items.Add(New ToolStripSeparator)
                    b.Strip.Items.Add(info.Item.CreaLink(False))
                Next
                mForm.Controls.Add(b.Strip)
            Next
        End Sub
        Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            For Each it As BarItem In Items
                If it.ItemShortcut IsNot Nothing AndAlso it.ItemShortcut.Key = e.KeyData AndAlso it.Visible AndAlso it.Enabled Then
                    e.Handled = True
                    e.SuppressKeyPress = True
                    it.Clicca()
                    Exit Sub
                End If
            Next
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid
    Public Enum ColumnFilterMode
        Value
        DisplayText
    End Enum

    ''' <summary>
    ''' The grid: a DataGridView that shows its MainView's columns. Every move of the current cell
    ''' goes through SetCurrentCellAddressCore (Mono raises no RowValidating): LasciaRiga comes
    ''' before the current row is left (Cancel keeps it). The * row is never current, since Mono
    ''' loses its own new row as soon as its cell changes, and shows a DataView's new row twice once
    ''' it is ended: the user's click or key on it adds an empty row to the table in its place (the
    ''' * row comes back when the view offers it again), any other move onto it stops on the last row.
    ''' </summary>
    Public Class GridControl
        Inherits DataGridView
        Public Property MenuManager As Object
        Public ReadOnly Property ViewCollection As New List(Of Views.Base.BaseView)
        Friend Event LasciaRiga As CancelEventHandler
        Private bTasto As Boolean
        Private mView As Views.Grid.GridView
        Public Property MainView As Views.Base.BaseView
            Get
                Return mView
            End Get
            Set(ByVal value As Views.Base.BaseView)
                mView = CType(value, Views.Grid.GridView)
            End Set
        End Property
        Public Sub New()
            ' No column is made from the data source: only the MainView's own Columns are shown,
            ' so a view with none shows an empty grid, whereas a DevExpress GridView creates a
            ' column for each field when it has none.
            AutoGenerateColumns = False
        End Sub
        Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
            If mView IsNot Nothing Then mView.CreaColonne()
            MyBase.OnDataSourceChanged(e)
        End Sub
        Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
            If CurrentCellAddress.Y >= 0 AndAlso rowIndex >= 0 AndAlso rowIndex <> CurrentCellAddress.Y Then
                Dim e As New CancelEventArgs
                RaiseEvent LasciaRiga(Me, e)
                If e.Cancel Then Return False
            End If
            If rowIndex >= 0 AndAlso rowIndex = NewRowIndex Then
                If throughMouseClick OrElse bTasto Then
                    AllowUserToAddRows = False
                    ' This stub only works with a DataSource that is a BindingSource whose list is
                    ' a DataView (as for a BindingSource on a DataTable); a DataTable bound
                    ' directly, which DevExpress accepts, fails this cast, as it does in
                    ' CellaTesto.
                    Dim t As DataTable = CType(CType(DataSource, BindingSource).List, DataView).Table
                    t.Rows.Add(t.NewRow())
                Else
                    rowIndex -= 1
                    If rowIndex < 0 Then columnIndex = -1
                End If
            End If
            Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
        End Function
        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            bTasto = True
            Try
                Return MyBase.ProcessDataGridViewKey(e)
            Finally
                bTasto = False
            End Try
        End Function
        Protected Overrides Sub OnDataError(ByVal displayErrorDialogIfNoHandler As Boolean, ByVal e As DataGridViewDataErrorEventArgs)
            ' A stored code that a combo column does not list is shown as it is.
            e.ThrowException = False
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Class GridColumn
        Inherits Component
        Public Property Name As String
        Public Property FieldName As String
        Public Property Caption As String
        Public Property Enabled As Boolean = True
        Public Property FilterMode As ColumnFilterMode
        Public Property VisibleIndex As Integer = -1
        Public Property Width As Integer = 75
        Public ReadOnly Property AppearanceCell As New Utils.AppearanceObject
        Public ReadOnly Property OptionsColumn As New Utils.Opzioni
        Public ReadOnly Property OptionsFilter As New Utils.Opzioni
        ''' <summary>What the NTS parameters give: length, display format, combo list, required.</summary>
        Friend Lunghezza As Integer
        Friend Formato As String = ""
        Friend ListaCombo As DataTable
        Friend DisplayMember As String
        Friend ValueMember As String
        Friend Richiesto As Boolean
        Friend Colonna As DataGridViewColumn
        Private mVisible As Boolean
        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                If Colonna IsNot Nothing Then Colonna.Visible = value
            End Set
        End Property

        Friend Function CreaColonna() As DataGridViewColumn
            If ListaCombo IsNot Nothing Then
                Colonna = New DataGridViewComboBoxColumn With {.CellTemplate = New CellaCombo, .DataSource = ListaCombo, .DisplayMember = DisplayMember, .ValueMember = ValueMember}
            Else
                Colonna = New DataGridViewTextBoxColumn With {.CellTemplate = New CellaTesto, .MaxInputLength = If(Lunghezza > 0, Lunghezza, 32767)}
            End If
            Colonna.Name = Name
            Colonna.DataPropertyName = FieldName
            Colonna.HeaderText = Caption
            Colonna.Width = Width
            Colonna.Visible = mVisible
            Colonna.ReadOnly = Not Enabled
            ' Only Formato reaches the cell style: AppearanceCell and FilterMode are never read,
            ' so colours, font and alignment set on a column have no effect here, unlike
            ' DevExpress.
            Colonna.DefaultCellStyle.Format = Formato
            If OptionsColumn.AllowSort = Utils.DefaultBoolean.False Then Colonna.SortMode = DataGridViewColumnSortMode.NotSortable
            If Richiesto Then Colonna.HeaderCell.Style.Font = New Drawing.Font(Control.DefaultFont, Drawing.FontStyle.Bold)
            Return Colonna
        End Function
    End Class

    ''' <summary>
    ''' A text cell that reads a decimal column's text in its own display format, and no text as no
    ''' value (Mono's reads neither, its bound cells knowing no value type).
    ''' </summary>
    Friend Class CellaTesto
        Inherits DataGridViewTextBoxCell
        Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As TypeConverter, ByVal valueTypeConverter As TypeConverter) As Object
            Dim t As DataTable = CType(CType(DataGridView.DataSource, BindingSource).List, DataView).Table
            If t.Columns(OwningColumn.DataPropertyName).DataType IsNot GetType(Decimal) Then Return MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter)
            If formattedValue.ToString.Trim = "" Then Return DBNull.Value
            Return Decimal.Parse(formattedValue.ToString, Globalization.NumberStyles.Number)
        End Function
        ''' <summary>The editor takes the column's length (Mono's cells keep none of it).</summary>
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            CType(DataGridView.EditingControl, TextBox).MaxLength = CType(OwningColumn, DataGridViewTextBoxColumn).MaxInputLength
        End Sub
    End Class

    ''' <summary>A combo cell that shows its list's DisplayMember and stores its ValueMember (Mono's does neither).</summary>
    Friend Class CellaCombo
        Inherits DataGridViewComboBoxCell
        ''' <summary>The list's value in column a of the row whose column da holds valore; valore itself when none does.</summary>
        Private Function Cerca(ByVal valore As Object, ByVal da As String, ByVal a As String) As Object
            Dim r As DataRow = CType(DataSource, DataTable).Rows.Cast(Of DataRow).FirstOrDefault(Function(x) x(da).ToString = If(valore, "").ToString)
            Return If(r Is Nothing, valore, r(a))
        End Function
        Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As TypeConverter, ByVal formattedValueTypeConverter As TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
            Return MyBase.GetFormattedValue(Cerca(value, ValueMember, DisplayMember), rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
        End Function
        ''' <summary>The drop-down opens on the cell's own item.</summary>
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            With CType(DataGridView.EditingControl, ComboBox)
                .SelectedIndex = .FindStringExact(If(initialFormattedValue, "").ToString)
            End With
        End Sub
        Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As TypeConverter, ByVal valueTypeConverter As TypeConverter) As Object
            Return Cerca(formattedValue, DisplayMember, ValueMember)
        End Function
    End Class

    Public Class GridColumnCollection
        Inherits List(Of GridColumn)
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As GridColumn
            Get
                ' Matches the column's Name or its FieldName, the first in list order, and gives
                ' Nothing when none does; DevExpress's string indexer looks the column up by field
                ' name.
                Return Find(Function(c) c.Name = name OrElse c.FieldName = name)
            End Get
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RowAllowEventArgs
        Inherits EventArgs
        Public Property Allow As Boolean
        ''' <summary>
        ''' rowHandle is dropped: this stub has no RowHandle, which DevExpress's RowAllowEventArgs
        ''' exposes to the handler.
        ''' </summary>
        Public Sub New(ByVal rowHandle As Integer, ByVal allow As Boolean)
            Me.Allow = allow
        End Sub
    End Class

    ''' <summary>
    ''' Empty here; DevExpress's version carries the previous and the new focused row handles.
    ''' </summary>
    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum NewItemRowPosition
        None
        Top
        Bottom
    End Enum

    ''' <summary>The grid's columns and options; the NTS view adds its behaviour.</summary>
    Public Class GridView
        Inherits Base.BaseView
        Public Property Name As String
        Public Property Enabled As Boolean = True
        Public ReadOnly Property Columns As New Columns.GridColumnCollection
        Public ReadOnly Property OptionsView As New Utils.Opzioni
        Public ReadOnly Property OptionsNavigation As New Utils.Opzioni
        Public ReadOnly Property OptionsSelection As New Utils.Opzioni
        Public ReadOnly Property OptionsCustomization As New Utils.Opzioni
        Protected mGrid As GridControl
        Public Overridable Property GridControl As GridControl
            Get
                Return mGrid
            End Get
            Set(ByVal value As GridControl)
                mGrid = value
            End Set
        End Property

        ''' <summary>Builds the grid's columns from this view's, in their visible order.</summary>
        Friend Sub CreaColonne()
            mGrid.Columns.Clear()
            ' Every rebuild turns the grid's added row off and OptionsView.NewItemRowPosition is
            ' never read, so Top or Bottom adds no new-item row by itself, as it would in
            ' DevExpress.
            mGrid.AllowUserToAddRows = False
            mGrid.RowHeadersVisible = OptionsView.ShowIndicator
            For Each c As Columns.GridColumn In Columns.OrderBy(Function(x) If(x.VisibleIndex < 0, Integer.MaxValue, x.VisibleIndex))
                mGrid.Columns.Add(c.CreaColonna())
            Next
        End Sub
    End Class
End Namespace
