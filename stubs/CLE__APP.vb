' Stand-in for the ERP framework's application object: the company, the database, the folders,
' the formats and the messages to the user.
Imports System.IO

Namespace SytaVan
    Public Class CLE__APP
        Public Enum DBTIPO
            DBAZI
        End Enum

        ''' <summary>A database of the application: its connection string.</summary>
        Public Class CLE__DB
            Public Property Connect As String
        End Class

        Public ReadOnly Property Ditta As String
        Public ReadOnly Property ServerDir As String = AppDomain.CurrentDomain.BaseDirectory
        ''' <summary>The folder of the database file, where logs and files are written.</summary>
        Public ReadOnly Property NetDir As String
        Public ReadOnly Property ChildImageDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Images")
        Public ReadOnly Property FormatQta As String = "#,##0.000"
        Public ReadOnly Property FormatImporti As String = "#,##0.00"
        Public ReadOnly Property Db As New CLE__DB
        Public ReadOnly Property DbAp As CLE__DB

        ''' <summary>Opens the company's database file, made from the program's schema when new.</summary>
        Public Sub New(ByVal strFileDb As String, ByVal strDitta As String)
            Ditta = strDitta
            strFileDb = Path.GetFullPath(strFileDb)
            NetDir = Path.GetDirectoryName(strFileDb)
            Dim bNuovo As Boolean = Not File.Exists(strFileDb)
            Db.Connect = "Data Source=" & strFileDb & ";Version=3"
            DbAp = Db
            If bNuovo Then
                Dim cld As New CLD__BASE
                cld.Init(Me)
                cld.Execute(File.ReadAllText(Path.Combine(ServerDir, "Schema.sql")))
            End If
        End Sub

        Public Function Tr(ByVal sender As Object, ByVal nId As Long, ByVal strTesto As String) As String
            Return strTesto
        End Function

        ''' <summary>
        ''' Writes the text to standard error and shows a message box only while a window of the
        ''' program is open; without one the default answer is taken.
        ''' </summary>
        Friend Shared Function Messaggio(ByVal testo As String, ByVal icona As MessageBoxIcon, ByVal bottoni As MessageBoxButtons) As DialogResult
            Console.Error.WriteLine(testo)
            If Not FinestraAperta() Then Return If(bottoni = MessageBoxButtons.YesNo, DialogResult.Yes, DialogResult.OK)
            Return MessageBox.Show(testo, "", bottoni, icona)
        End Function

        Friend Shared Function FinestraAperta() As Boolean
            Return Application.OpenForms.Cast(Of Form).Any(Function(f) f.Visible)
        End Function

        Public Sub MsgBoxErr(ByVal testo As String)
            Messaggio(testo, MessageBoxIcon.Error, MessageBoxButtons.OK)
        End Sub
        Public Sub MsgBoxInfo(ByVal testo As String)
            Messaggio(testo, MessageBoxIcon.Information, MessageBoxButtons.OK)
        End Sub
        Public Sub MsgBoxExclamation(ByVal testo As String)
            Messaggio(testo, MessageBoxIcon.Exclamation, MessageBoxButtons.OK)
        End Sub
        Public Function MsgBoxInfoYesNo_DefYes(ByVal testo As String) As DialogResult
            Return Messaggio(testo, MessageBoxIcon.Question, MessageBoxButtons.YesNo)
        End Function
    End Class
End Namespace
