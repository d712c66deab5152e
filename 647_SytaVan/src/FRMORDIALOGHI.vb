Option Strict Off
Option Explicit On

''' <summary>
''' The side windows of the orders screen (074 FRMORGSOR) that no part held, written from its
''' calls: each shows or edits part of the open order of the entity it is given (CLEORGSOR).
''' </summary>
Public Class FRMORSEDO
  Inherits FRMVEDIALOGBASE

  ''' <summary>The orders picked (td_tipork, td_anno, td_serie, td_numord ...), in the order of the list.</summary>
  Public dttOut As DataTable = Nothing
  Public oCleGsor As CLEORGSOR = Nothing
  Protected grdOrdini As DataGridView

  Public Sub New()
    MyBase.New()
    Name = "FRMORSEDO" : Text = "Ricerca ordini"
    ClientSize = New Size(720, 400)
    CreaPulsanti()
  End Sub

  Public Overridable Sub InitEntity(ByVal oCle As CLEORGSOR)
    oCleGsor = oCle
  End Sub

  ''' <summary>The orders of the call's type (strPar1), series (strPar2) and year (strPar3), with their account's name.</summary>
  Protected Overrides Sub OnShown(ByVal e As EventArgs)
    MyBase.OnShown(e)
    If oCallParams Is Nothing OrElse oCleGsor Is Nothing Then Return
    Dim dtt As DataTable = oCleGsor.oCldGsor.OpenRecordsetPar(
      "SELECT testord.td_tipork, testord.td_anno, testord.td_serie, testord.td_numord, testord.td_datord, testord.td_conto, anagra.an_descr1 AS xx_conto" &
      " FROM testord LEFT JOIN anagra ON testord.codditt = anagra.codditt AND testord.td_conto = anagra.an_conto" &
      " WHERE testord.codditt = @p0 AND testord.td_tipork = @p1 AND testord.td_serie = @p2 AND testord.td_anno = @p3 ORDER BY testord.td_numord",
      CLE__APP.DBTIPO.DBAZI, DittaCorrente, oCallParams.strPar1, oCallParams.strPar2, NTSCInt(oCallParams.strPar3))
    grdOrdini = NuovaGriglia(dtt, True)
    grdOrdini.SelectionMode = DataGridViewSelectionMode.FullRowSelect
  End Sub

  ''' <summary>OK: the selected orders go to dttOut, the first one's series and number to strPar2/strPar4, bPar1 set.</summary>
  Protected Overrides Function Conferma() As Boolean
    If grdOrdini Is Nothing OrElse grdOrdini.SelectedRows.Count = 0 Then Return False
    Dim dtt As DataTable = CType(grdOrdini.DataSource, DataTable)
    dttOut = dtt.Clone
    Dim lstRighe As New List(Of DataGridViewRow)
    For Each r As DataGridViewRow In grdOrdini.SelectedRows
      lstRighe.Add(r)
    Next
    lstRighe.Sort(Function(a, b) a.Index.CompareTo(b.Index))
    For Each r As DataGridViewRow In lstRighe
      dttOut.ImportRow(CType(r.DataBoundItem, DataRowView).Row)
    Next
    oCallParams.bPar1 = True
    oCallParams.strPar2 = NTSCStr(dttOut.Rows(0)!td_serie)
    oCallParams.strPar4 = NTSCStr(dttOut.Rows(0)!td_numord)
    Return True
  End Function
End Class

''' <summary>The key of a new order (type, year, series, number; account and B/F type to duplicate onto), or the new number of the open one.</summary>
Public Class FRMORSEOR
  Inherits FRMVEDIALOGBASE

  Public oCleGsor As CLEORGSOR = Nothing
  Public strTiporkOrig As String = ""
  Public cbTipo As NTSComboBox
  Public edAnno As NTSTextBoxNum
  Public edSerie As NTSTextBoxStr
  Public edNumero As NTSTextBoxNum
  Public edConto As NTSTextBoxNum
  Public edTipoBf As NTSTextBoxNum

  Public Sub New()
    MyBase.New()
    Name = "FRMORSEOR" : Text = "Estremi nuovo documento"
    ClientSize = New Size(420, 230)
    cbTipo = New NTSComboBox : edAnno = New NTSTextBoxNum : edSerie = New NTSTextBoxStr
    edNumero = New NTSTextBoxNum : edConto = New NTSTextBoxNum : edTipoBf = New NTSTextBoxNum
    Dim nTop As Integer = 8
    For Each p As Object() In New Object()() {New Object() {"Tipo", cbTipo}, New Object() {"Anno", edAnno}, New Object() {"Serie", edSerie},
                                             New Object() {"Numero", edNumero}, New Object() {"Conto", edConto}, New Object() {"Tipo bolla/fattura", edTipoBf}}
      Dim lb As New NTSLabel With {.Text = CStr(p(0))}
      lb.SetBounds(8, nTop + 2, 120, 20)
      CType(p(1), Control).SetBounds(132, nTop, 260, 20)
      Controls.Add(lb) : Controls.Add(CType(p(1), Control))
      nTop += 28
    Next
    CreaPulsanti()
  End Sub

  ''' <summary>The entity's messages while the window is open.</summary>
  Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
    MyBase.GestisciEventiEntity(sender, e)
  End Sub

  Protected Overrides Function Conferma() As Boolean
    If NTSCInt(edAnno.Text) = 0 OrElse NTSCInt(edNumero.Text) = 0 Then
      oApp.MsgBoxErr(oApp.Tr(Me, 647000000000000001, "Indicare anno e numero del documento."))
      Return False
    End If
    Return True
  End Function
End Class

''' <summary>The size/colour quantities of the order's rows (read only): the rows of CORPO with a size table.</summary>
Public Class FRMORDQT1
  Inherits FRMVEDIALOGBASE

  Public oCleGsor As CLEORGSOR = Nothing
  Public dtrRiga As DataRow = Nothing
  Public bVisDoc As Boolean = True
  Protected dsGsor_P As DataSet = Nothing

  Public Sub New()
    MyBase.New()
    Name = "FRMORDQT1" : Text = "Dettaglio taglie e colori dell'ordine"
    ClientSize = New Size(720, 360)
    CreaPulsanti()
  End Sub

  Public Overridable Sub InitEntity(ByVal oCle As CLEORGSOR, ByVal dtr As DataRow)
    oCleGsor = oCle
    dtrRiga = dtr
  End Sub

  ''' <summary>The order's DataSet: its rows with a size table (xxo_codtagl) are shown (only the row given to InitEntity, when one was).</summary>
  Public Property dsGsor As DataSet
    Get
      Return dsGsor_P
    End Get
    Set(ByVal value As DataSet)
      dsGsor_P = value
      If value Is Nothing OrElse Not value.Tables.Contains("CORPO") Then Return
      Dim dv As New DataView(value.Tables("CORPO"))
      If value.Tables("CORPO").Columns.Contains("xxo_codtagl") Then dv.RowFilter = "xxo_codtagl <> 0"
      If dtrRiga IsNot Nothing AndAlso dtrRiga.Table.Columns.Contains("ec_riga") Then dv.RowFilter = If(dv.RowFilter = "", "", dv.RowFilter & " AND ") & "ec_riga = " & NTSCInt(dtrRiga!ec_riga)
      NuovaGriglia(dv.ToTable("TCO"), Not (dtrRiga IsNot Nothing AndAlso bVisDoc = False))
    End Set
  End Property
End Class

''' <summary>The size/colour quantities of the current row (FRMORDQT1 on one row).</summary>
Public Class FRMORDQTA
  Inherits FRMORDQT1

  Public Sub New()
    MyBase.New()
    Name = "FRMORDQTA" : Text = "Dettaglio taglie e colori della riga"
  End Sub
