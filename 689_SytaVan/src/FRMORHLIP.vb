Option Strict Off
Option Explicit On

''' <summary>
''' The production-commitment rows to assign to a document of a warehouse that keeps passive subcontracting from
''' production commitments (tabmaga.tb_gestipcl; FRMVEBOLL's Impegni: Seleziona righe, Righe assegnate, Assegna riga).
''' The caller gives in its CLE__CLDP: strDescr the condition on the commitments (td_/mo_ columns: the document's
''' account, VAT and currency, type 'Y', the row's article for Assegna riga), nMagaz the warehouse, lCommessa the
''' document's job order (0: any), nTipologia -1 for the rows already assigned (what is left of them to bring back),
''' else the rows with a quantity still to assign; strCodart and dImporto, when the rows grid had the focus, the
''' focused row's article (the rows listed are narrowed to it, the box can change it) and quantity (the quantity proposed
''' at most). The rows are read through its entity CLEORHLIP. Conferma gives back in oParam a DataTable of the rows ticked (the
''' focused one when none is), each with its quantity to assign (xx_quadaass); Annulla leaves oParam Nothing.
''' </summary>
Public Class FRMORHLIP
  Inherits FRM__CHIL

  Public oCleHlip As CLEORHLIP
  Public dttImp As DataTable
  Public dcImp As New BindingSource

  Public lbXx_codart As NTSLabel
  Public WithEvents edXx_codart As NTSTextBox
  Public grImp As NTSGrid
  Public grvImp As NTSGridView
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMORHLIP"
    Text = "Righe impegni di produzione da assegnare"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    lbXx_codart = New NTSLabel With {.Name = "lbXx_codart", .Text = "Articolo"}
    lbXx_codart.SetBounds(12, 11, 70, 20)
    edXx_codart = New NTSTextBox With {.Name = "edXx_codart"}
    edXx_codart.SetBounds(88, 8, 160, 20)
    grImp = New NTSGrid With {.Name = "grImp"}
    grvImp = New NTSGridView With {.Name = "grvImp"}
    grImp.MainView = grvImp
    grImp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {grvImp})
    grvImp.GridControl = grImp
    For Each c As String() In New String()() {New String() {"xx_seleziona", "Seleziona"}, New String() {"mo_numord", "Impegno"}, New String() {"mo_riga", "Riga"},
        New String() {"mo_codart", "Articolo"}, New String() {"mo_descr", "Descrizione"}, New String() {"mo_quant", "Quantità"},
        New String() {"xx_qtaass", "Assegnata"}, New String() {"mo_quaeva", "Evasa"}, New String() {"xx_quadaass", "Da assegnare"},
        New String() {"mo_commeca", "Commessa"}, New String() {"mo_datcons", "Consegna"}}
      grvImp.Columns.Add(New NTSGridColumn With {.Name = c(0), .FieldName = c(0), .Caption = c(1), .Visible = True, .Width = If(c(0) = "mo_descr", 150, 70)})
    Next
    grvImp.NTSAllowInsert = False
    grvImp.NTSAllowUpdate = True
    grvImp.NTSAllowDelete = False
    grImp.SetBounds(12, 34, 776, 240)
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "C&onferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(610, 282, 86, 26)
    cmdAnnulla.SetBounds(702, 282, 86, 26)
    Controls.AddRange(New Control() {lbXx_codart, edXx_codart, grImp, cmdConferma, cmdAnnulla})
    ClientSize = New Size(800, 318)
  End Sub

  ''' <summary>False without the caller's parameters; the entity CLEORHLIP reads the rows.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) OrElse Param Is Nothing Then Return False
    Dim strErr As String = "", oCle As Object = Nothing
    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNORHLIP", "BEORHLIP", oCle, strErr) Then
      oApp.MsgBoxErr(oApp.Tr(Me, 689000000000000005, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
      Return False
    End If
    oCleHlip = DirectCast(oCle, CLEORHLIP)
    AddHandler oCleHlip.RemoteEvent, AddressOf GestisciEventiEntity
    bRemoting = Menu.Remoting("BNORHLIP", strRemoteServer, strRemotePort)
    Return oCleHlip.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort)
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      oCleHlip.RigheImpegni(DittaCorrente, oCallParams.nMagaz, oCallParams.lCommessa, oCallParams.nTipologia, oCallParams.strDescr, dttImp)
      If oCallParams.dImporto > 0 Then
        For Each dtr As DataRow In dttImp.Rows
          dtr!xx_quadaass = Math.Min(NTSCDec(dtr!xx_quadaass), oCallParams.dImporto)
        Next
      End If
      dttImp.AcceptChanges()
      grvImp.NTSSetParam(oMenu, oApp.Tr(Me, 689000000000000001, "Righe impegni"))
      DirectCast(grvImp.Columns("xx_seleziona"), NTSGridColumn).NTSSetParamCHK(oMenu, oApp.Tr(Me, 689000000000000002, "Seleziona"), "S", "N")
      DirectCast(grvImp.Columns("xx_quadaass"), NTSGridColumn).NTSSetParamNUM(oMenu, oApp.Tr(Me, 689000000000000003, "Da assegnare"), oApp.FormatQta, 15)
      For Each c As NTSGridColumn In grvImp.Columns
        If c.Name <> "xx_seleziona" AndAlso c.Name <> "xx_quadaass" Then c.Enabled = False
      Next
      dcImp.DataSource = dttImp
      grImp.DataSource = dcImp
      edXx_codart.Text = oCallParams.strCodart
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>Only the rows of the article typed (all when blank).</summary>
  Public Overridable Sub edXx_codart_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles edXx_codart.TextChanged
    dcImp.Filter = If(edXx_codart.Text.Trim = "", "", "mo_codart = " & CStrSQL(edXx_codart.Text.Trim))
  End Sub

  ''' <summary>The rows ticked (else the focused one) go back in oParam.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      grvImp.NTSSalvaCella()
      dcImp.EndEdit()
      Dim lstRighe As New List(Of DataRow)
      For Each drv As DataRowView In dcImp.List
        If NTSCStr(drv!xx_seleziona) = "S" Then lstRighe.Add(drv.Row)
      Next
      If lstRighe.Count = 0 AndAlso grvImp.NTSGetCurrentDataRow IsNot Nothing Then lstRighe.Add(grvImp.NTSGetCurrentDataRow)
      If lstRighe.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 689000000000000004, "Nessuna riga impegni scelta."))
        Return
      End If
      Dim dttOut As DataTable = dttImp.Clone
      For Each dtr As DataRow In lstRighe
        dttOut.ImportRow(dtr)
      Next
      oCallParams.oParam = dttOut
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
