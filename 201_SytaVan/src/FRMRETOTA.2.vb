' Declares the fields of a child form derived from FRM__CHIL: panels, labels, numeric text boxes,
' buttons, check boxes, radio buttons, one private flag and three binding sources. The constructor
' body is empty, so the binding sources are the only fields given a value when the form is built.
' Dispose releases the components container before handing off to the base form.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLS_CONFIG
Imports SytaVan.CLS_STAMPA
Imports SytaVan.CLS_PARAMETRI
Imports SytaVan.CLS_TIPDOC
Imports SytaVan.BEVECOPA_MAN
Imports SytaVan.CLN__STD.CLN_VARIABILI

Partial Public Class FRMRETOTA
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' The empty body still calls MyBase.New implicitly and runs the field initializers below, but
    ''' it leaves every control field Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Releases the components container only when disposing is True. The base Dispose runs on both
    ''' paths, so cleanup in the base form is never skipped.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Skips the call when no components container was created, which avoids a null reference
        ' during disposal.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses in this partial class attach to each control's events.
    ''' Public access lets other code reach the controls directly.
    ''' </summary>
    Public WithEvents pnFill As SytaVan.NTSPanel
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents lbRiga2 As SytaVan.NTSLabel
    Public WithEvents edxx_totimpon As SytaVan.NTSTextBoxNum
    Public WithEvents lbTotale As SytaVan.NTSLabel
    Public WithEvents edXx_dapagare As SytaVan.NTSTextBoxNum
    Public WithEvents lbDaPagare As SytaVan.NTSLabel
    Public WithEvents edEt_abbuono As SytaVan.NTSTextBoxNum
    Public WithEvents lbAbbuono As SytaVan.NTSLabel
    Public WithEvents edEt_pagato As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_scont1 As SytaVan.NTSTextBoxNum
    Public WithEvents lbSconto As SytaVan.NTSLabel
    Public WithEvents edEt_pagato2 As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_resto As SytaVan.NTSTextBoxNum
    Public WithEvents lbResto As SytaVan.NTSLabel
    Public WithEvents lbBarra2 As SytaVan.NTSLabel
    Public WithEvents cmdPaga2 As SytaVan.NTSButton
    Public WithEvents cmdPaga1 As SytaVan.NTSButton
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents edXx_totspese As SytaVan.NTSTextBoxNum
    Public WithEvents lbSpese As SytaVan.NTSLabel
    Public WithEvents pnPrezzi As SytaVan.NTSPanel
    Public WithEvents pnTastiera As SytaVan.NTSPanel
    Public WithEvents pnBottomDettDoc As SytaVan.NTSPanel
    Public WithEvents ckPrnScontrino As SytaVan.NTSCheckBox
    Public WithEvents ckPrnScreen As SytaVan.NTSCheckBox
    Public WithEvents ckPrnDoc As SytaVan.NTSCheckBox
    ''' <summary>
    ''' The cmd0 to cmd9, cmd00 and cmdPunto buttons form the keypad group together with cmdC,
    ''' cmdScn, cmdMeno and cmdOk.
    ''' </summary>
    Public WithEvents cmdC As SytaVan.NTSButton
    Public WithEvents cmdScn As SytaVan.NTSButton
    Public WithEvents cmdMeno As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents cmd00 As SytaVan.NTSButton
    Public WithEvents cmd0 As SytaVan.NTSButton
    Public WithEvents cmdPunto As SytaVan.NTSButton
    Public WithEvents cmd9 As SytaVan.NTSButton
    Public WithEvents cmd8 As SytaVan.NTSButton
    Public WithEvents cmd7 As SytaVan.NTSButton
    Public WithEvents cmd6 As SytaVan.NTSButton
    Public WithEvents cmd5 As SytaVan.NTSButton
    Public WithEvents cmd4 As SytaVan.NTSButton
    Public WithEvents cmd3 As SytaVan.NTSButton
    Public WithEvents cmd2 As SytaVan.NTSButton
    Public WithEvents cmd1 As SytaVan.NTSButton
    Public WithEvents cmdTastiera As SytaVan.NTSButton
    Public WithEvents opNotaAcc As SytaVan.NTSRadioButton
    Public WithEvents opImpClie As SytaVan.NTSRadioButton
    Public WithEvents opPreventivo As SytaVan.NTSRadioButton
    Public WithEvents opFattura As SytaVan.NTSRadioButton

    ''' <summary>
    ''' Starts as False for every new form instance.
    ''' </summary>
    Private bNoScontrino As Boolean = False

    ''' <summary>
    ''' The New initializers make these three sources non-Nothing from construction on, though they
    ''' stay unbound until a DataSource is assigned.
    ''' </summary>
    Public dcTesta As BindingSource = New BindingSource
    Public dcPratReso As BindingSource = New BindingSource
    Public dcCorpoReso As BindingSource = New BindingSource

End Class