End Class

''' <summary>The commitments of a production order's row (CORPOIMP of the DataSet given), edited in a grid; the caller takes them back.</summary>
Public Class FRMORIMPE
  Inherits FRMVEDIALOGBASE

  Public dttUm As DataTable = Nothing
  Public bEt_Scorpo As Boolean = False
  Public nEt_valuta As Integer = 0
  Public nEt_listino As Integer = 0
  Public dtEt_datdoc As DateTime = DateTime.Today
  Public nAnnoDoc As Integer = 0
  Public strSerieDoc As String = ""
  Public lNumdoc As Integer = 0
  Public nEt_magaz As Integer = 0
  Public lEt_conto As Integer = 0
  Public oCleGsor As CLEORGSOR = Nothing
  Public ds As DataSet = Nothing
  Public frmOrd As Object = Nothing

  Public Sub New()
    MyBase.New()
    Name = "FRMORIMPE" : Text = "Impegni collegati alla riga"
    ClientSize = New Size(720, 360)
    CreaPulsanti()
  End Sub

  Public Overridable Sub InitEntity(ByVal Menu As CLE__MENU, ByVal frmChiamante As Object, ByVal dsIn As DataSet)
    oMenu = Menu
    If Menu IsNot Nothing Then oApp = Menu.App
    frmOrd = frmChiamante
    ds = dsIn
    If ds IsNot Nothing AndAlso ds.Tables.Contains("CORPOIMP") Then NuovaGriglia(ds.Tables("CORPOIMP"), False)
  End Sub
End Class

''' <summary>The phases of a production order (ATTIVIT of the DataSet given) and their resources, edited in grids; the caller takes them back.</summary>
Public Class FRMORTTAT
  Inherits FRMVEDIALOGBASE

  Public oCleGsor As CLEORGSOR = Nothing
  Public ds As DataSet = Nothing
  Public frmOrd As Object = Nothing

  Public Sub New()
    MyBase.New()
    Name = "FRMORTTAT" : Text = "Lavorazioni collegate"
    ClientSize = New Size(720, 420)
    CreaPulsanti()
  End Sub

  Public Overridable Sub InitEntity(ByVal Menu As CLE__MENU, ByVal frmChiamante As Object, ByVal dsIn As DataSet)
    oMenu = Menu
    If Menu IsNot Nothing Then oApp = Menu.App
    frmOrd = frmChiamante
    ds = dsIn
    If ds Is Nothing Then Return
    Dim nTop As Integer = 8
    Dim lst As New List(Of DataTable)
    For Each strNome As String In New String() {"ATTIVIT", "ASSRIS"}
      If ds.Tables.Contains(strNome) Then lst.Add(ds.Tables(strNome))
    Next
    Dim nAlt As Integer = (ClientSize.Height - 60) \ Math.Max(1, lst.Count)
    For Each dtt As DataTable In lst
      Dim grd As DataGridView = NuovaGriglia(dtt, False)
      grd.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
      grd.SetBounds(8, nTop, ClientSize.Width - 16, nAlt - 8)
      nTop += nAlt
    Next
  End Sub
