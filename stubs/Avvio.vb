' Stand-in for the ERP host's start: opens a child program for one company and database file.
Namespace SytaVan
    Public Class Avvio
        ''' <summary>Arguments: database file, company code, child program (FRM15RACC).</summary>
        <STAThread>
        Public Shared Function Main(ByVal args() As String) As Integer
            If args.Length < 3 Then
                Console.Error.WriteLine("Uso: NTSHost.exe <file database> <ditta> <programma>")
                Return 2
            End If
            Application.EnableVisualStyles()
            Dim frm As Form = New CLE__MENU(New CLE__APP(args(0), args(1))).ApriProgramma(args(2))
            If frm Is Nothing Then Return 1
            Application.Run(frm)
            Return 0
        End Function
    End Class
End Namespace
