' Stand-in for the ERP framework's standard library: conversions, SQL literals, errors and the
' creation of a program's classes by name.
Imports System.Globalization
Imports System.IO
Imports System.Reflection

Namespace SytaVan
    Public NotInheritable Class CLN__STD
        Public Const SerieMaxLen As Integer = 3
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        Private Shared Function Vuoto(ByVal o As Object) As Boolean
            Return o Is Nothing OrElse IsDBNull(o) OrElse (TypeOf o Is String AndAlso CStr(o).Trim = "")
        End Function

        Public Shared Function NTSCStr(ByVal o As Object) As String
            If o Is Nothing OrElse IsDBNull(o) Then Return ""
            Return o.ToString
        End Function

        Public Shared Function NTSCDec(ByVal o As Object) As Decimal
            If Vuoto(o) OrElse Not IsNumeric(o) Then Return 0
            Return CDec(o)
        End Function

        Public Shared Function NTSCInt(ByVal o As Object) As Integer
            Return CInt(NTSCDec(o))
        End Function

        ''' <summary>The date of o; 1900-01-01, read as "unset", when o is empty or no date.</summary>
        Public Shared Function NTSCDate(ByVal o As Object) As Date
            If TypeOf o Is Date Then Return CDate(o)
            Dim d As Date
            If Not Vuoto(o) AndAlso Date.TryParse(o.ToString, d) Then Return d
            Return New Date(1900, 1, 1)
        End Function

        Public Shared Function CStrSQL(ByVal o As Object) As String
            If o Is Nothing OrElse IsDBNull(o) Then Return "NULL"
            Return "'" & o.ToString.Replace("'", "''") & "'"
        End Function

        ''' <summary>A date literal in the form the database stores dates; NULL for DBNull.</summary>
        Public Shared Function CDataSQL(ByVal o As Object) As String
            If o Is Nothing OrElse IsDBNull(o) Then Return "NULL"
            Return "'" & NTSCDate(o).ToString("yyyy-MM-dd HH:mm:ss", Inv) & "'"
        End Function

        Public Shared Function CDblSQL(ByVal o As Object) As String
            Return NTSCDec(o).ToString(Inv)
        End Function

        Public Shared Function ArrDbl(ByVal d As Decimal, ByVal nDecimali As Integer) As Decimal
            Return Math.Round(d, nDecimali, MidpointRounding.AwayFromZero)
        End Function

        Public Shared Function ValoriUguali(ByVal a As String, ByVal b As String) As Boolean
            Return a = b
        End Function

        ''' <summary>A text as a report formula's string literal.</summary>
        Public Shared Function ConvStrRpt(ByVal s As String) As String
            Return "'" & s.Replace("'", "''") & "'"
        End Function

        ''' <summary>Writes the error to standard error, and shows it while a window is open.</summary>
        Public Shared Sub GestErr(ByVal ex As Exception, ByVal sender As Object, Optional ByVal strSQL As String = "")
            Dim testo As String = ex.Message & If(strSQL <> "", vbCrLf & "SQL: " & strSQL, "")
            CLE__APP.Messaggio(testo, MessageBoxIcon.Error, MessageBoxButtons.OK)
        End Sub

        ''' <summary>Finds a program class by name in the loaded assemblies or in SytaVan.dll.</summary>
        Friend Shared Function TrovaTipo(ByVal nome As String) As Type
            For Each a As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                Dim t As Type = a.GetType("SytaVan." & nome)
                If t IsNot Nothing Then Return t
            Next
            Dim dll As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SytaVan.dll")
            If File.Exists(dll) Then Return Assembly.LoadFrom(dll).GetType("SytaVan." & nome)
            Return Nothing
        End Function

        ''' <summary>Creates a program's class by its ERP name: "BE15RACC" is class CLE15RACC.</summary>
        Public Shared Function NTSIstanziaDll(ByVal strServerDir As String, ByVal strNetDir As String, ByVal strDll As String, ByVal strClasse As String, ByRef obj As Object, ByRef strErrore As String, ByVal bFiller1 As Boolean, ByVal strFiller1 As String, ByVal strFiller2 As String) As Boolean
            Try
                Dim t As Type = TrovaTipo("CL" & strClasse.Substring(1))
                If t Is Nothing Then
                    strErrore = "Classe " & strClasse & " non trovata"
                    Return False
                End If
                obj = Activator.CreateInstance(t)
                Return True
            Catch ex As Exception
                strErrore = ex.Message
                Return False
            End Try
        End Function

        Public Shared Function CheckInvokeCustomFunction(ByVal oCustom As Object, ByVal sender As Object, ByVal method As MethodBase, ByVal params As ArrayList, ByRef retval As Object) As Boolean
            ' No customisations are installed here.
            Return False
        End Function

        ''' <summary>Starts the program named; where it is missing, shows the file as text.</summary>
        Public Shared Sub NTSProcessStart(ByVal strProgram As String, ByVal strArgs As String)
            Try
                Process.Start(New ProcessStartInfo(strProgram, strArgs) With {.UseShellExecute = False})
            Catch ex As ComponentModel.Win32Exception
                CLE__MENU.MostraTesto(strArgs, File.ReadAllText(strArgs))
            End Try
        End Sub
    End Class

    Public Class NTSException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    ''' <summary>An entity's event: an empty type carries a message for the user.</summary>
    Public Class NTSEventArgs
        Inherits EventArgs
        Public ReadOnly Property TipoEvento As String
        Public ReadOnly Property Message As String
        Public Sub New(ByVal tipoEvento As String, ByVal message As String)
            Me.TipoEvento = tipoEvento
            Me.Message = message
        End Sub
    End Class

    ''' <summary>Script engine, call parameters and shared controls: none are used here.</summary>
    Public Class INT__SCRIPT
    End Class
    Public Class CLE__CLDP
    End Class
    Public Class CLE__EVNT
    End Class
End Namespace