End Class

''' <summary>Rows from the children of a bill of materials: the article, phase, unit, packages and validity date to explode.</summary>
Public Class FRMORSEAR
  Inherits FRMVEDIALOGBASE

  Public oCleGsor As CLEORGSOR = Nothing
  Public WithEvents edCodart As NTSTextBoxStr
  Public edFase As NTSTextBoxNum
  Public cbUnmis As NTSComboBox
  Public edColli As NTSTextBoxNum
  Public edDatavalDB As NTSTextBoxData

  Public Sub New()
    MyBase.New()
    Name = "FRMORSEAR" : Text = "Inserimento righe da distinta base"
    ClientSize = New Size(420, 200)
    edCodart = New NTSTextBoxStr : edFase = New NTSTextBoxNum : cbUnmis = New NTSComboBox
    edColli = New NTSTextBoxNum : edDatavalDB = New NTSTextBoxData
    edDatavalDB.Text = Date.Today.ToShortDateString
    Dim nTop As Integer = 8
    For Each p As Object() In New Object()() {New Object() {"Articolo", edCodart}, New Object() {"Fase", edFase}, New Object() {"Unità di misura", cbUnmis},
                                             New Object() {"Colli", edColli}, New Object() {"Data validità", edDatavalDB}}
      Dim lb As New NTSLabel With {.Text = CStr(p(0))}
      lb.SetBounds(8, nTop + 2, 120, 20)
      CType(p(1), Control).SetBounds(132, nTop, 260, 20)
      Controls.Add(lb) : Controls.Add(CType(p(1), Control))
      nTop += 28
    Next
    CreaPulsanti()
  End Sub

  Public Overridable Sub InitEntity(ByVal oCle As CLEORGSOR)
    oCleGsor = oCle
  End Sub

  ''' <summary>The units of the article typed (ar_unmis, ar_confez2) offered in the units box.</summary>
  Public Overridable Sub edCodart_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edCodart.Validated
    If oCleGsor Is Nothing OrElse edCodart.Text.Trim = "" Then Return
    Dim dtt As DataTable = oCleGsor.oCldGsor.OpenRecordsetPar("SELECT ar_unmis, ar_confez2 FROM artico WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, DittaCorrente, edCodart.Text)
    Dim dttUm As New DataTable
    dttUm.Columns.Add("cod", GetType(String))
    If dtt.Rows.Count > 0 Then
      For Each c As String In New String() {"ar_unmis", "ar_confez2"}
        If NTSCStr(dtt.Rows(0)(c)).Trim <> "" Then dttUm.Rows.Add(NTSCStr(dtt.Rows(0)(c)))
      Next
    End If
    cbUnmis.DataSource = dttUm
    cbUnmis.ValueMember = "cod"
    cbUnmis.DisplayMember = "cod"
  End Sub
End Class

''' <summary>The quantities of a row split over delivery dates (the DEMO table the caller adds to dsDemo), edited in a grid.</summary>
Public Class FRMORDEMO
  Inherits FRMVEDIALOGBASE

  Public oCleGsor As CLEORGSOR = Nothing
  Public dsDemo As New DataSet

  Public Sub New()
    MyBase.New()
    Name = "FRMORDEMO" : Text = "Dettaglio quantità per data"
    ClientSize = New Size(620, 320)
    CreaPulsanti()
  End Sub

  Public Overridable Sub InitEntity(ByVal oCle As CLEORGSOR)
    oCleGsor = oCle
  End Sub

  Protected Overrides Sub OnShown(ByVal e As EventArgs)
    MyBase.OnShown(e)
    If dsDemo.Tables.Count > 0 Then
      Dim grd As DataGridView = NuovaGriglia(dsDemo.Tables(0), False)
      grd.AllowUserToAddRows = True
      grd.AllowUserToDeleteRows = True
    End If
  End Sub

  ''' <summary>Cancel leaves the rows as they came (the caller reads the same table).</summary>
  Public Overrides Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs)
    If dsDemo.Tables.Count > 0 Then dsDemo.Tables(0).RejectChanges()
    MyBase.cmdAnnulla_Click(sender, e)
  End Sub
