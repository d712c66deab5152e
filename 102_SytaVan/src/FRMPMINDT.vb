' Declares the state of a child form derived from FRM__CHIL: a CLEPMAVUT object, a CLE__CLDP
' object and a set of panels, text boxes, labels, buttons, a check box, a combo box, a group box
' and a tab control with four pages. Every control is declared WithEvents, so the class's methods
' can attach event handlers to them with Handles clauses.
Imports SytaVan.CLN__STD
Imports SytaVan.CLNPMAVUT
Imports System.Data.SqlClient

Imports SytaVan.CLETDAG

Partial Public Class FRMPMINDT
    Inherits FRM__CHIL

    ''' <summary>
    ''' Both object fields are Public and have no initializer, so they stay Nothing until code
    ''' inside or outside the form assigns them.
    ''' </summary>
    Public oCleAvut As CLEPMAVUT
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Assigning a new control to a WithEvents field detaches Handles-bound handlers from the old
    ''' control and attaches them to the new one.
    ''' </summary>
    Public WithEvents pnIndt As NTSPanel
    Public WithEvents edDocumento As NTSTextBoxNum
    Public WithEvents lbDocumento As NTSLabel
    Public WithEvents edTask As NTSTextBoxNum
    Public WithEvents lbTask As NTSLabel
    Public WithEvents edCommessa As NTSTextBoxNum
    Public WithEvents lbCommessa As NTSLabel
    Public WithEvents cmdAnnulla As NTSButton
    Public WithEvents cmdOk As NTSButton
    Public WithEvents lbNomedocf As NTSLabel
    Public WithEvents edNomedocf As NTSTextBoxStr
    Public WithEvents lbNomedoc As NTSLabel
    Public WithEvents edNomedoc As NTSTextBoxStr
    Public WithEvents lbNomemodf As NTSLabel
    Public WithEvents edNomemodf As NTSTextBoxStr
    Public WithEvents lbNomemod As NTSLabel
    Public WithEvents edNomemod As NTSTextBoxStr
    Public WithEvents lbSottocartella As NTSLabel
    Public WithEvents edSottocartella As NTSTextBoxStr
    Public WithEvents tsIndt As NTSTabControl
    Public WithEvents NtsTabPage1 As NTSTabPage
    Public WithEvents pnPag1 As NTSPanel
    Public WithEvents NtsTabPage2 As NTSTabPage
    Public WithEvents NtsTabPage3 As NTSTabPage
    Public WithEvents NtsTabPage4 As NTSTabPage
    Public WithEvents ckEseguito As NTSCheckBox
    Public WithEvents cbInvio As NTSComboBox
    Public WithEvents lbInvio As NTSLabel
    Public WithEvents lbDataelab As NTSLabel
    Public WithEvents edDataelab As NTSTextBoxData
    Public WithEvents fmDoc As NTSGroupBox
    Public WithEvents cmdProcedi As NTSButton
    Public WithEvents lbDes As NTSLabel
    Public WithEvents edDes As NTSTextBoxStr
    Public WithEvents lbDoc As NTSLabel
    Public WithEvents edDoc As NTSTextBoxStr
    Public WithEvents lbAnno As NTSLabel
    Public WithEvents lbNumero As NTSLabel
    Public WithEvents lbSerie As NTSLabel
    Public WithEvents edAnno As NTSTextBoxNum
    Public WithEvents edNumero As NTSTextBoxNum
    Public WithEvents edSerie As NTSTextBoxStr
    Public WithEvents lbRifCliente As NTSLabel
    Public WithEvents edRifCliente As NTSTextBoxStr
    Public WithEvents lbOggetto As NTSLabel
    Public WithEvents edOggetto As NTSTextBoxStr
    Public WithEvents lbOperat As NTSLabel
    Public WithEvents edOperat As NTSTextBoxStr
    ''' <summary>
    ''' Declared as an IContainer and left Nothing until it is assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
