' Declares a child form derived from FRM__CHIL, holding public parameter and environment objects,
' a DataSet with a BindingSource, and WithEvents controls named after payment fields. Six
' read-only integer properties return private module values. Disposal releases the component
' container before handing off to the base form.
Imports SytaVan.CLN__STD
Imports System
Imports System.Data
Imports System.Math

Partial Public Class FRM__PAGA
    Inherits FRM__CHIL

    Public oCallParams As CLE__CLDP
    Public oClePaga As CLE__PAGA  ' Ambiente

    Public dsPaga As DataSet
    ''' <summary>
    ''' The BindingSource is created together with the form, while dsPaga stays Nothing until
    ''' something assigns it.
    ''' </summary>
    Public dcPaga As New BindingSource

    ''' <summary>
    ''' Moduli_P and ModuliExt_P start at 1073741823, while the Sup and Ptn pairs start at zero.
    ''' Only code inside this class can change them, because the properties below are read-only.
    ''' </summary>
    Private Moduli_P As Integer = 1073741823

    Private ModuliExt_P As Integer = 1073741823

    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0

    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of the class attach to these controls through Handles clauses. Each
    ''' field is Nothing until assigned.
    ''' </summary>
    Public WithEvents edTb_codpaga As NTSTextBoxNum
    Public WithEvents lbTb_codpaga As NTSLabel
    Public WithEvents lbTb_despaga As NTSLabel
    Public WithEvents edTb_numrate As NTSTextBoxNum
    Public WithEvents lbTb_numrate As NTSLabel
    Public WithEvents edTb_gioiniz As NTSTextBoxNum
    Public WithEvents edTb_gioperi As NTSTextBoxNum
    Public WithEvents edTb_gioiniz2 As NTSTextBoxNum
    Public WithEvents lbTb_gioiniz As NTSLabel
    Public WithEvents lbTb_gioiniz2 As NTSLabel
    Public WithEvents lbTb_gioperi As NTSLabel
    Public WithEvents lbTb_scopaga As NTSLabel
    Public WithEvents lbTb_speinca As NTSLabel
    Public WithEvents edTb_scopaga As NTSTextBoxNum
    Public WithEvents edTb_speinca As NTSTextBoxNum
    Public WithEvents lbTb_concassp As NTSLabel
    Public WithEvents edTb_concassp As NTSTextBoxNum
    Public WithEvents lbXx_concassp As NTSLabel
    Public WithEvents lbTb_datafdec As NTSLabel
    Public WithEvents cbTb_tippaga As NTSComboBox
    Public WithEvents cbTb_decpaga As NTSComboBox
    Public WithEvents edTb_datafdec As NTSTextBoxData
    Public WithEvents edTb_despaga As NTSTextBoxStr
    Public WithEvents ckTb_shiftm As NTSCheckBox
    Public WithEvents lbTb_mesees As NTSLabel
    Public WithEvents edTb_mesees1 As NTSTextBoxNum
    Public WithEvents edTb_mesees2 As NTSTextBoxNum
    Public WithEvents cbTb_prirata As NTSComboBox
    Public WithEvents lbTb_giofiss As NTSLabel
    Public WithEvents edTb_giofiss As NTSTextBoxNum
    Public WithEvents cbTb_tipincecr As NTSComboBox
    Public WithEvents fmCondPart As NTSGroupBox
    Public WithEvents ckTb_flcondp As NTSCheckBox

    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components may still be Nothing, so it is disposed only on an explicit dispose with a
        ' container present. Finalizer calls, where disposing is False, skip it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases so FRM__CHIL can release its own resources.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Each property returns its backing field unchanged. With no setter, outside callers can read
    ''' these values but never alter them.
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
