<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A fresh company database made from the schema (and the rows of Dati.sql), with the host's app
''' and menu objects; the form is opened through the menu as the start opens it, not shown.
''' Standard error and output are captured for the messages and the screen report.
''' </summary>
Public Class Ambiente
    Implements IDisposable
    Public ReadOnly Cartella As String = Path.Combine(Path.GetTempPath(), "racc" & Guid.NewGuid.ToString("N"))
    Public ReadOnly App As CLE__APP
    Public ReadOnly Menu As CLE__MENU
    Public ReadOnly Db As New CLD__BASE
    Public ReadOnly Errori As New StringWriter
    Public ReadOnly Uscita As New StringWriter
    Private ReadOnly oErr As TextWriter = Console.Error
    Private ReadOnly oOut As TextWriter = Console.Out
    Private mForm As FRM15RACC

    Public Sub New(Optional ByVal bDati As Boolean = True)
        Directory.CreateDirectory(Cartella)
        App = New CLE__APP(Path.Combine(Cartella, "ditta.db"), "0001")
        Db.Init(App)
        If bDati Then Db.Execute(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Dati.sql")))
        Menu = New CLE__MENU(App)
        Console.SetError(Errori)
        Console.SetOut(Uscita)
    End Sub

    ''' <summary>The form opened and loaded as the host does.</summary>
    Public ReadOnly Property Form As FRM15RACC
        Get
            If mForm Is Nothing Then
                mForm = CType(Menu.ApriProgramma("FRM15RACC"), FRM15RACC)
                mForm.FRM15RACC_Load(mForm, EventArgs.Empty)
            End If
            Return mForm
        End Get
    End Property

    Public ReadOnly Property Cle As CLE15RACC
        Get
            Return Form.oCle
        End Get
    End Property

    ''' <summary>Fills the register fields for November 2026 and runs Elabora.</summary>
    Public Sub Elabora()
        Form.EDProtocollo.Text = "P123"
        Form.EDCodiceUfficio.Text = "IT0001"
        Form.edDataInizio.Text = New Date(2026, 11, 1).ToShortDateString
        Form.edDataFine.Text = New Date(2026, 11, 30).ToShortDateString
        Form.tlbElabora_ItemClick(Form.tlbElabora, Nothing)
    End Sub

    Public ReadOnly Property Movimenti As DataTable
        Get
            Return Form.dsTabe.Tables("MOVIMENTI")
        End Get
    End Property

    Public ReadOnly Property Garanzie As DataTable
        Get
            Return Form.dsTabe.Tables("GARANZIE")
        End Get
    End Property

    ''' <summary>The binding source behind a grid.</summary>
    Public Function Origine(ByVal grid As NTSGrid) As BindingSource
        Return CType(grid.DataSource, BindingSource)
    End Function

    ''' <summary>The user puts the focus on the grid.</summary>
    Public Sub Entra(ByVal grid As NTSGrid)
        GetType(Control).GetMethod("OnEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>The user moves to the cell of the row and types the text in it (for a combo, the item's text).</summary>
    Public Sub Scrivi(ByVal grid As NTSGrid, ByVal nRiga As Integer, ByVal campo As String, ByVal testo As String)
        grid.CurrentCell = grid(grid.Columns(campo).Index, nRiga)
        grid.BeginEdit(True)
        If TypeOf grid.EditingControl Is TextBox Then
            ' A text cell gets the text key by key, as far as its length lets it in.
            grid.EditingControl.Text = ""
            For Each c As Char In testo
                GetType(TextBoxBase).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid.EditingControl, New Object() {Message.Create(grid.EditingControl.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})
            Next
        Else
            grid.EditingControl.Text = testo
        End If
    End Sub

    ''' <summary>The user presses the key in the grid.</summary>
    Public Sub Tasto(ByVal grid As NTSGrid, ByVal tasto As Keys)
        GetType(DataGridView).GetMethod("ProcessDataGridViewKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, New Object() {New KeyEventArgs(tasto)})
    End Sub

    ''' <summary>The user clicks the grid's cell in that column (in view) and row.</summary>
    Public Sub Clicca(ByVal grid As NTSGrid, ByVal campo As String, ByVal nRiga As Integer)
        Dim r As Drawing.Rectangle = grid.GetCellDisplayRectangle(grid.Columns(campo).Index, nRiga, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        For Each evento As String In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(evento, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, New Object() {e})
        Next
    End Sub

    Public Function Valore(ByVal sql As String) As Object
        Return Db.OpenRecordset(sql).Rows(0)(0)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Console.SetError(oErr)
        Console.SetOut(oOut)
        If mForm IsNot Nothing Then mForm.Dispose()
    End Sub
End Class
