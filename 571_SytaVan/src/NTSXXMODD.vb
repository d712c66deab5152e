Option Strict Off
Option Explicit On

''' <summary>
''' The document model box of the document forms (ceModd): a text box for the model code
''' (edModello) checked on table MODELLIDOC of the company. A model the user types and that exists
''' becomes strModelloCodice and raises NTSModelloChanged; a model row that carries a document type
''' (md_tipork) or a series (md_serie) raises NTSModelloTipoDocChanged / NTSModelloSerieChanged with
''' them. Setting strModelloCodice from code (loading a document) raises nothing.
''' Written from its callers (141 FRMVEBOLL, FRMVESEBO).
''' </summary>
Public Class NTSXXMODD
  Inherits NTSUserControl

  Public Event NTSModelloChanged(ByVal sender As Object, ByVal strDato As String)
  Public Event NTSModelloTipoDocChanged(ByVal sender As Object, ByVal strValore As String)
  Public Event NTSModelloSerieChanged(ByVal sender As Object, ByVal strValore As String)

  Public WithEvents lbModello As NTSLabel
  Public WithEvents edModello As NTSTextBoxStr
  Public WithEvents lbDesModello As NTSLabel

  Public FreeLayout As Boolean = False
  Public strModelloSerie As String = ""
  Public strProgramma As String = ""
  ''' <summary>The document types (tipork) a model may be of: those of the form's type combo (LimitaModelliDaComboTipiRk); empty, any.</summary>
  Public lstTipiRk As New List(Of String)
  Protected strModelloCodice_P As String = ""

  Public Sub New()
    MyBase.New()
    lbModello = New NTSLabel
    edModello = New NTSTextBoxStr
    lbDesModello = New NTSLabel
    lbModello.Text = "Modello"
    lbModello.AutoSize = True
    lbModello.Location = New Point(0, 4)
    edModello.Location = New Point(56, 0)
    edModello.Size = New Size(80, 20)
    lbDesModello.AutoSize = True
    lbDesModello.Location = New Point(140, 4)
    Me.Controls.Add(lbModello)
    Me.Controls.Add(edModello)
    Me.Controls.Add(lbDesModello)
  End Sub

  Public Property strModelloCodice() As String
    Get
      Return strModelloCodice_P
    End Get
    Set(ByVal value As String)
      strModelloCodice_P = CLN__STD.NTSCStr(value)
      edModello.Text = strModelloCodice_P
      If strModelloCodice_P = "" Then lbDesModello.Text = ""
    End Set
  End Property

  Public Overridable Sub NTSSetParam(ByRef Menu As CLE__MENU, ByVal strTitle As String, ByVal strProg As String, Optional ByVal objParam As Object = Nothing)
    oMenu = Menu
    If Not Menu Is Nothing Then oApp = Menu.App
    If strTitle <> "" Then lbModello.Text = strTitle
    strProgramma = strProg
    ' Shown only where the installation works with document models: elsewhere the screen's own type combo, which it covers, is used.
    Visible = oApp IsNot Nothing AndAlso oApp.oGvar.bModelliDoc
  End Sub

  ''' <summary>Keeps the document types of the combo's source (a DataTable with a cod column) as the types a model may be of.</summary>
  Public Overridable Sub LimitaModelliDaComboTipiRk(ByVal objDataSource As Object)
    lstTipiRk.Clear()
    Dim dtt As DataTable = TryCast(objDataSource, DataTable)
    If dtt Is Nothing AndAlso TypeOf objDataSource Is DataView Then dtt = CType(objDataSource, DataView).Table
    If dtt Is Nothing OrElse dtt.Columns.Count = 0 Then Exit Sub
    Dim strCol As String = If(dtt.Columns.Contains("cod"), "cod", dtt.Columns(0).ColumnName)
    For Each dtr As DataRow In dtt.Rows
      lstTipiRk.Add(CLN__STD.NTSCStr(dtr(strCol)))
    Next
  End Sub

  Public Overridable Sub edModello_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edModello.Validated
    Dim strCod As String = CLN__STD.NTSCStr(edModello.Text).Trim
    If strCod = strModelloCodice_P Then Exit Sub
    If strCod = "" Then
      strModelloCodice = ""
      RaiseEvent NTSModelloChanged(Me, "")
      Exit Sub
    End If
    If oMenu Is Nothing Then Exit Sub
    Dim frm As FRM__CHIL = TryCast(Me.FindForm(), FRM__CHIL)
    Dim strDitta As String = If(frm Is Nothing, "", frm.DittaCorrente)
    Dim strDescr As String = ""
    Dim dttMod As DataTable = Nothing
    If Not oMenu.ValCodiceDb(strCod, strDitta, "MODELLIDOC", "S", strDescr, dttMod) OrElse dttMod Is Nothing OrElse dttMod.Rows.Count = 0 Then
      oApp.MsgBoxErr("Modello documento '" & strCod & "' inesistente.")
      edModello.Text = strModelloCodice_P
      Exit Sub
    End If
    Dim dtr As DataRow = dttMod.Rows(0)
    Dim strTipork As String = If(dttMod.Columns.Contains("md_tipork"), CLN__STD.NTSCStr(dtr("md_tipork")).Trim, "")
    If strTipork <> "" AndAlso lstTipiRk.Count > 0 AndAlso Not lstTipiRk.Contains(strTipork) Then
      oApp.MsgBoxErr("Il modello documento '" & strCod & "' non è di un tipo documento di questo programma.")
      edModello.Text = strModelloCodice_P
      Exit Sub
    End If
    strModelloCodice = strCod
    lbDesModello.Text = strDescr
    If dttMod.Columns.Contains("md_descr") Then lbDesModello.Text = CLN__STD.NTSCStr(dtr("md_descr"))
    strModelloSerie = If(dttMod.Columns.Contains("md_serie"), CLN__STD.NTSCStr(dtr("md_serie")), "")
    RaiseEvent NTSModelloChanged(Me, strCod)
    If strTipork <> "" Then RaiseEvent NTSModelloTipoDocChanged(Me, strTipork)
    If strModelloSerie <> "" Then RaiseEvent NTSModelloSerieChanged(Me, strModelloSerie)
  End Sub
End Class
