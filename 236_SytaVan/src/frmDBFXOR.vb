' Declares the fields of a child form, derived from FRM__CHIL, that collects filter choices as
' from/to pairs for Conto, Codart, Datord and Datcons, along with order number and year fields and
' OK/Annulla buttons. Each filter group pairs Tutti/Alcuni (and sometimes Selezione) radio buttons
' with Ini/Fin edit boxes. Public fields hold a CLEORGNOF object, call parameters and two date
' ranges that outside code can read or set.
Imports SytaVan.CLN__STR
Imports SytaVan.CLA__DOCG
Imports SytaVan.CLA_DATI_CRYSTAL
Imports SytaVan.CLDOCUMENTO
Imports SytaVan.CLE__CLDP


Partial Public Class FRMDBFXOR
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses. Because
    ''' the fields are Public, any code holding the form can reach every control.
    ''' </summary>
    Public WithEvents optContoSelezione As SytaVan.NTSRadioButton
    Public WithEvents optContoTutti As SytaVan.NTSRadioButton
    Public WithEvents lbContoFin As SytaVan.NTSLabel
    Public WithEvents edDatordIni As SytaVan.NTSTextBoxData
    Public WithEvents fmPulsanti As SytaVan.NTSGroupBox
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents fmClienti As SytaVan.NTSGroupBox
    Public WithEvents optContoAlcuni As SytaVan.NTSRadioButton
    Public WithEvents cmdContoSelezione As SytaVan.NTSButton
    Public WithEvents edContoIni As SytaVan.NTSTextBoxNum
    Public WithEvents edContoFin As SytaVan.NTSTextBoxNum
    Public WithEvents fmArticoli As SytaVan.NTSGroupBox
    Public WithEvents optArticoloAlcuni As SytaVan.NTSRadioButton
    Public WithEvents cmdArticoloSelezione As SytaVan.NTSButton
    Public WithEvents optArticoloTutti As SytaVan.NTSRadioButton
    Public WithEvents optArticoloSelezione As SytaVan.NTSRadioButton
    Public WithEvents lbCodartFin As SytaVan.NTSLabel
    Public WithEvents edCodartFin As SytaVan.NTSTextBoxStr
    Public WithEvents edCodartIni As SytaVan.NTSTextBoxStr
    Public WithEvents fmDatord As SytaVan.NTSGroupBox
    Public WithEvents optDatordAlcuni As SytaVan.NTSRadioButton
    Public WithEvents optDatordTutti As SytaVan.NTSRadioButton
    Public WithEvents lbDatordFin As SytaVan.NTSLabel
    Public WithEvents edDatordFin As SytaVan.NTSTextBoxData
    Public WithEvents fmDatcons As SytaVan.NTSGroupBox
    Public WithEvents edDatconsFin As SytaVan.NTSTextBoxData
    Public WithEvents optDatconsAlcuni As SytaVan.NTSRadioButton
    Public WithEvents optDatconsTutti As SytaVan.NTSRadioButton
    Public WithEvents lbDatconsFin As SytaVan.NTSLabel
    Public WithEvents edDatconsIni As SytaVan.NTSTextBoxData
    Public WithEvents fmNumord As SytaVan.NTSGroupBox
    Public WithEvents edNumordIni As SytaVan.NTSTextBoxNum
    Public WithEvents edAnnoIni As SytaVan.NTSTextBoxNum

    ''' <summary>
    ''' These are Nothing until something assigns them, so any code that uses them must run after
    ''' that assignment.
    ''' </summary>
    Public oCleGnof As CLEORGNOF
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' The Dal/Al pairs are from/to bounds. Nothing here sets them, so they start at the default
    ''' value of Date.
    ''' </summary>
    Public dtDataEmissDal As Date
    Public dtDataEmissAl As Date

    Public dtDataConsDal As Date
    Public dtDataConsAl As Date

    ''' <summary>
    ''' This container stays Nothing until it is assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
End Class
