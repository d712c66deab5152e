Imports System.Data.SqlClient
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLEORGSOR
Imports System.Windows.Forms
Imports SytaVan.CLE__CHKA
Imports System.ComponentModel

Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL


    ''' <summary>
    ''' These fields are Public, not Friend like the controls above, so code outside this assembly
    ''' can read and replace them. Renaming one breaks such callers.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    Public oCleGsor As CLEORGSOR
    ''' <summary>
    ''' Each object field starts as Nothing until assigned, so using a member of it before then
    ''' throws NullReferenceException.
    ''' </summary>
    Public dsGsor As DataSet
    Public dttUm As DataTable

    'Variabile per verificare che il caricamento del documento sia terminato
    ''' <summary>
    ''' Components added to this container are disposed when the container itself is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Public dttGnno As DataTable
End Class
