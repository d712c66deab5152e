' Declares a child form class, derived from FRM__CHIL, that holds a CLEMGRCPR object, call
' parameters, four parallel ten-slot value arrays and a set of WithEvents controls. The
' constructor only runs the base constructor. Dispose frees the local component container before
' handing off to the base form's disposal. Option Strict Off lets this file use late binding and
' implicit narrowing conversions.
Option Strict Off

Imports SytaVan.CLN__STD

Partial Public Class FRMMGRCPR
	Inherits FRM__CHIL

	Public oCleRcpr As CLEMGRCPR
	Public oCallParams As CLE__CLDP
	''' <summary>
	''' An upper bound of 9 gives each of these four arrays ten elements, indices 0 through 9.
	''' Decimal slots start at 0, and Date slots start at the default Date value, midnight on 1
	''' January of year 1.
	''' </summary>
	Public dPrezzoNew(9) As Decimal
	Public dPrezzoOld(9) As Decimal
	Public dtDataOld(9) As Date
	Public dPrezzoNewTxt(9) As Decimal

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Only runs the base constructor. None of the WithEvents control fields below is created here,
    ''' so each stays Nothing until assigned.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' When disposing is True, the call comes from an explicit Dispose, so managed components are
    ''' released. When it is False, they are left alone. The base Dispose runs in both cases.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Can be Nothing, which is why Dispose checks it before calling components.Dispose().
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, any Handles clauses bound to them follow whatever
    ''' control the field holds. Assigning a new control moves the handlers to it.
    ''' </summary>
    Public WithEvents lbCodart As NTSLabel
    Public WithEvents edCodart As NTSTextBoxStr
    Public WithEvents lbDescodart As NTSLabel
    Public WithEvents lbPrezzoBase As NTSLabel
    Public WithEvents edPrezzoBase As NTSTextBoxNum
    Public WithEvents lbUltimoCosto As NTSLabel
    Public WithEvents edUltimoCosto As NTSTextBoxNum
    Public WithEvents lbScostamento As NTSLabel
    Public WithEvents edScostamento As NTSTextBoxNum
    Public WithEvents lbLabel1 As NTSLabel
    Public WithEvents lbDataEffetto As NTSLabel
    Public WithEvents edDataEffetto As NTSTextBoxData
    Public WithEvents lbQuantIni As NTSLabel
    Public WithEvents edQuantIni As NTSTextBoxNum
    Public WithEvents lbQuantFin As NTSLabel
    Public WithEvents edQuantFin As NTSTextBoxNum
    Public WithEvents lbRicMar As NTSLabel
    Public WithEvents lbArrotondamento As NTSLabel
    Public WithEvents edArrotondamento As NTSTextBoxNum
    Public WithEvents lbPercRicMar As NTSLabel
    Public WithEvents edPerc1 As NTSTextBoxNum
    Public WithEvents edPerc2 As NTSTextBoxNum
    Public WithEvents lbRelazioneListini As NTSLabel
    Public WithEvents edRelazioneListini As NTSTextBoxStr
    Public WithEvents fmListini As NTSGroupBox
    Public WithEvents lbLabel5 As NTSLabel
    Public WithEvents lbLabel4 As NTSLabel
    Public WithEvents lbLabel3 As NTSLabel
    Public WithEvents lbLabel2 As NTSLabel
    Public WithEvents lbLabel13 As NTSLabel
    Public WithEvents lbLabel12 As NTSLabel
    Public WithEvents lbLabel11 As NTSLabel
    Public WithEvents lbLabel10 As NTSLabel
    Public WithEvents lbLabel9 As NTSLabel
    Public WithEvents lbLabel8 As NTSLabel
    Public WithEvents lbLabel7 As NTSLabel
    Public WithEvents lbLabel6 As NTSLabel
    ''' <summary>
    ''' The numbered price and date controls come in series 1 to 8. Their declaration order does not
    ''' affect behaviour.
    ''' </summary>
    Public WithEvents edPrezzoNew6 As NTSTextBoxNum
    Public WithEvents edPrezzoNew5 As NTSTextBoxNum
    Public WithEvents edPrezzoNew4 As NTSTextBoxNum
    Public WithEvents edPrezzoNew3 As NTSTextBoxNum
    Public WithEvents edPrezzoNew2 As NTSTextBoxNum
    Public WithEvents edPrezzoNew1 As NTSTextBoxNum
    Public WithEvents edPrezzoNew8 As NTSTextBoxNum
    Public WithEvents edPrezzoNew7 As NTSTextBoxNum
    Public WithEvents edPrezzoOld5 As NTSTextBoxNum
    Public WithEvents edPrezzoOld4 As NTSTextBoxNum
    Public WithEvents edPrezzoOld3 As NTSTextBoxNum
    Public WithEvents edPrezzoOld2 As NTSTextBoxNum
    Public WithEvents edPrezzoOld1 As NTSTextBoxNum
    Public WithEvents edPrezzoOld8 As NTSTextBoxNum
    Public WithEvents edPrezzoOld7 As NTSTextBoxNum
    Public WithEvents edPrezzoOld6 As NTSTextBoxNum
    Public WithEvents edDataPrec1 As NTSTextBoxData
    Public WithEvents edDataPrec8 As NTSTextBoxData
    Public WithEvents edDataPrec7 As NTSTextBoxData
    Public WithEvents edDataPrec6 As NTSTextBoxData
    Public WithEvents edDataPrec5 As NTSTextBoxData
    Public WithEvents edDataPrec4 As NTSTextBoxData
    Public WithEvents edDataPrec3 As NTSTextBoxData
    Public WithEvents edDataPrec2 As NTSTextBoxData
    Public WithEvents cmdRicalcola As NTSButton
    Public WithEvents cmdOk As NTSButton
    Public WithEvents cmdAnnulla As NTSButton
    Public WithEvents pnPanel1 As NTSPanel
    Public WithEvents edRicMar As NTSTextBoxStr
#End Region
End Class
