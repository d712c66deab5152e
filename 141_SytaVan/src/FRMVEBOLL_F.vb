' Declares part of a form class derived from FRM__CHIL, holding public data fields and six private
' integers, with no methods here.
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Menu

Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL


#Region " Codice generato dalla gestione Form Windows"
    ''' <summary>
    ''' Public fields start as Nothing and can be set from outside the form.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    Public oCleBoll As CLEVEBOLL
    Public dsBoll As DataSet
    Public dttUm As DataTable

#End Region

    ' Obbligatoria per la finestra di Progettazione Windows Form
    ' Può essere modificata in Progettazione Windows Form.  
    ' Non modificarla nell'editor del codice.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These six integers start at zero and are reachable from every partial part of this class.
    ''' </summary>
    Private Moduli_P As Integer
    Private ModuliExt_P As Integer
    Private ModuliSup_P As Integer
    Private ModuliSupExt_P As Integer
    Private ModuliPtn_P As Integer
    Private ModuliPtnExt_P As Integer

End Class
