' Stand-in for the ERP framework's entity base: the data layer made by name, the events to the
' form, the cell checks and the program's log.
Imports System.IO

Namespace SytaVan
    Public Class CLE__BASE
        Public Event RemoteEvent(ByVal sender As Object, ByVal e As NTSEventArgs)

        Public oApp As CLE__APP
        Public oScript As INT__SCRIPT
        Public oCleComm As Object
        Public ocldBase As CLD__BASE
        Public strNomeDal As String = "BD__BASE"
        Public strDittaCorrente As String = ""
        Public dsShared As DataSet
        Public strPrevCelValue As String = ""
        Public CustomClass As Object

        ''' <summary>Creates the data layer named by strNomeDal ("BD15RACC" is class CLD15RACC).</summary>
        Public Overridable Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bFiller1 As Boolean, ByVal strFiller1 As String, ByVal strFiller2 As String) As Boolean
            oApp = App
            oScript = oScriptEngine
            oCleComm = oCleLbmenu
            strDittaCorrente = App.Ditta
            Dim obj As Object = Nothing
            Dim strErr As String = ""
            If Not CLN__STD.NTSIstanziaDll(App.ServerDir, App.NetDir, strNomeDal, strNomeDal, obj, strErr, False, "", "") Then
                Throw New NTSException(strErr)
            End If
            ocldBase = CType(obj, CLD__BASE)
            Return True
        End Function

        Public Sub ThrowRemoteEvent(ByVal e As NTSEventArgs)
            RaiseEvent RemoteEvent(Me, e)
        End Sub

        ''' <summary>The proposed value must suit the column's type.</summary>
        Public Function CheckCellaShort(ByVal e As DataColumnChangeEventArgs, ByRef strErr As String) As Boolean
            If e.ProposedValue Is Nothing OrElse IsDBNull(e.ProposedValue) Then Return True
            Try
                Convert.ChangeType(e.ProposedValue, e.Column.DataType)
                Return True
            Catch ex As Exception
                strErr = "Valore non valido per " & e.Column.ColumnName & ": " & e.ProposedValue.ToString
                Return False
            End Try
        End Function

#Region "Log"
        Public LogFileName As String = ""
        Public LogError As Boolean
        Private oLog As StreamWriter

        Public Function LogStart(ByVal strProg As String, ByVal strIntestazione As String) As Boolean
            LogFileName = Path.Combine(oApp.NetDir, strProg & ".log")
            LogError = False
            oLog = New StreamWriter(LogFileName, False)
            oLog.WriteLine(strIntestazione & Date.Now.ToString("yyyy-MM-dd HH:mm:ss"))
            Return True
        End Function

        ''' <summary>Appends a line; a possible warning sets LogError.</summary>
        Public Sub LogWrite(ByVal strLinea As String, ByVal bPossibileAvviso As Boolean)
            oLog.WriteLine(strLinea)
            If bPossibileAvviso Then LogError = True
        End Sub

        Public Sub LogStop()
            oLog.Close()
        End Sub
#End Region
    End Class
End Namespace
