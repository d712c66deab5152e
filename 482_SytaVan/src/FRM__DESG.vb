''' <summary>
''' The other addresses (destinations, DESTDIV) of an account, edited in the caller's dataset (098
''' FRMRECLIE's "Altri indirizzi"): the caller hands over the rows with InitEntity, shows the window
''' and takes back the rows with a code. New rows get the next free code of the account (among these
''' rows and those the entity's dataset keeps apart). FRMRECLIE opens it
''' (Init, InitEntity, tlbCancella, ShowDialog).
''' </summary>
Public Class FRM__DESG
  Inherits SytaVan.FRM__CHIL

  Public oCallParams As CLE__CLDP
  Public oCleBase As CLE__BASE
  Public dsDest As DataSet
  Public nTipo As Integer = 0
  Public dcDest As New BindingSource

  Public WithEvents pnBottoni As SytaVan.NTSPanel
  Public WithEvents tlbNuovo As SytaVan.NTSButton
  Public WithEvents tlbCancella As SytaVan.NTSButton
  Public WithEvents tlbEsci As SytaVan.NTSButton
  Public WithEvents grDest As SytaVan.NTSGrid
  Public WithEvents grvDest As SytaVan.NTSGridView
  Public WithEvents dd_coddest As SytaVan.NTSGridColumn
  Public WithEvents dd_nomdest As SytaVan.NTSGridColumn
  Public WithEvents dd_inddest As SytaVan.NTSGridColumn
  Public WithEvents dd_locdest As SytaVan.NTSGridColumn
  Public WithEvents dd_stato As SytaVan.NTSGridColumn
  Public WithEvents dd_email As SytaVan.NTSGridColumn
  Public WithEvents dd_note As SytaVan.NTSGridColumn

  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    If Ditta <> "" Then
      DittaCorrente = Ditta
    Else
      DittaCorrente = oApp.Ditta
    End If
    InitializeComponent()
    MinimumSize = Size
    If oCallParams IsNot Nothing AndAlso NTSCStr(oCallParams.strPar1) <> "" Then Me.Text = oCallParams.strPar1
    Return True
  End Function

  ''' <summary>The entity of the account (its dataset's DESTDIV keeps the addresses not handed over), the rows to edit (table DESTDIV of ds) and the kind of addresses (0: the other addresses).</summary>
  Public Overridable Sub InitEntity(ByVal oCle As CLE__BASE, ByRef ds As DataSet, ByVal nTipoDest As Integer)
    oCleBase = oCle
    dsDest = ds
    nTipo = nTipoDest
  End Sub

  Public Overridable Sub InitializeComponent()
    Me.pnBottoni = New SytaVan.NTSPanel
    Me.tlbNuovo = New SytaVan.NTSButton
    Me.tlbCancella = New SytaVan.NTSButton
    Me.tlbEsci = New SytaVan.NTSButton
    Me.grDest = New SytaVan.NTSGrid
    Me.grvDest = New SytaVan.NTSGridView
    Me.dd_coddest = New SytaVan.NTSGridColumn
    Me.dd_nomdest = New SytaVan.NTSGridColumn
    Me.dd_inddest = New SytaVan.NTSGridColumn
    Me.dd_locdest = New SytaVan.NTSGridColumn
    Me.dd_stato = New SytaVan.NTSGridColumn
    Me.dd_email = New SytaVan.NTSGridColumn
    Me.dd_note = New SytaVan.NTSGridColumn
    CType(Me.grDest, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvDest, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    Dim aCol() As SytaVan.NTSGridColumn = {dd_coddest, dd_nomdest, dd_inddest, dd_locdest, dd_stato, dd_email, dd_note}
    Dim aCapt() As String = {"Codice", "Nome", "Indirizzo", "Località", "Stato", "E-mail", "Note"}
    For i As Integer = 0 To aCol.Length - 1
      Dim strNome As String = {"dd_coddest", "dd_nomdest", "dd_inddest", "dd_locdest", "dd_stato", "dd_email", "dd_note"}(i)
      aCol(i).Name = strNome
      aCol(i).FieldName = strNome
      aCol(i).Caption = aCapt(i)
      aCol(i).Enabled = True
      aCol(i).Visible = True
      aCol(i).VisibleIndex = i
    Next
    Me.grvDest.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.dd_coddest, Me.dd_nomdest, Me.dd_inddest, Me.dd_locdest, Me.dd_stato, Me.dd_email, Me.dd_note})
    Me.grvDest.GridControl = Me.grDest
    Me.grvDest.Name = "grvDest"
    Me.grvDest.OptionsView.ShowGroupPanel = False
    Me.grDest.Name = "grDest"
    Me.grDest.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grDest.MainView = Me.grvDest
    Me.grDest.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvDest})
    Dim nX As Integer = 4
    For Each cmd As SytaVan.NTSButton In New SytaVan.NTSButton() {tlbNuovo, tlbCancella, tlbEsci}
      cmd.Location = New System.Drawing.Point(nX, 6)
      cmd.Size = New System.Drawing.Size(88, 30)
      Me.pnBottoni.Controls.Add(cmd)
      nX += 92
    Next
    Me.tlbNuovo.Name = "tlbNuovo" : Me.tlbNuovo.Text = "Nuovo"
    Me.tlbCancella.Name = "tlbCancella" : Me.tlbCancella.Text = "Cancella"
    Me.tlbEsci.Name = "tlbEsci" : Me.tlbEsci.Text = "Esci"
    Me.pnBottoni.Name = "pnBottoni"
    Me.pnBottoni.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnBottoni.Height = 42
    Me.Controls.Add(Me.grDest)
    Me.Controls.Add(Me.pnBottoni)
    Me.ClientSize = New System.Drawing.Size(760, 340)
    Me.Name = "FRM__DESG"
    Me.Text = "Destinazioni"
    CType(Me.grvDest, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grDest, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
  End Sub

  Public Overridable Sub FRM__DESG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Try
      grvDest.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000180, "Destinazioni"))
      dd_coddest.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130100000000000181, "Codice"), "0", 9, 0, 999999999)
      dd_nomdest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130100000000000182, "Nome"), 50)
      dd_inddest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130100000000000183, "Indirizzo"), 50)
      dd_locdest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130100000000000184, "Località"), 50)
      dd_stato.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130100000000000185, "Stato"), 3)
      dd_email.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130100000000000186, "E-mail"), 255)
      dd_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130100000000000187, "Note"), 0, True, True)
      dd_coddest.Enabled = False
      grvDest.NTSAllowInsert = False
      dcDest.DataSource = dsDest.Tables("DESTDIV")
      grDest.DataSource = dcDest
      ' Opened to add an address: a new row is ready.
      If oCallParams IsNot Nothing AndAlso oCallParams.bPar1 Then NuovaDestinazione()
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>Adds an address with the next free code of the account and moves to it.</summary>
  Public Overridable Function NuovaDestinazione() As DataRow
    Dim nMax As Integer = 0
    For Each dtt As DataTable In New DataTable() {dsDest.Tables("DESTDIV"), If(oCleBase IsNot Nothing AndAlso oCleBase.dsShared IsNot Nothing, oCleBase.dsShared.Tables("DESTDIV"), Nothing)}
      If dtt Is Nothing Then Continue For
      For Each dtr As DataRow In dtt.Rows
        If dtr.RowState <> DataRowState.Deleted AndAlso NTSCInt(dtr("dd_coddest")) > nMax Then nMax = NTSCInt(dtr("dd_coddest"))
      Next
    Next
    Dim dtrNew As DataRow = dsDest.Tables("DESTDIV").NewRow
    dtrNew("dd_coddest") = nMax + 1
    dsDest.Tables("DESTDIV").Rows.Add(dtrNew)
    dcDest.Position = dcDest.Count - 1
    Return dtrNew
  End Function

  Public Overridable Sub tlbNuovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbNuovo.Click
    Try
      NuovaDestinazione()
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbCancella_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbCancella.Click
    Try
      Dim drv As DataRowView = TryCast(dcDest.Current, DataRowView)
      If drv Is Nothing Then Return
      If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 130100000000000188, "Cancellare la destinazione |" & NTSCStr(drv("dd_coddest")) & "|?")) = System.Windows.Forms.DialogResult.Yes Then
        drv.Row.Delete()
      End If
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlbEsci.Click
    Me.Close()
  End Sub

End Class
