' Declares the public state of a FRM__CHIL-derived form: a CLE15RACC object, a CLE__CLDP object
' and a DataSet.
Partial Public Class FRM15RACC
  Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

  Private components As System.ComponentModel.IContainer
#Disable Warning BC60010
#Enable Warning BC60010
#End Region

  Public oCle As CLE15RACC
  Public oCallParams As CLE__CLDP


  Public dsTabe as System.Data.DataSet

End Class
