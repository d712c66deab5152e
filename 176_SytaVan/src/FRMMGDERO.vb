''' <summary>
''' The quantities by size of the variants of a sizes-and-colours article (141 FRMVEBOLL's EsplodiMatriceArticoloTCO, on
''' the entity's SelMatrTCO for a new row of such an article). The caller gives in its CLE__CLDP strCodart the article
''' typed, strTipo "D", strPar1 the document's type and in oParam a DataTable of what the document's other rows already
''' hold, by article (ec_codart, SOMMA01-SOMMA24). The window lists the articles whose root is the one typed
''' (CLDMGDOCU.GetDataDero), with what the document holds and a quantity for each size of the article's size table
''' (only sizes with a caption show). Conferma gives back in oParam a DataTable of the variants given a quantity
''' (ar_codart, xx_quant01-xx_quant24), a row each, which the caller adds as rows; Annulla gives back Nothing.
''' </summary>
Public Class FRMMGDERO
  Inherits FRM__CHIL

  Public oCleDocu As CLEMGDOCU
  Public dsDero As DataSet
  Public dttDero As DataTable
  Public lbXx_articolo As NTSLabel
  Public grDero As NTSGrid
  Public grvDero As NTSGridView
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMMGDERO"
    Text = "Quantità per taglia delle varianti"
    StartPosition = FormStartPosition.CenterParent
    MinimizeBox = False
    ClientSize = New Size(760, 340)
    lbXx_articolo = New NTSLabel With {.Name = "lbXx_articolo", .AutoSize = False}
    lbXx_articolo.SetBounds(12, 8, 736, 20)
    grDero = New NTSGrid With {.Name = "grDero"}
    grvDero = New NTSGridView With {.Name = "grvDero"}
    grDero.MainView = grvDero
    grvDero.GridControl = grDero
    grvDero.NTSAllowInsert = False
    grvDero.NTSAllowDelete = False
    grDero.SetBounds(12, 32, 736, 264)
    grDero.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(568, 304, 86, 26)
    cmdAnnulla.SetBounds(662, 304, 86, 26)
    cmdConferma.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    cmdAnnulla.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    Controls.AddRange(New Control() {lbXx_articolo, grDero, cmdConferma, cmdAnnulla})
  End Sub

  Private Shared Function Taglia(ByVal i As Integer) As String
    Return i.ToString.PadLeft(2, "0"c)
  End Function

  ''' <summary>The variants of the caller's article (strCodart), read through the document entity's data class.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) OrElse Param Is Nothing Then Return False
    ' Until Conferma nothing goes back.
    Dim dttDoc As DataTable = TryCast(Param.oParam, DataTable)
    Param.oParam = Nothing
    Dim strErr As String = "", oCle As Object = Nothing
    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGDOCU", "BEMGDOCU", oCle, strErr) Then
      oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001401, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
      Return False
    End If
    oCleDocu = DirectCast(oCle, CLEMGDOCU)
    bRemoting = Menu.Remoting("BNMGDOCU", strRemoteServer, strRemotePort)
    AddHandler oCleDocu.RemoteEvent, AddressOf GestisciEventiEntity
    If Not oCleDocu.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCleDocu.oCldDocu.GetDataDero(DittaCorrente, Param.strCodart, dsDero)
    ' The variants, with what the document's other rows hold of each and a quantity per size to give.
    dttDero = dsDero.Tables("ARTICO")
    dttDero.Columns.Add("xx_giadoc", GetType(Decimal))
    For i As Integer = 1 To 24
      dttDero.Columns.Add("xx_quant" & Taglia(i), GetType(Decimal)).DefaultValue = 0D
    Next
    For Each dtr As DataRow In dttDero.Rows
      Dim dGia As Decimal = 0
      If dttDoc IsNot Nothing AndAlso dttDoc.Columns.Contains("ec_codart") Then
        For Each dtrDoc As DataRow In dttDoc.Select("ec_codart = " & CStrSQL(NTSCStr(dtr!ar_codart)))
          For i As Integer = 1 To 24
            If dttDoc.Columns.Contains("SOMMA" & Taglia(i)) Then dGia += NTSCDec(dtrDoc("SOMMA" & Taglia(i)))
          Next
        Next
      End If
      dtr!xx_giadoc = dGia
      For i As Integer = 1 To 24
        dtr("xx_quant" & Taglia(i)) = 0D
      Next
    Next
    dttDero.AcceptChanges()
    Return True
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      Dim strDescr As String = ""
      oMenu.ValCodiceDb(oCallParams.strCodart, DittaCorrente, "ARTICO", "S", strDescr)
      lbXx_articolo.Text = oApp.Tr(Me, 176000000000001402, "Varianti dell'articolo |" & oCallParams.strCodart & "| |" & strDescr & "|")
      grvDero.NTSSetParam(oMenu, oApp.Tr(Me, 176000000000001403, "Varianti"))
      For Each c As String() In New String()() {New String() {"ar_codart", "Articolo"}, New String() {"ar_descr", "Descrizione"}, New String() {"xx_giadoc", "Già nel documento"}}
        Dim col As New NTSGridColumn With {.FieldName = c(0), .Name = c(0), .Caption = c(1), .Visible = True}
        grvDero.Columns.Add(col)
        If c(0) = "xx_giadoc" Then col.NTSSetParamNUM(oMenu, c(1), oApp.FormatQta)
        col.OptionsColumn.AllowEdit = False
      Next
      Dim dttTagl As DataTable = dsDero.Tables("TABTAGL")
      For i As Integer = 1 To 24
        Dim strCaption As String = ""
        If dttTagl.Rows.Count > 0 AndAlso dttTagl.Columns.Contains("tb_dest" & Taglia(i)) Then strCaption = NTSCStr(dttTagl.Rows(0)("tb_dest" & Taglia(i))).Trim
        If strCaption = "" Then Continue For
        Dim col As New NTSGridColumn With {.FieldName = "xx_quant" & Taglia(i), .Name = "xx_quant" & Taglia(i), .Caption = strCaption, .Visible = True, .Width = 50}
        grvDero.Columns.Add(col)
        col.NTSSetParamNUM(oMenu, strCaption, oApp.FormatQta)
      Next
      grDero.DataSource = dttDero
      If dttDero.Rows.Count = 0 Then oApp.MsgBoxInfo(oApp.Tr(Me, 176000000000001404, "Nessuna variante per l'articolo."))
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The variants given a quantity go back to the caller, a row each with their 24 quantities.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      grvDero.CloseEditor()
      Dim dttOut As New DataTable("DERO")
      dttOut.Columns.Add("ar_codart", GetType(String))
      For i As Integer = 1 To 24
        dttOut.Columns.Add("xx_quant" & Taglia(i), GetType(Decimal))
      Next
      For Each dtr As DataRow In dttDero.Rows
        Dim dTot As Decimal = 0
        For i As Integer = 1 To 24
          dTot += NTSCDec(dtr("xx_quant" & Taglia(i)))
        Next
        If dTot = 0 Then Continue For
        Dim dtrOut As DataRow = dttOut.NewRow
        dtrOut!ar_codart = dtr!ar_codart
        For i As Integer = 1 To 24
          dtrOut("xx_quant" & Taglia(i)) = NTSCDec(dtr("xx_quant" & Taglia(i)))
        Next
        dttOut.Rows.Add(dtrOut)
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
