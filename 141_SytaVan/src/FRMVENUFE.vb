Imports System.Data.Common
Imports SytaVan.CLDP__GF
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__CATA
Imports SytaVan.CLEN__BASE
Imports System.Data.Sql
Imports System.Data.SqlClient
Partial Public Class FRMVENUFE
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' These are plain public fields rather than properties, so assigning one runs no code in this
    ''' class and raises no notification.
    ''' </summary>
    Public oCleBoll As CLEVEBOLL
    Public oCallParams As CLE__CLDP
    Public dsNufe As DataSet
    Public dcTesta As BindingSource
    Public dcRigheFE As BindingSource
    Public dcRighe As BindingSource
    Public dcIvaFE As BindingSource
    Public dcIva As BindingSource

    ' se bAnnullato = true chi ha chiamato FRMVENUFE annulla il lavoro, ovvero esce senza modificare nulla
    Public bAnnullato As Boolean
    ' serve a stabilire quante righe sono state "copiate" direttamente rispetto al lavoro del batch
    Public nRowCopied As Integer
    Public bDaAnnulla As Boolean

    ''' <summary>
    ''' Declared without New, so it stays Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
