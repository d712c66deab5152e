' Declares part of the partial form class FRMORGSOR_F, derived from FRM__CHIL: public fields for a
' DataSet, two DataTables and objects of types CLE__CLDP and CLEORGSOR, plus a private component
' container.
Imports System.Math
Imports System.Data
Imports System.Data.OleDb
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports System.Drawing
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports System.Windows.Forms

Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL


#Region "Metodi Generati"

#End Region
    Public oCallParams As CLE__CLDP
    Public oCleGsor As CLEORGSOR
    Public dsGsor As System.Data.DataSet
    Public dttUm As DataTable

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' dttGnno, like dttUm, is a standalone DataTable field; the shown code does not link either
    ''' one to dsGsor.
    ''' </summary>
    Public dttGnno As DataTable


End Class
