' Stand-in for the ERP menu: it opens child programs, looks codes up, keeps settings and run ids,
' and stands in for the report engine, which renders a report as plain text.
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace SytaVan
    Public Class CLE__MENU
        Public ReadOnly Property App As CLE__APP
        Public ReadOnly Property oCleComm As Object = Nothing
        Private ReadOnly oCld As New CLD__BASE

        Public Sub New(ByVal app As CLE__APP)
            Me.App = app
            oCld.Init(app)
        End Sub

        ''' <summary>Opens a child program as the ERP does: Init(menu, parameters), Nothing when it fails.</summary>
        Public Function ApriProgramma(ByVal strNome As String) As Form
            Dim frm As Object = Activator.CreateInstance(CLN__STD.TrovaTipo(strNome))
            If Not frm.Init(Me, New CLE__CLDP) Then Return Nothing
            Return CType(frm, Form)
        End Function

        Public Function ValCodiceDb(ByVal strCodice As String, ByVal strDitta As String, ByVal strTabella As String, ByVal strTipo As String, ByRef strMsg As String, ByRef dtt As DataTable, ByVal strFiller1 As String, ByVal strFiller2 As String, ByVal strFiller3 As String) As Boolean
            Return oCld.ValCodiceDb(strCodice, strDitta, strTabella, strTipo, strMsg, dtt, strFiller1, strFiller2, strFiller3)
        End Function

#Region "Impostazioni e id di elaborazione"
        Public Function GetSettingBus(ByVal strProg As String, ByVal strSezione As String, ByVal strSotto As String, ByVal strChiave As String, ByVal strDefault As String, ByVal strFiller As String, ByVal strDefault2 As String) As String
            Return oCld.GetSettingBusDitt("", strProg, strSezione, strSotto, strChiave, strDefault, strFiller, strDefault2)
        End Function

        Public Sub SaveSettingBus(ByVal strProg As String, ByVal strSezione As String, ByVal strSotto As String, ByVal strChiave As String, ByVal strValore As String, ByVal strFiller As String, ByVal b1 As Boolean, ByVal b2 As Boolean, ByVal b3 As Boolean)
            oCld.SaveSettingBusDitt("", strProg, strSezione, strSotto, strChiave, strValore)
        End Sub

        ''' <summary>Hands out a new run id for the table.</summary>
        Public Function GetTblInstId(ByVal strTabella As String, ByVal bFiller As Boolean) As Integer
            oCld.Execute("CREATE TABLE IF NOT EXISTS NTSINSTID (tabella VARCHAR(30) PRIMARY KEY, ultimo INTEGER)")
            oCld.ExecuteParam("INSERT OR IGNORE INTO NTSINSTID (tabella, ultimo) VALUES (@p0, 0)", strTabella)
            oCld.ExecuteParam("UPDATE NTSINSTID SET ultimo = ultimo + 1 WHERE tabella = @p0", strTabella)
            Return CLN__STD.NTSCInt(oCld.OpenRecordsetParam("SELECT ultimo FROM NTSINSTID WHERE tabella = @p0", strTabella).Rows(0)(0))
        End Function

        ''' <summary>Deletes the run's rows from the table.</summary>
        Public Sub ResetTblInstId(ByVal strTabella As String, ByVal bFiller As Boolean, ByVal lInstId As Integer)
            oCld.ExecuteParam($"DELETE FROM {strTabella} WHERE instid = @p0", lInstId)
        End Sub
#End Region

#Region "Stampa"
        Private Class Lavoro
            Public Titolo As String
            Public Destinazione As Integer
            Public Selezione As String = ""
            Public ReadOnly Formule As New List(Of String)
        End Class
        Private ReadOnly Lavori As New List(Of Lavoro)

        ''' <summary>The report's print jobs: row 0 the job's handle, row 2 its own selection formula.</summary>
        Public Function ReportPEInit(ByVal strDitta As String, ByVal frm As Object, ByVal strProg As String, ByVal strFrmRpt As String, ByVal strFiller As String, ByVal nFiller As Integer, ByVal nDestin As Integer, ByVal strRptName As String, ByVal b1 As Boolean, ByVal strTitolo As String, ByVal b2 As Boolean) As Object
            Lavori.Add(New Lavoro With {.Titolo = strTitolo & " (" & strRptName & ")", .Destinazione = nDestin})
            Dim fonti(2, 1) As Object
            fonti(0, 1) = Lavori.Count
            fonti(1, 1) = strRptName
            fonti(2, 1) = ""
            Return fonti
        End Function

        Public Function PESetSelectionFormula(ByVal nJob As Integer, ByVal strFormula As String) As Integer
            Lavori(nJob - 1).Selezione = strFormula
            Return nJob
        End Function

        Public Function PESetFormula(ByVal nJob As Integer, ByVal strNome As String, ByVal strValore As String) As Integer
            Lavori(nJob - 1).Formule.Add(strNome & " = " & strValore)
            Return nJob
        End Function

        ''' <summary>
        ''' Renders the job as text: title, formulas and the rows its selection formula picks; to
        ''' the file BS15RACC.txt beside the database (destination 1) or to the screen (0).
        ''' </summary>
        Public Function ReportPEVai(ByVal nJob As Integer) As Integer
            Dim job As Lavoro = Lavori(nJob - 1)
            Dim sb As New StringBuilder
            sb.AppendLine(job.Titolo)
            For Each f As String In job.Formule
                sb.AppendLine(f)
            Next
            Dim tabelle = Regex.Matches(job.Selezione, "\{(\w+)\.\w+\}").Cast(Of Match).Select(Function(m) m.Groups(1).Value.ToUpper).Distinct()
            Dim dt As DataTable = oCld.OpenRecordset("SELECT * FROM " & String.Join(", ", tabelle) & " WHERE " & Regex.Replace(job.Selezione, "\{(\w+\.\w+)\}", "$1"))
            sb.AppendLine(String.Join(" | ", dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
            For Each r As DataRow In dt.Rows
                sb.AppendLine(String.Join(" | ", r.ItemArray))
            Next
            If job.Destinazione = 1 Then
                File.WriteAllText(Path.Combine(App.NetDir, "BS15RACC.txt"), sb.ToString)
            Else
                MostraTesto(job.Titolo, sb.ToString)
            End If
            Return nJob
        End Function

        ''' <summary>Shows a text in a window, or writes it to standard output when no window is open.</summary>
        Friend Shared Sub MostraTesto(ByVal strTitolo As String, ByVal strTesto As String)
            Console.Out.WriteLine(strTesto)
            If Not CLE__APP.FinestraAperta() Then Exit Sub
            Dim f As New Form With {.Text = strTitolo, .Size = New Size(900, 600)}
            f.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9), .Text = strTesto})
            f.Show()
        End Sub

        Public Sub ReportImposta(ByVal frm As Form)
            If Not CLE__APP.FinestraAperta() Then
                Console.Error.WriteLine("Imposta stampante")
                Exit Sub
            End If
            Using d As New PrintDialog
                d.ShowDialog(frm)
            End Using
        End Sub
#End Region
    End Class
End Namespace
