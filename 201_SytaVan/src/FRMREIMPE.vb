' Declares part of a child form class, holding public parameter objects and five DataTables that
' other code can assign or read.
Imports System.Data.OleDb
Partial Public Class FRMREIMPE
    Inherits SytaVan.FRM__CHIL

    Private components As System.ComponentModel.IContainer

    Public oCallParams As CLE__CLDP
    Public oCleGsre As CLEREGSRE
    ''' <summary>
    ''' These tables have no initializer, so each stays Nothing until assigned.
    ''' </summary>
    Public dttTesta As DataTable
    Public dttRighe As DataTable
    Public dttAcconti As DataTable
    Public dttComande As DataTable
    Public dttZoom As DataTable
End Class
