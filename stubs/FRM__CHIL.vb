' Stand-in for the ERP framework's child form base: the app and menu objects, the visibility rules
' and scripts (none here), and the help answered on F1.
Namespace SytaVan
    Public Class FRM__CHIL
        Inherits Form
        Public oApp As CLE__APP
        Public oMenu As CLE__MENU
        Public oScript As INT__SCRIPT
        Public DittaCorrente As String = ""
        Public GctlTipoDoc As String = ""
        Public dttSmartArt As New DataTable

        ''' <summary>No visibility rules are installed here.</summary>
        Public Sub GctlSetRoules()
        End Sub

        Public Sub GctlSetVisible(ByVal item As DevExpress.XtraBars.BarItem)
            item.Visible = True
        End Sub

        Public Sub GctlSetEnable(ByVal item As DevExpress.XtraBars.BarItem)
            item.Enabled = True
        End Sub

        ''' <summary>No scripts are installed here.</summary>
        Public Function NTSScriptExec(ByVal strEvento As String, ByVal sender As Object, ByVal params As Object) As Object
            Return Nothing
        End Function

        ''' <summary>Commits the edit in progress in the active grid.</summary>
        Public Sub ValidaLastControl()
            Dim c As Control = ActiveControl
            While c IsNot Nothing AndAlso Not TypeOf c Is DataGridView
                c = c.Parent
            End While
            If c IsNot Nothing Then CType(c, DataGridView).EndEdit()
        End Sub

        ''' <summary>The report's own selection formula joined with the program's.</summary>
        Public Function CrpeResolveFormula(ByVal sender As Object, ByVal strFormulaReport As String, ByVal strFormula As String) As String
            If strFormulaReport.Trim = "" Then Return strFormula
            Return "(" & strFormulaReport & ") AND (" & strFormula & ")"
        End Function

        ''' <summary>The host has no zoom on a field.</summary>
        Public Sub NTSCallStandardZoom()
        End Sub

        Public Sub New()
            KeyPreview = True
        End Sub

        ''' <summary>F1 shows the host's help for the form.</summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyData = Keys.F1 Then
                e.Handled = True
                CLE__MENU.MostraTesto("Guida", "Guida di " & Name & " - " & Text)
            End If
            MyBase.OnKeyDown(e)
        End Sub
    End Class
End Namespace
