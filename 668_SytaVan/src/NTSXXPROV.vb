Option Strict Off
Option Explicit On

''' <summary>
''' The commissions control: the commission rules (perprov) of a selection, in a grid that the
''' screen hosting it (211 FRMPRCAGE / FRMPRCAGE_F, the agents) opens for its record. TipoProvv 6
''' takes the rules of agent PerCodcage; otherwise each key given (PerCodart, PerConto,
''' PerClasseCli, PerClasseArt, PerCodcage) narrows them. strRifer says what the percentages
''' refer to ("A" the article, "C" the customer) and the kind of rule (cbTipoProv) whether by
''' code or by class: the grid shows those key columns. ApriProvvigioni reads, Salva writes
''' (through CLDPRCAGE, 666), Ripristina drops the edits.
''' </summary>
Public Class NTSXXPROV
  Inherits NTSUserControl

  Public WithEvents pnTop As Panel
  Public WithEvents lbTipoProv As NTSLabel
  Public WithEvents cbTipoProv As NTSComboBox
  Public WithEvents tlbProvNuovo As NTSButton
  Public WithEvents tlbProvCancella As NTSButton
  Public WithEvents tlbProvEsci As NTSButton
  Public WithEvents grProv As NTSGrid
  Public WithEvents grvProv As NTSGridView
  Public WithEvents per_codcage As NTSGridColumn
  Public WithEvents xx_codcage As NTSGridColumn
  Public WithEvents per_codart As NTSGridColumn
  Public WithEvents per_conto As NTSGridColumn
  Public WithEvents per_clpran As NTSGridColumn
  Public WithEvents per_clprar As NTSGridColumn
  Public WithEvents per_unmis As NTSGridColumn
  Public WithEvents per_datagg As NTSGridColumn
  Public WithEvents per_datscad As NTSGridColumn
  Public WithEvents per_provv As NTSGridColumn
  Public WithEvents per_vprovv As NTSGridColumn

  ''' <summary>Columns the hosting designers name (set to Nothing there).</summary>
  Public Property GridColumn1_465_17 As NTSGridColumn
  Public Property GridColumn1_715_16 As NTSGridColumn

  Public Property TipoProvv As Integer = 0
  Public Property PerCodart As String = ""
  Public Property PerCodartRoot As String = ""
  Public Property PerConto As Integer = 0
  Public Property PerClasseCli As Integer = 0
  Public Property PerClasseArt As Integer = 0
  Public Property PerCodcage As Integer = 0
  ''' <summary>What the percentages refer to: "A" the article, "C" the customer.</summary>
  Public strRifer As String = "A"

  Public strCaption As String = ""
  Public strNomeProgr As String = ""
  Public dttProv As DataTable
  Protected oCldProv As CLDPRCAGE
  ' The selection dttProv was read for, which Salva writes back.
  Private nTipoLetto As Integer
  Private strCodartLetto As String = ""
  Private lContoLetto, nClasseCliLetto, nClasseArtLetto, nCodcageLetto As Integer

  Public Sub New()
    InitializeComponent()
  End Sub

  Private Function Colonna(ByVal strCampo As String, ByVal strCaption As String) As NTSGridColumn
    Dim col As New NTSGridColumn
    col.FieldName = strCampo
    col.Name = strCampo
    col.Caption = strCaption
    col.Visible = True
    Return col
  End Function

  Private Sub InitializeComponent()
    pnTop = New Panel With {.Dock = DockStyle.Top, .Height = 28}
    lbTipoProv = New NTSLabel With {.Text = "Provvigioni", .Location = New Point(4, 6), .Size = New Size(80, 16)}
    cbTipoProv = New NTSComboBox With {.Name = "cbTipoProv", .Location = New Point(88, 3), .Size = New Size(160, 20)}
    tlbProvNuovo = New NTSButton With {.Name = "tlbProvNuovo", .Text = "Nuovo", .Location = New Point(256, 2), .Size = New Size(70, 23)}
    tlbProvCancella = New NTSButton With {.Name = "tlbProvCancella", .Text = "Cancella", .Location = New Point(330, 2), .Size = New Size(70, 23)}
    tlbProvEsci = New NTSButton With {.Name = "tlbProvEsci", .Text = "Esci", .Location = New Point(404, 2), .Size = New Size(70, 23)}
    pnTop.Controls.AddRange(New Control() {lbTipoProv, cbTipoProv, tlbProvNuovo, tlbProvCancella, tlbProvEsci})
    grProv = New NTSGrid
    grvProv = New NTSGridView
    per_codcage = Colonna("per_codcage", "Agente")
    xx_codcage = Colonna("xx_codcage", "Nominativo agente")
    per_codart = Colonna("per_codart", "Articolo")
    per_conto = Colonna("per_conto", "Cliente")
    per_clpran = Colonna("per_clpran", "Classe cliente")
    per_clprar = Colonna("per_clprar", "Classe articolo")
    per_unmis = Colonna("per_unmis", "U.M.")
    per_datagg = Colonna("per_datagg", "Dalla data")
    per_datscad = Colonna("per_datscad", "Alla data")
    per_provv = Colonna("per_provv", "% provvigione")
    per_vprovv = Colonna("per_vprovv", "Provvigione a valore")
    grProv.Dock = DockStyle.Fill
    grProv.Name = "grProv"
    grProv.MainView = grvProv
    grProv.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {grvProv})
    grvProv.GridControl = grProv
    grvProv.Name = "grvProv"
    grvProv.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {per_codcage, xx_codcage, per_codart, per_conto, per_clpran, per_clprar, _
                                                                           per_unmis, per_datagg, per_datscad, per_provv, per_vprovv})
    grvProv.NTSAllowInsert = True
    grvProv.NTSAllowUpdate = True
    grvProv.NTSAllowDelete = True
    xx_codcage.OptionsColumn.AllowEdit = False
    Controls.Add(grProv)
    Controls.Add(pnTop)
    Name = "NTSXXPROV"
    Size = New Size(504, 294)
  End Sub

  ''' <summary>The menu of the hosting program, the control's caption and the program's name.</summary>
  Public Overridable Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCapt As String, ByVal strProgr As String, ByVal oParam As Object)
    oMenu = Menu
    oApp = oMenu.App
    strCaption = strCapt
    strNomeProgr = strProgr
    oCldProv = New CLDPRCAGE
    oCldProv.Init(oApp)
    Dim dtt As New DataTable
    dtt.Columns.Add("cod", GetType(Integer))
    dtt.Columns.Add("val", GetType(String))
    dtt.Rows.Add(0, "Per codice")
    dtt.Rows.Add(1, "Per classe")
    cbTipoProv.DataSource = dtt
    cbTipoProv.ValueMember = "cod"
    cbTipoProv.DisplayMember = "val"
    cbTipoProv.SelectedValue = 0
    per_codcage.NTSSetParamNUM(oMenu, "Agente", "0", 4, 0, 9999)
    per_codart.NTSSetParamSTR(oMenu, "Articolo", 50)
    per_conto.NTSSetParamNUM(oMenu, "Cliente", "0", 9, 0, 999999999)
    per_clpran.NTSSetParamNUM(oMenu, "Classe cliente", "0", 4, 0, 9999)
    per_clprar.NTSSetParamNUM(oMenu, "Classe articolo", "0", 4, 0, 9999)
    per_unmis.NTSSetParamSTR(oMenu, "U.M.", 3)
    per_datagg.NTSSetParamDATA(oMenu, "Dalla data", True)
    per_datscad.NTSSetParamDATA(oMenu, "Alla data", True)
    per_provv.NTSSetParamNUM(oMenu, "% provvigione", "0.00", 6, 0, 100)
    per_vprovv.NTSSetParamNUM(oMenu, "Provvigione a valore", oApp.FormatImporti, 14, 0, 99999999999D)
    cbTipoProv_SelectedIndexChanged(Me, Nothing)
  End Sub

  ''' <summary>Reads the rules of the selection the properties give into the grid (none for an agent not yet saved, TipoProvv 6 with PerCodcage 0).</summary>
  Public Overridable Function ApriProvvigioni() As Boolean
    Try
      nTipoLetto = TipoProvv : strCodartLetto = NTSCStr(PerCodart) : lContoLetto = PerConto
      nClasseCliLetto = PerClasseCli : nClasseArtLetto = PerClasseArt : nCodcageLetto = PerCodcage
      dttProv = oCldProv.LeggiProvvigioni(oApp.Ditta, TipoProvv, PerCodart, PerConto, PerClasseCli, PerClasseArt, PerCodcage)
      If TipoProvv = 6 AndAlso PerCodcage = 0 Then dttProv.Rows.Clear()
      For Each dc As DataColumn In dttProv.Columns
        dc.ReadOnly = False
      Next
      ' New rows take the selection's keys.
      dttProv.Columns("per_codcage").DefaultValue = PerCodcage
      dttProv.Columns("per_codart").DefaultValue = If(NTSCStr(PerCodart).Trim = "", " ", PerCodart)
      dttProv.Columns("per_conto").DefaultValue = PerConto
      dttProv.Columns("per_clpran").DefaultValue = PerClasseCli
      dttProv.Columns("per_clprar").DefaultValue = PerClasseArt
      dttProv.Columns("per_coddest").DefaultValue = 0
      dttProv.Columns("per_codtpro").DefaultValue = 0
      dttProv.Columns("per_provv").DefaultValue = 0
      dttProv.Columns("per_vprovv").DefaultValue = 0
      dttProv.AcceptChanges()
      grProv.DataSource = dttProv
      Return True
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Writes the edited rules back (nothing to do when none changed): each needs a percentage
  ''' from 0 to 100 and a validity start not after its end. False (with the message) otherwise.
  ''' </summary>
  Public Overridable Function Salva() As Boolean
    Try
      If dttProv Is Nothing Then Return True
      If dttProv.GetChanges Is Nothing Then Return True
      For Each dtr As DataRow In dttProv.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        Dim dPerc As Decimal = NTSCDec(dtr!per_provv)
        If dPerc < 0 OrElse dPerc > 100 Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128726175300000001, "La percentuale di provvigione deve essere compresa tra 0 e 100."))
          Return False
        End If
        If Not IsDBNull(dtr!per_datagg) AndAlso Not IsDBNull(dtr!per_datscad) AndAlso NTSCDate(dtr!per_datagg) > NTSCDate(dtr!per_datscad) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128726175300000002, "La data di inizio validità della provvigione è successiva a quella di fine."))
          Return False
        End If
      Next
      oCldProv.ScriviProvvigioni(oApp.Ditta, nTipoLetto, strCodartLetto, lContoLetto, nClasseCliLetto, nClasseArtLetto, nCodcageLetto, dttProv)
      dttProv.AcceptChanges()
      Return True
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Return False
    End Try
  End Function

  ''' <summary>Drops the edits not yet written.</summary>
  Public Overridable Sub Ripristina()
    If dttProv IsNot Nothing Then dttProv.RejectChanges()
  End Sub

  ''' <summary>Shows the key columns of the kind of rule chosen: the article's or the customer's (strRifer), by code or by class.</summary>
  Public Overridable Sub cbTipoProv_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbTipoProv.SelectedIndexChanged
    Dim bClasse As Boolean = NTSCInt(cbTipoProv.SelectedValue) = 1
    Dim bCliente As Boolean = NTSCStr(strRifer) = "C"
    per_codart.Visible = Not bCliente AndAlso Not bClasse AndAlso NTSCStr(PerCodart).Trim = ""
    per_clprar.Visible = Not bCliente AndAlso bClasse AndAlso PerClasseArt = 0
    per_conto.Visible = bCliente AndAlso Not bClasse AndAlso PerConto = 0
    per_clpran.Visible = bCliente AndAlso bClasse AndAlso PerClasseCli = 0
  End Sub

  Public Overridable Sub tlbProvNuovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tlbProvNuovo.Click
    If dttProv Is Nothing Then Exit Sub
    If TipoProvv = 6 AndAlso PerCodcage = 0 Then Exit Sub
    dttProv.Rows.Add(dttProv.NewRow)
  End Sub

  Public Overridable Sub tlbProvCancella_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tlbProvCancella.Click
    Dim dtr As DataRow = grvProv.NTSGetCurrentDataRow()
    If dtr IsNot Nothing Then dtr.Delete()
  End Sub

  Public Overridable Sub tlbProvEsci_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tlbProvEsci.Click
    Dim frm As Form = FindForm()
    If frm IsNot Nothing Then frm.Close()
  End Sub
End Class
