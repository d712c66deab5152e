Option Strict Off
Option Explicit On

''' <summary>
''' The rows a van-sales document is integrated with (the "integra righe" button of FRMVEBOLL, FRMVEBOLL_T, FRMVEBOLL_F,
''' whose entity's CLEVEBOLL.IntegraRighe adds each row's quantity to the document's row of the same article, or makes a
''' new row): the components of a kit article (artkit) for a number of kits, each its unit, packages and quantity per kit
''' times the kits; loaded once or more, then edited or deleted in the grid. Conferma gives back in ctlPar1 a table of
''' the rows with a quantity, in the columns IntegraRighe reads (ak_codart the component, ak_unmis, ak_colli, ak_quant);
''' Annulla leaves ctlPar1 as the callers set it (Nothing).
''' </summary>
Public Class FRMVEADRG
  Inherits FRM__CHIL

  Public dttAdrg As DataTable
  Public lbAk_codart As NTSLabel
  Public edAk_codart As NTSTextBoxStr
  Public lbXx_codart As NTSLabel
  Public lbNumKit As NTSLabel
  Public edNumKit As NTSTextBoxNum
  Public WithEvents cmdCarica As NTSButton
  Public WithEvents grRighe As NTSGrid
  Public WithEvents grvRighe As NTSGridView
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Private oCld As CLD__BASE

  Public Sub New()
    MyBase.New()
    Name = "FRMVEADRG"
    Text = "Integrazione righe da articolo kit"
    StartPosition = FormStartPosition.CenterParent
    ClientSize = New Size(580, 346)
    lbAk_codart = New NTSLabel With {.Name = "lbAk_codart", .Text = "Articolo kit", .AutoSize = False}
    lbAk_codart.SetBounds(8, 10, 90, 20)
    edAk_codart = New NTSTextBoxStr With {.Name = "edAk_codart"}
    edAk_codart.SetBounds(100, 8, 150, 20)
    lbXx_codart = New NTSLabel With {.Name = "lbXx_codart", .AutoSize = False}
    lbXx_codart.SetBounds(256, 10, 316, 20)
    lbNumKit = New NTSLabel With {.Name = "lbNumKit", .Text = "Numero di kit", .AutoSize = False}
    lbNumKit.SetBounds(8, 36, 90, 20)
    edNumKit = New NTSTextBoxNum With {.Name = "edNumKit", .Text = "1"}
    edNumKit.SetBounds(100, 34, 80, 20)
    cmdCarica = New NTSButton With {.Name = "cmdCarica", .Text = "Ca&rica componenti"}
    cmdCarica.SetBounds(188, 32, 130, 24)
    grRighe = New NTSGrid With {.Name = "grRighe"}
    grvRighe = New NTSGridView With {.Name = "grvRighe"}
    grRighe.MainView = grvRighe
    grvRighe.GridControl = grRighe
    For Each strCol As String In New String() {"ak_codart|Articolo", "xx_descr|Descrizione", "ak_unmis|U.M.", "ak_colli|Colli", "ak_quant|Quantità"}
      Dim a() As String = strCol.Split("|"c)
      grvRighe.Columns.Add(New NTSGridColumn With {.FieldName = a(0), .Name = a(0), .Caption = a(1), .Visible = True})
    Next
    For Each strCol As String In New String() {"ak_codart", "xx_descr", "ak_unmis"}
      grvRighe.Columns(strCol).OptionsColumn.AllowEdit = False
    Next
    grvRighe.NTSAllowInsert = False
    grRighe.SetBounds(8, 64, 564, 240)
    grRighe.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(396, 312, 84, 26)
    cmdAnnulla.SetBounds(488, 312, 84, 26)
    cmdConferma.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    cmdAnnulla.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    Controls.AddRange(New Control() {lbAk_codart, edAk_codart, lbXx_codart, lbNumKit, edNumKit, cmdCarica, grRighe, cmdConferma, cmdAnnulla})
    dttAdrg = New DataTable("ADRG")
    dttAdrg.Columns.Add("ak_codart", GetType(String))
    dttAdrg.Columns.Add("xx_descr", GetType(String))
    dttAdrg.Columns.Add("ak_unmis", GetType(String))
    dttAdrg.Columns.Add("ak_colli", GetType(Decimal))
    dttAdrg.Columns.Add("ak_quant", GetType(Decimal))
  End Sub

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      oCld = New CLD__BASE
      oCld.Init(oApp)
      edAk_codart.NTSSetParam(oMenu, oApp.Tr(Me, 176000000000000401, "Articolo kit"), CodartMaxLen)
      edNumKit.NTSSetParam(oMenu, oApp.Tr(Me, 176000000000000402, "Numero di kit"), oApp.FormatQta, 15, 0, 999999999)
      grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 176000000000000403, "Righe da integrare"))
      For Each strCol As String In New String() {"ak_colli", "ak_quant"}
        CType(grvRighe.Columns(strCol), NTSGridColumn).NTSSetParamNUM(oMenu, grvRighe.Columns(strCol).Caption, oApp.FormatQta)
      Next
      grRighe.DataSource = dttAdrg
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The components of the kit typed, for the number of kits, added to the rows.</summary>
  Public Overridable Sub cmdCarica_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCarica.Click
    Try
      Dim strCodart As String = edAk_codart.Text.Trim
      Dim strDescr As String = ""
      lbXx_codart.Text = ""
      If strCodart = "" OrElse Not oMenu.ValCodiceDb(strCodart, DittaCorrente, "ARTICO", "S", strDescr) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 176000000000000404, "Indicare un articolo esistente."))
        Return
      End If
      lbXx_codart.Text = strDescr
      Dim dNumKit As Decimal = edNumKit.TextDec
      If dNumKit <= 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 176000000000000405, "Indicare il numero di kit."))
        Return
      End If
      Dim dttKit As DataTable = oCld.OpenRecordsetPar("SELECT ak_codfigli, ar_descr, ak_unmis, ak_colli, ak_quant FROM artkit LEFT JOIN artico ON artkit.codditt = artico.codditt" &
                                                      " AND artkit.ak_codfigli = artico.ar_codart WHERE artkit.codditt = @p0 AND ak_codart = @p1 ORDER BY ak_riga",
                                                      CLE__APP.DBTIPO.DBAZI, DittaCorrente, strCodart)
      If dttKit.Rows.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 176000000000000406, "L'articolo '|" & strCodart & "|' non ha componenti kit."))
        Return
      End If
      For Each dtrK As DataRow In dttKit.Rows
        dttAdrg.Rows.Add(NTSCStr(dtrK!ak_codfigli), NTSCStr(dtrK!ar_descr), NTSCStr(dtrK!ak_unmis), NTSCDec(dtrK!ak_colli) * dNumKit, NTSCDec(dtrK!ak_quant) * dNumKit)
      Next
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The rows with a quantity, given back to the caller.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      Validate()
      Dim dttOut As DataTable = dttAdrg.Clone
      For Each dtr As DataRow In dttAdrg.Select("ak_quant <> 0")
        dttOut.ImportRow(dtr)
      Next
      If dttOut.Rows.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 176000000000000407, "Nessuna riga con quantità da integrare."))
        Return
      End If
      oCallParams.ctlPar1 = dttOut
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
