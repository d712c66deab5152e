''' <summary>
''' The promotions of a retail customer (opened by FRMRECLIE's "Promozioni"): the promotions linked
''' to the types of the customer's loyalty cards valid today, read through CLERECLIE; FRMRECLIE
''' opens it (Init, InitEntity, ShowDialog).
''' </summary>
Public Class FRMRESPRO
  Inherits SytaVan.FRM__CHIL

  Public oCallParams As CLE__CLDP
  Public oCleClie As CLERECLIE
  Public dcPromo As New BindingSource

  Public WithEvents pnBottoni As SytaVan.NTSPanel
  Public WithEvents cmdEsci As SytaVan.NTSButton
  Public WithEvents grPromo As SytaVan.NTSGrid
  Public WithEvents grvPromo As SytaVan.NTSGridView
  Public WithEvents ret_codtes As SytaVan.NTSGridColumn
  Public WithEvents tb_desrett As SytaVan.NTSGridColumn
  Public WithEvents tb_codrepr As SytaVan.NTSGridColumn
  Public WithEvents tb_desrepr As SytaVan.NTSGridColumn
  Public WithEvents tb_datini As SytaVan.NTSGridColumn
  Public WithEvents tb_datfin As SytaVan.NTSGridColumn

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
    Return True
  End Function

  Public Overridable Sub InitEntity(ByVal cleClie As CLERECLIE)
    oCleClie = cleClie
  End Sub

  Public Overridable Sub InitializeComponent()
    Me.pnBottoni = New SytaVan.NTSPanel
    Me.cmdEsci = New SytaVan.NTSButton
    Me.grPromo = New SytaVan.NTSGrid
    Me.grvPromo = New SytaVan.NTSGridView
    Me.ret_codtes = New SytaVan.NTSGridColumn
    Me.tb_desrett = New SytaVan.NTSGridColumn
    Me.tb_codrepr = New SytaVan.NTSGridColumn
    Me.tb_desrepr = New SytaVan.NTSGridColumn
    Me.tb_datini = New SytaVan.NTSGridColumn
    Me.tb_datfin = New SytaVan.NTSGridColumn
    CType(Me.grPromo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grvPromo, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    Dim nIndice As Integer = 0
    For Each col As SytaVan.NTSGridColumn In New SytaVan.NTSGridColumn() {ret_codtes, tb_desrett, tb_codrepr, tb_desrepr, tb_datini, tb_datfin}
      col.Enabled = True
      col.Visible = True
      col.VisibleIndex = nIndice
      nIndice += 1
    Next
    Me.ret_codtes.Name = "ret_codtes" : Me.ret_codtes.FieldName = "ret_codtes" : Me.ret_codtes.Caption = "Tessera"
    Me.tb_desrett.Name = "tb_desrett" : Me.tb_desrett.FieldName = "tb_desrett" : Me.tb_desrett.Caption = "Tipo tessera"
    Me.tb_codrepr.Name = "tb_codrepr" : Me.tb_codrepr.FieldName = "tb_codrepr" : Me.tb_codrepr.Caption = "Promozione"
    Me.tb_desrepr.Name = "tb_desrepr" : Me.tb_desrepr.FieldName = "tb_desrepr" : Me.tb_desrepr.Caption = "Descrizione"
    Me.tb_datini.Name = "tb_datini" : Me.tb_datini.FieldName = "tb_datini" : Me.tb_datini.Caption = "Dal"
    Me.tb_datfin.Name = "tb_datfin" : Me.tb_datfin.FieldName = "tb_datfin" : Me.tb_datfin.Caption = "Al"
    Me.grvPromo.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ret_codtes, Me.tb_desrett, Me.tb_codrepr, Me.tb_desrepr, Me.tb_datini, Me.tb_datfin})
    Me.grvPromo.GridControl = Me.grPromo
    Me.grvPromo.Name = "grvPromo"
    Me.grvPromo.OptionsView.ShowGroupPanel = False
    Me.grPromo.Name = "grPromo"
    Me.grPromo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grPromo.MainView = Me.grvPromo
    Me.grPromo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvPromo})
    Me.cmdEsci.Name = "cmdEsci"
    Me.cmdEsci.Text = "Esci"
    Me.cmdEsci.Location = New System.Drawing.Point(4, 6)
    Me.cmdEsci.Size = New System.Drawing.Size(88, 30)
    Me.pnBottoni.Name = "pnBottoni"
    Me.pnBottoni.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnBottoni.Height = 42
    Me.pnBottoni.Controls.Add(Me.cmdEsci)
    Me.Controls.Add(Me.grPromo)
    Me.Controls.Add(Me.pnBottoni)
    Me.ClientSize = New System.Drawing.Size(620, 320)
    Me.Name = "FRMRESPRO"
    Me.Text = "Promozioni del cliente"
    CType(Me.grvPromo, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grPromo, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
  End Sub

  Public Overridable Sub FRMRESPRO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Dim dttPromo As New DataTable
    Try
      grvPromo.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000170, "Promozioni"))
      grvPromo.NTSAllowInsert = False
      grvPromo.NTSAllowUpdate = False
      grvPromo.NTSAllowDelete = False
      If Not oCleClie.PromozioniCliente(dttPromo) Then Return
      dcPromo.DataSource = dttPromo
      grPromo.DataSource = dcPromo
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
    Me.Close()
  End Sub

End Class