End Class

''' <summary>The VAT and contra-account summaries of the order (tables of ds), with the differences the totals left.</summary>
Public Class FRMORCAST
  Inherits FRMVEDIALOGBASE

  Public ds As New DataSet
  Public dDiffCorpoRighe As Decimal = 0
  Public dDiffIva As Decimal = 0
  Public dDiffDA As Decimal = 0
  Public oCleGsor As CLEORGSOR = Nothing
  Protected lbDiff As NTSLabel

  Public Sub New()
    MyBase.New()
    Name = "FRMORCAST" : Text = "Castelletti IVA e contropartite"
    ClientSize = New Size(720, 420)
    lbDiff = New NTSLabel : lbDiff.SetBounds(8, ClientSize.Height - 30, 450, 20) : lbDiff.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
    Controls.Add(lbDiff)
    CreaPulsanti()
  End Sub

  Public Overridable Sub InitEntity(ByVal oCle As CLEORGSOR)
    oCleGsor = oCle
  End Sub

  Protected Overrides Sub OnShown(ByVal e As EventArgs)
    MyBase.OnShown(e)
    Dim nTop As Integer = 8
    Dim nAlt As Integer = (ClientSize.Height - 60) \ Math.Max(1, ds.Tables.Count)
    For Each dtt As DataTable In ds.Tables
      Dim grd As DataGridView = NuovaGriglia(dtt, True)
      grd.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
      grd.SetBounds(8, nTop, ClientSize.Width - 16, nAlt - 8)
      nTop += nAlt
    Next
    Dim lst As New List(Of String)
    If dDiffCorpoRighe <> 0 Then lst.Add("corpo/righe " & dDiffCorpoRighe.ToString("N2"))
    If dDiffIva <> 0 Then lst.Add("IVA " & dDiffIva.ToString("N2"))
    If dDiffDA <> 0 Then lst.Add("dare/avere " & dDiffDA.ToString("N2"))
    If lst.Count > 0 Then lbDiff.Text = "Differenze: " & String.Join(", ", lst)
  End Sub
End Class

''' <summary>The notes window of the orders screen (the notes of an account, a destination, an article, a row): the document forms' FRM__MSG1.</summary>
Public Class FRM__MSGB
  Inherits FRM__MSG1

  Public Sub New()
    MyBase.New()
    Me.Name = "FRM__MSGB"
  End Sub
End Class
