' Declares the designer-side half of a child form: a toolbar with its bar manager, two group
' boxes, a list box and a grid with its view and columns, plus public fields for a data set, a
' binding source and two other objects. Six read-only properties expose integer fields that start
' at fixed values and have no setters. Disposal releases the designer's component container before
' the base form does its own cleanup.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab
Imports DevExpress.Utils.Menu
Imports SytaVan.CLN__STD


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM__NUME
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Public so that other code can reach these objects directly, and they stay Nothing until
    ''' something assigns them.
    ''' </summary>
    Public oCleNume As CLE__NUME
    Public oCallParams As CLE__CLDP
    Public dsNume As DataSet
    ''' <summary>
    ''' Created as part of field initialisation, so it exists from construction and is Nothing only
    ''' if other code replaces it.
    ''' </summary>
    Public dcNume As New BindingSource
    ''' <summary>
    ''' Both plain and extended values start at 1073741823, while the Sup and Ptn pairs below start
    ''' at 0. The properties only read these fields.
    ''' </summary>
    Dim Moduli_P As Integer = 1073741823
    Dim ModuliExt_P As Integer = 1073741823
    Dim ModuliSup_P As Integer = 0
    Dim ModuliSupExt_P As Integer = 0
    Dim ModuliPtn_P As Integer = 0
    Dim ModuliPtnExt_P As Integer = 0
    ''' <summary>
    ''' Starts as an empty string and is public, so any caller can read or overwrite the current
    ''' selection.
    ''' </summary>
    Public strTipoSelected As String = ""

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' Runs the base form's constructor, which also triggers the field initialisers above, such
        ' as the new BindingSource.
        MyBase.New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only when the call comes from Dispose and not from a
        ' finaliser, and only if it was ever created, which avoids a null reference.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called on every path, whether or not disposing is True, so the base form always gets to
        ' release its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles attach to these controls, and it rewires them
    ''' whenever the field is reassigned.
    ''' </summary>
    Public WithEvents SolnonexBarManager1 As NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbNuovo As NTSBarButtonItem
    Public WithEvents tlbSalva As NTSBarButtonItem
    Public WithEvents tlbCancella As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents tlbInizAnno As NTSBarMenuItem
    Public WithEvents tlbCambioDitta As NTSBarMenuItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents fmTipo As NTSGroupBox
    Public WithEvents fmNumerazioni As NTSGroupBox
    Public WithEvents liTipo As NTSListBox
    Public WithEvents grDati As NTSGrid
    Public WithEvents grvDati As NTSGridView
    ''' <summary>
    ''' The grid columns are also WithEvents fields, so per-column events can be handled through the
    ''' same Handles mechanism.
    ''' </summary>
    Public WithEvents tb_numserie As NTSGridColumn
    Public WithEvents tb_numcodl As NTSGridColumn
    Public WithEvents tb_numprog As NTSGridColumn
    Public WithEvents tb_numdata As NTSGridColumn
    Public WithEvents tb_numprog2 As NTSGridColumn
    Public WithEvents tb_numdata2 As NTSGridColumn
    Public WithEvents tb_numval As NTSGridColumn
    Public WithEvents GridColumn11 As NTSGridColumn
    Public WithEvents xx_numcodl As NTSGridColumn
    Public WithEvents GridColumn19 As NTSGridColumn
    Public WithEvents GridColumn110 As NTSGridColumn
    Public WithEvents xx_tipo As NTSGridColumn
    Public WithEvents xx_num As NTSGridColumn
    Public WithEvents xx_numserie As NTSGridColumn
    Public WithEvents GridColumn112 As NTSGridColumn
    Public WithEvents xx_numserie1 As NTSGridColumn
    Public WithEvents GridColumn113 As NTSGridColumn
    Public WithEvents tb_numtipo As NTSGridColumn
    Public WithEvents xx_codfam As NTSGridColumn
    Public WithEvents xx_codart As NTSGridColumn
    Public WithEvents xx_mastro As NTSGridColumn
    Public WithEvents xx_numserie2 As NTSGridColumn
    Public WithEvents xx_codroot As NTSGridColumn
    Public WithEvents tb_alfpro As NTSGridColumn
    Public WithEvents tb_note As NTSGridColumn

    ''' <summary>
    ''' Each property returns its backing field as it stands, so a change to a _P field is seen by
    ''' every later read.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

End Class
