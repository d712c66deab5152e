''' <summary>
''' The lots and serial numbers of a production posting's rows, or the materials it unloads (opened by 191 FRMDBAVEX on
''' the entity's FORMSLOMA: event). The caller gives, in its CLE__CLDP, dPar1 the instance of TTARTICO the entity filled
''' (CLEDBAVST: one row a document row, ar_codvar1, or a unit of it, ar_codvar2; ar_scomin the quantity, ar_sublotto the
''' warehouse, ar_codvar3 the phase, ar_inesaur / ar_ripriord 'S' when the article keeps lots / serial numbers) and bPar1
''' set when the rows are the materials of a posting to be changed (CLEDBAVST.ModificaScarichiCollegati) rather than the
''' rows whose lots and serial numbers are asked (CompilaLottiMatricoleScarichi).
''' The window writes into those rows what is confirmed: a row's lot (ar_maxlotto, typed or taken from the lots in stock
''' of its article, warehouse and phase: CLDMGDOCU.GetDataHllo / LomaUpdateTTArtico, which also marks the row changed,
''' ar_scosic), a unit's serial number (ar_desint); in the materials' case a quantity changed (ar_scomin, the row marked
''' changed), which the entity then writes into the unload. Annulla (or closing the window) sets bPar5: the entity stops.
''' </summary>
Public Class FRMDBLOMA
  Inherits FRM__CHIL

  Public oCleDocu As CLEMGDOCU
  Public dsLoma As DataSet
  Public dsHllo As DataSet
  Public lIITTartico As Integer
  Public bModificaMateriali As Boolean
  Public lbXx_istruz As NTSLabel
  Public grLoma As NTSGrid
  Public WithEvents grvLoma As NTSGridView
  Public lbXx_lotti As NTSLabel
  Public grHllo As NTSGrid
  Public WithEvents grvHllo As NTSGridView
  Public WithEvents cmdAssegnaLotto As NTSButton
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMDBLOMA"
    Text = "Lotti e matricole"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    lbXx_istruz = New NTSLabel With {.Name = "lbXx_istruz", .AutoSize = False}
    lbXx_istruz.SetBounds(12, 8, 696, 20)
    grLoma = New NTSGrid With {.Name = "grLoma"}
    grvLoma = New NTSGridView With {.Name = "grvLoma"}
    grLoma.MainView = grvLoma
    grvLoma.GridControl = grLoma
    grvLoma.NTSAllowInsert = False
    grvLoma.NTSAllowDelete = False
    grvLoma.NTSAllowUpdate = True
    For Each c As String() In New String()() {New String() {"ar_codart", "Articolo"}, New String() {"ar_descr", "Descrizione"}, New String() {"ar_codvar3", "Fase"},
                                              New String() {"ar_sublotto", "Magazzino"}, New String() {"ar_scomin", "Quantità"}, New String() {"ar_maxlotto", "Lotto"},
                                              New String() {"xx_lottox", "Lotto alfanumerico"}, New String() {"ar_desint", "Matricola"}}
      Dim col As New NTSGridColumn With {.FieldName = c(0), .Name = c(0), .Caption = c(1), .Visible = True}
      col.OptionsColumn.AllowEdit = (c(0) = "ar_maxlotto" OrElse c(0) = "ar_desint" OrElse c(0) = "ar_scomin")
      grvLoma.Columns.Add(col)
    Next
    grLoma.SetBounds(12, 32, 696, 170)
    lbXx_lotti = New NTSLabel With {.Name = "lbXx_lotti", .AutoSize = False, .Text = "Lotti in giacenza dell'articolo della riga (magazzino e fase della riga)"}
    lbXx_lotti.SetBounds(12, 210, 560, 20)
    cmdAssegnaLotto = New NTSButton With {.Name = "cmdAssegnaLotto", .Text = "A&ssegna lotto alla riga"}
    cmdAssegnaLotto.SetBounds(568, 206, 140, 24)
    grHllo = New NTSGrid With {.Name = "grHllo"}
    grvHllo = New NTSGridView With {.Name = "grvHllo"}
    grHllo.MainView = grvHllo
    grvHllo.GridControl = grHllo
    For Each c As String() In New String()() {New String() {"xx_lotto", "Lotto"}, New String() {"xx_lottox", "Lotto alfanumerico"}, New String() {"xx_ubicaz", "Ubicazione"},
                                              New String() {"xx_descr", "Descrizione"}, New String() {"xx_esist", "Esistenza"}, New String() {"xx_dispnetta", "Disp. netta"},
                                              New String() {"xx_dtscad", "Scadenza"}}
      Dim col As New NTSGridColumn With {.FieldName = c(0), .Name = c(0), .Caption = c(1), .Visible = True}
      col.OptionsColumn.AllowEdit = False
      grvHllo.Columns.Add(col)
    Next
    grHllo.SetBounds(12, 234, 696, 130)
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(528, 372, 86, 26)
    cmdAnnulla.SetBounds(622, 372, 86, 26)
    Controls.AddRange(New Control() {lbXx_istruz, grLoma, lbXx_lotti, cmdAssegnaLotto, grHllo, cmdConferma, cmdAnnulla})
    ClientSize = New Size(720, 408)
  End Sub

  ''' <summary>The rows of the caller's TTARTICO instance (dPar1), read through the document entity's data class.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) OrElse Param Is Nothing Then Return False
    Dim strErr As String = "", oCle As Object = Nothing
    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGDOCU", "BEMGDOCU", oCle, strErr) Then
      oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001601, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
      Return False
    End If
    oCleDocu = DirectCast(oCle, CLEMGDOCU)
    AddHandler oCleDocu.RemoteEvent, AddressOf GestisciEventiEntity
    bRemoting = Menu.Remoting("BNMGDOCU", strRemoteServer, strRemotePort)
    If Not oCleDocu.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then Return False
    lIITTartico = NTSCInt(Param.dPar1)
    bModificaMateriali = Param.bPar1
    ' Until the rows are confirmed the posting counts as cancelled.
    Param.bPar5 = True
    oCleDocu.oCldDocu.GetDataLoma(DittaCorrente, lIITTartico, dsLoma)
    Return True
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      If bModificaMateriali Then
        Text = oApp.Tr(Me, 176000000000001602, "Materiali scaricati dal versamento")
        lbXx_istruz.Text = oApp.Tr(Me, 176000000000001603, "Cambiare le quantità dei materiali da scaricare (e i loro lotti); confermare per versare.")
        grvLoma.Columns("ar_desint").Visible = False
      Else
        lbXx_istruz.Text = oApp.Tr(Me, 176000000000001604, "Indicare il lotto delle righe con lotti e la matricola di ogni unità degli articoli con matricole.")
        grvLoma.Columns("ar_scomin").OptionsColumn.AllowEdit = False
      End If
      Dim dtt As DataTable = dsLoma.Tables("TTARTICO")
      dtt.DefaultView.Sort = "ar_codvar1, ar_codvar2"
      grLoma.DataSource = dtt.DefaultView
      CaricaLotti()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The lots in stock of the article of the row focused, in its warehouse and phase.</summary>
  Public Overridable Sub CaricaLotti()
    Dim dtr As DataRow = grvLoma.GetFocusedDataRow
    If dtr Is Nothing Then
      grHllo.DataSource = Nothing
      Return
    End If
    oCleDocu.oCldDocu.GetDataHllo(DittaCorrente, NTSCStr(dtr!ar_codart), NTSCInt(dtr!ar_sublotto), NTSCInt(dtr!ar_codvar3), dsHllo)
    grHllo.DataSource = dsHllo.Tables("LOTCPRO")
  End Sub

  Public Overridable Sub grvLoma_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvLoma.FocusedRowChanged
    Try
      CaricaLotti()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The lot focused below becomes the lot of the document row focused above (all its units, as LomaUpdateTTArtico writes it).</summary>
  Public Overridable Sub cmdAssegnaLotto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAssegnaLotto.Click
    Dim dtr As DataRow = grvLoma.GetFocusedDataRow
    Dim dtrLotto As DataRow = grvHllo.GetFocusedDataRow
    If dtr Is Nothing OrElse dtrLotto Is Nothing Then
      oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001605, "Scegliere la riga e il lotto da assegnarle."))
      Return
    End If
    For Each dtrRiga As DataRow In dsLoma.Tables("TTARTICO").Select("ar_codvar1 = " & CStrSQL(NTSCStr(dtr!ar_codvar1)))
      dtrRiga!ar_maxlotto = NTSCInt(dtrLotto!xx_lotto)
      dtrRiga!xx_lottox = dtrLotto!xx_lottox
    Next
  End Sub

  Public Overridable Sub grvHllo_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles grvHllo.DoubleClick
    cmdAssegnaLotto_Click(sender, e)
  End Sub

  ''' <summary>
  ''' Each row of lots given its lot and each unit of an article with serial numbers its number (not in the materials'
  ''' case, whose lots the unload keeps); then what changed is written into TTARTICO and the caller goes on.
  ''' </summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      If Not grvLoma.UpdateCurrentRow() Then Return
      Dim dtt As DataTable = dsLoma.Tables("TTARTICO")
      If Not bModificaMateriali Then
        For Each dtr As DataRow In dtt.Rows
          If NTSCStr(dtr!ar_inesaur) = "S" AndAlso NTSCInt(dtr!ar_maxlotto) = 0 Then
            oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001606, "Indicare il lotto dell'articolo '|" & NTSCStr(dtr!ar_codart) & "|'."))
            Return
          End If
          If NTSCStr(dtr!ar_ripriord) = "S" AndAlso NTSCStr(dtr!ar_desint).Trim = "" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001607, "Indicare la matricola di ogni unità dell'articolo '|" & NTSCStr(dtr!ar_codart) & "|'."))
            Return
          End If
        Next
      End If
      For Each dtr As DataRow In dtt.Rows
        If dtr.RowState <> DataRowState.Modified Then Continue For
        If NTSCInt(dtr!ar_maxlotto) <> NTSCInt(dtr("ar_maxlotto", DataRowVersion.Original)) Then
          oCleDocu.oCldDocu.LomaUpdateTTArtico(DittaCorrente, lIITTartico, NTSCInt(dtr!ar_maxlotto), NTSCStr(dtr!ar_codvar1))
        End If
        If (NTSCStr(dtr!ar_desint) <> NTSCStr(dtr("ar_desint", DataRowVersion.Original)) AndAlso Not bModificaMateriali) OrElse
           (NTSCDec(dtr!ar_scomin) <> NTSCDec(dtr("ar_scomin", DataRowVersion.Original)) AndAlso bModificaMateriali) Then
          oCleDocu.oCldDocu.LomaUpdateTTArticoRiga(DittaCorrente, lIITTartico, NTSCStr(dtr!ar_codvar1), NTSCStr(dtr!ar_codvar2), bModificaMateriali,
                                                   NTSCStr(dtr!ar_desint), NTSCDec(dtr!ar_scomin))
        End If
      Next
      oCallParams.bPar5 = False
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
