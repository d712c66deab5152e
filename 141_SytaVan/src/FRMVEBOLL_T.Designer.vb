Partial Class FRMVEBOLL_T
  Inherits FRM__CHIL

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  Friend WithEvents NtsBarManager1 As SytaVan.NTSBarManager

  Public oCallParams As CLE__CLDP
  Public oCleBoll As CLEVEBOLL
  Public dsBoll As DataSet
  Public dttUm As DataTable

End Class
