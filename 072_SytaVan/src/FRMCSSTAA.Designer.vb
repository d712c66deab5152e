Partial Public Class FRMCSSTAA
    Inherits SytaVan.FRM__CHIL

    Public oCleStaa As CLECSSTAA
    Public oCallParams As CLE__CLDP
#Region "Codice generato da Progettazione Windows Form"
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


#End Region
End Class
