' Declares the controls of a child form built on FRM__CHIL and exposes six read-only integer
' module values. A panel, a grid with its view and several grid columns make up the tabular part,
' while typed text boxes, a combo box and labels show single fields. Every control is declared
' WithEvents so handlers in the class can bind to it. Each property returns the value of its
' matching _P member unchanged.
Imports System.Data.OleDb
Imports SytaVan.CLParametriWizard
Imports SytaVan.CLCostanti
Imports SytaVan.CLDB
Imports SytaVan.CLUtility

Partial Public Class FRMCRCRA2
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' WithEvents lets methods in this class handle these controls' events through Handles clauses,
    ''' and Public lets code outside the form reach them.
    ''' </summary>
    Public WithEvents pnCractopp As SytaVan.NTSPanel
    ''' <summary>
    ''' The grid, its view and the NTSGridColumn fields below form the tabular part of the form; the
    ''' other edit controls each hold a single value.
    ''' </summary>
    Public WithEvents grCractop As SytaVan.NTSGrid
    Public WithEvents grvCractop As SytaVan.NTSGridView
    ''' <summary>
    ''' Edit controls come in three types, NTSTextBoxData, NTSTextBoxNum and NTSTextBoxStr, and most
    ''' sit beside a label with the same suffix.
    ''' </summary>
    Public WithEvents edCa_dataes As SytaVan.NTSTextBoxData
    Public WithEvents lbCa_dataes As SytaVan.NTSLabel
    Public WithEvents edXx_oraes As SytaVan.NTSTextBoxNum
    Public WithEvents edCa_dataprev As SytaVan.NTSTextBoxData
    Public WithEvents lbCa_dataprev As SytaVan.NTSLabel
    Public WithEvents edCa_altrep As SytaVan.NTSTextBoxStr
    Public WithEvents lbCa_altrep As SytaVan.NTSLabel
    Public WithEvents edCa_persona As SytaVan.NTSTextBoxStr
    Public WithEvents lbCa_persona As SytaVan.NTSLabel
    Public WithEvents edCa_luogo As SytaVan.NTSTextBoxStr
    Public WithEvents lbCa_luogo As SytaVan.NTSLabel
    Public WithEvents lbCa_status As SytaVan.NTSLabel
    Public WithEvents cbCa_status As SytaVan.NTSComboBox
    ''' <summary>
    ''' This label has no matching edit control among these fields.
    ''' </summary>
    Public WithEvents lbCa_codtaco As SytaVan.NTSLabel
    Public WithEvents edCa_oggetto As SytaVan.NTSTextBoxStr
    Public WithEvents lbCa_oggetto As SytaVan.NTSLabel
    Public WithEvents cap_opcrmincpr As SytaVan.NTSGridColumn
    Public WithEvents cap_status As SytaVan.NTSGridColumn
    Public WithEvents cap_dataes As SytaVan.NTSGridColumn
    Public WithEvents xxo_oraes As SytaVan.NTSGridColumn
    Public WithEvents xxo_tempes As SytaVan.NTSGridColumn
    Public WithEvents cap_note As SytaVan.NTSGridColumn
    Public WithEvents xxo_nomeoperatore As SytaVan.NTSGridColumn
    ''' <summary>
    ''' The organig and codcamp fields each pair one numeric edit control with two labels, one using
    ''' the lbXx_ prefix.
    ''' </summary>
    Public WithEvents edCa_organig As SytaVan.NTSTextBoxNum
    Public WithEvents lbOg_organig As SytaVan.NTSLabel
    Public WithEvents lbXx_organig As SytaVan.NTSLabel
    Public WithEvents edCa_codcamp As SytaVan.NTSTextBoxNum
    Public WithEvents lbCa_codcamp As SytaVan.NTSLabel
    Public WithEvents lbXx_codcamp As SytaVan.NTSLabel
    ''' <summary>
    ''' These four labels have no paired edit control.
    ''' </summary>
    Public WithEvents lbVers As SytaVan.NTSLabel
    Public WithEvents lbNum As SytaVan.NTSLabel
    Public WithEvents lbSerie As SytaVan.NTSLabel
    Public WithEvents lbAnno As SytaVan.NTSLabel

#Region " Constants "
#End Region

#Region " Dichiarazioni "
#End Region

#Region " Properties "
    ''' <summary>
    ''' Each of these properties has only a getter, so callers can read the module values this form
    ''' holds but can never change them from outside.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            ' Returns the stored value as it is, so repeated reads give the same number until that
            ' member changes.
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            ' Each variant reads only its own _P member, so adding another means a new member and
            ' a matching getter.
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
#End Region

End Class
