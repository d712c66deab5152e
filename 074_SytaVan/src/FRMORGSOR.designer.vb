Imports SytaVan.CLSCOSTANTI
Partial Class FRMORGSOR
    Inherits FRM__CHIL

    Private Moduli_P As Integer
    Private ModuliExt_P As Integer
    Private ModuliSup_P As Integer
    Private ModuliSupExt_P As Integer
    Private ModuliPtn_P As Integer
    Private ModuliPtnExt_P As Integer


    Public oCallParams As CLE__CLDP
    Public oCleGsor As CLEORGSOR
    Public dsGsor As DataSet
    Public dttUm As DataTable
    Private components As System.ComponentModel.IContainer
    Public dttGnno As DataTable

End Class
