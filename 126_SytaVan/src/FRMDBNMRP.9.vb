' Builds the MRP navigation screen's printout, opens the document behind a grid row in another
' child window, and draws a flow of nodes on a panel. Stampa and CalcolaFlusso start the same way:
' they read the progressive and type of the focused grvDocs row and the cbDirezione value, and
' pass them to oCleNmrp.PreparaStampa. Stampa then drives the report engine through oMenu.
' CalcolaFlusso instead clears the panel with PulisciFlusso and hands the filled table to
' DisegnaFlusso. Each method here catches its exceptions and reports them through GestError.
Imports System.Runtime.InteropServices

Imports System.Windows.Forms

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports System.Linq
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class FRMDBNMRP
  Inherits FRM__CHIL

#Region " Codice generato da Progettazione schermo "

#End Region

  ''' <summary>
  ''' Prints the report for the focused row of grvDocs. The wait cursor set here is put back in the
  ''' Finally block, so every early Exit Sub still restores it.
  ''' </summary>
  Public Overridable Sub Stampa(ByVal nDestin As Integer)
    Dim nReport As Integer = 0
    Dim Cform As String = "", i As Integer
    Dim oResult

    Dim myTable As New DataTable

    Try
      Me.Cursor = Cursors.WaitCursor

      If grvDocs.RowCount = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128810840875121500, "Nella griglia dei risultati ricerca non sono presenti righe"))
        Exit Sub
      End If

      '-------------------------------------------------------
      'FORZO AD AGGIORNARE IL livello di focus DELLA GRIGLIA
      If grvDocs.NTSGetCurrentDataRow Is Nothing Then
        ' With no current row, focusing row 0 lets the NTSGetCurrentDataRow reads below return a
        ' row.
        grvDocs.FocusedRowHandle = 0
      End If

      ' PreparaStampa fills myTable and sets oCleNmrp.lIITTstnmrp, which the selection formula
      ' below depends on. A False result ends the print without any message from this method.
      If Not oCleNmrp.PreparaStampa(NTSCInt(grvDocs.NTSGetCurrentDataRow()("dtta_progr")), _
                                   NTSCStr(grvDocs.NTSGetCurrentDataRow()("dxx_dstipork")), _
                                   cbDirezione.SelectedValue, _
                                   myTable) Then
        Exit Sub
      End If

      ' Limits the ttstnmrp records to the current company and to the instance id produced by the
      ' PreparaStampa call just above, so the two steps must stay in this order.
      Cform = " {ttstnmrp.codditt} = " & CStrSQL(DittaCorrente) & _
              " And {ttstnmrp.instid} = " & oCleNmrp.lIITTstnmrp
      ' A Nothing result means the report could not be set up, and nothing is printed.
      oResult = oMenu.ReportPEInit(oApp.Ditta, Me, "BSDBNMRP", "Reports1", " ", 0, nDestin, "BSDBNMRP.RPT", False, "Navigazione MRP", False)

      If oResult Is Nothing Then
        Exit Sub
      End If

      ' Loops over the second dimension of oResult starting at 1. For each report, element 0 is
      ' the handle passed to every PE call, and element 2 is the stored selection formula that
      ' CrpeResolveFormula merges with Cform.
      For i = 1 To UBound(oResult, 2)

        nReport = oMenu.PESetSelectionFormula(NTSCInt(CType(oResult, Array).GetValue(0, i)) _
                                        , CrpeResolveFormula(Me, CStr(CType(oResult, Array).GetValue(2, i)), Cform))

        With grvDocs.NTSGetCurrentDataRow()

          nReport = oMenu.PESetFormula(NTSCInt(CType(oResult, Array).GetValue(0, i)), "PROGRESSIVO", .Item("dtta_progr").ToString)
          nReport = oMenu.PESetFormula(NTSCInt(CType(oResult, Array).GetValue(0, i)), "TIPO", ConvStrRpt(NTSCStr(.Item("dxx_dstipork"))))
          ' INTESTAZIONE takes the caption up to " | ", and DETTAGLIO takes it from just after the
          ' separator (+3 is its length). For "Header | Detail" they get "Header" and "Detail". If
          ' the caption has no " | ", Substring raises an exception that ends in the Catch block.
          nReport = oMenu.PESetFormula(NTSCInt(CType(oResult, Array).GetValue(0, i)), "INTESTAZIONE", _
                                       ConvStrRpt(lbCaption.Text.Substring(0, lbCaption.Text.IndexOf(" | "))))
          nReport = oMenu.PESetFormula(NTSCInt(CType(oResult, Array).GetValue(0, i)), "CONTO", ConvStrRpt(.Item("dxx_conto").ToString))
          nReport = oMenu.PESetFormula(NTSCInt(CType(oResult, Array).GetValue(0, i)), "DETTAGLIO", ConvStrRpt(lbCaption.Text.Substring(lbCaption.Text.IndexOf(" | ") + 3)))
          nReport = oMenu.PESetFormula(NTSCInt(CType(oResult, Array).GetValue(0, i)), "QUANT", ConvStrRpt(.Item("dtta_quant").ToString))
          nReport = oMenu.PESetFormula(NTSCInt(CType(oResult, Array).GetValue(0, i)), "QUAORD", ConvStrRpt(.Item("dxx_qtaord").ToString))
          nReport = oMenu.PESetFormula(NTSCInt(CType(oResult, Array).GetValue(0, i)), "QUAEVA", ConvStrRpt(.Item("dmo_quaeva").ToString))
          nReport = oMenu.PESetFormula(NTSCInt(CType(oResult, Array).GetValue(0, i)), "QUAPRE", ConvStrRpt(.Item("dmo_quapre").ToString))
          nReport = oMenu.PESetFormula(NTSCInt(CType(oResult, Array).GetValue(0, i)), "QUARES", ConvStrRpt(.Item("dxx_qtares").ToString))
        End With

        ' Runs each report only after its selection and formulas have been set.
        nReport = oMenu.ReportPEVai(NTSCInt(CType(oResult, Array).GetValue(0, i)))

      Next i

    Catch ex As Exception

      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    Finally

      myTable.Clear()

      Me.Cursor = Cursors.Default

    End Try

  End Sub


  ''' <summary>
  ''' nGrid 0 reads the focused row of grvImp and 1 the focused row of grvOrd. Any other value
  ''' leaves strTipo empty, so the Case Else below exits without doing anything.
  ''' </summary>
  Public Overridable Sub ApriDoc(ByVal nGrid As Integer)

    Dim bGridImp As Boolean = False
    Dim nProgrDoc As Integer, nAnno As Integer
    Dim strTipo_x As String, strProgrDoc As String, strSerie As String, strCodNotePrg As String
    Dim strTipo As String = ""

    ' = 0 --> Importazioni 
    ' = 1 --> Ordini

    strProgrDoc = "" : strCodNotePrg = "" : strTipo_x = ""
    nAnno = 0 : strSerie = "" : nProgrDoc = 0

    Try
      If nGrid = 0 Then     'IMPORTAZIONI
        If grvImp.RowCount = 0 Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128810661548694000, "Nessun documento da aprire nella griglia degli impegni"))
          Exit Sub
        End If
        '-------------------------------------------------------
        'FORZO AD AGGIORNARE IL livello di focus DELLA GRIGLIA
        If grvImp.NTSGetCurrentDataRow Is Nothing Then
          grvImp.FocusedRowHandle = 0
        End If
        '-------------------------------------------------------
        bGridImp = True

        strTipo = NTSCStr(grvImp.NTSGetCurrentDataRow()("ixx_dstipork"))
      End If
      'Se  Ordini
      If nGrid = 1 Then
        If grvOrd.RowCount = 0 Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128810661640734000, "Nessun documento da aprire nella griglia degli ordini"))
          Exit Sub
        End If
        '-------------------------------------------------------
        'FORZO AD AGGIORNARE IL livello di focus DELLA GRIGLIA
        If grvOrd.NTSGetCurrentDataRow Is Nothing Then
          grvOrd.FocusedRowHandle = 0
        End If
        '-------------------------------------------------------
        bGridImp = False

        strTipo = NTSCStr(grvOrd.NTSGetCurrentDataRow()("oxx_tipork"))
      End If

      ' The row type chooses both the target window and the note code. Types starting with P open
      ' the proposals window and are keyed by a single progressive. The other listed types open
      ' the orders window and are keyed by year, series and number.
      Select Case strTipo
        Case "POF", "PIT(C)", "POP", "PIT(S)", "PIP"

          strProgrDoc = "P"

          Select Case strTipo
            Case "POF" : strCodNotePrg = "O"
            Case "PIT(C)", "PIT(S)" : strCodNotePrg = "X"
            Case "POP", "PIP" : strCodNotePrg = "H"
          End Select

          '-------------------------------------------------
          If bGridImp Then
            ' For rows from the impegni grid, direction "O" reads the fa* columns and any other
            ' direction reads the ds* columns.
            If cbDirezione.SelectedValue = "O" Then
              nProgrDoc = NTSCInt(grvImp.NTSGetCurrentDataRow()("itta_faprogrol"))
            Else
              nProgrDoc = NTSCInt(grvImp.NTSGetCurrentDataRow()("itta_dsprogrol"))
            End If
          Else
            nProgrDoc = NTSCInt(grvOrd.NTSGetCurrentDataRow()("oprogrol"))
          End If
          '-------------------------------------------------

          '-------------------------------------------------------------------
          ' Nel caso di Produzione per Fasi il legame tra Impegno e Ordini di Produzione
          ' avviene tramite l'arcolal campo del TIP_OL = X campo ProgrX
          ' Presumo che questo avvenga di conseguenza anche per le altre produzioni perciò uso
          ' la funzine GetOrdlistProgrHFromY
          ' Se non è un nodo passante GetOrdlistProgrHFromY mi restituisce lo stesso prog.hidden della riga.
          '-------------------------------------------------------------------
          If strTipo = "PIP" Then nProgrDoc = oCleNmrp.GetOrdlistProgrHFromY(nProgrDoc)

        ' Types here are identified by year, series and number, not by a single progressive.
        Case "OFA", "OF", "IT(C)", "OP", "ICA", "ICO", "IC", "IT(S)", "IP"

          strProgrDoc = "O"

          Select Case strTipo
            Case "OFA" : strCodNotePrg = "$"
            Case "OF" : strCodNotePrg = "O"
            Case "IT(C)", "IT(S)" : strCodNotePrg = "X"
            Case "OP", "IP" : strCodNotePrg = "H"
            Case "ICO" : strCodNotePrg = "#"
            Case "ICA" : strCodNotePrg = "V"
            Case "IC" : strCodNotePrg = "R"
          End Select

          '-------------------------------------------------
          If bGridImp Then

            ' The same direction rule as for proposals picks between the fa* and ds* columns.
            If cbDirezione.SelectedValue = "O" Then

              nAnno = NTSCInt(grvImp.NTSGetCurrentDataRow()("itta_faanno"))
              strSerie = NTSCStr(grvImp.NTSGetCurrentDataRow()("itta_faserie"))
              nProgrDoc = NTSCInt(grvImp.NTSGetCurrentDataRow()("itta_fanumord"))

            Else

              nAnno = NTSCInt(grvImp.NTSGetCurrentDataRow()("itta_dsanno"))
              strSerie = NTSCStr(grvImp.NTSGetCurrentDataRow()("itta_dsserie"))
              nProgrDoc = NTSCInt(grvImp.NTSGetCurrentDataRow()("itta_dsnumord"))

            End If
          Else

            nAnno = NTSCInt(grvOrd.NTSGetCurrentDataRow()("oanno"))
            strSerie = NTSCStr(grvOrd.NTSGetCurrentDataRow()("oserie"))
            nProgrDoc = NTSCInt(grvOrd.NTSGetCurrentDataRow()("onumord"))
          End If
          '--------------------------------------------------
          If strTipo = "IP" Then
          End If

        ' Unrecognised types, including the empty type from an invalid nGrid, exit silently.
        Case Else

          Exit Sub

      End Select

      Select Case strProgrDoc

        Case "P"

          ' Builds the opening command for the proposals window. For example, code "O" and
          ' progressive 123 give "APRI;O;000000123;".
          strTipo_x = "APRI;" & strCodNotePrg & ";" & nProgrDoc.ToString().PadLeft(9, "0"c) & ";"

          oMenu.RunChild("BSORGSOL", "CLSORGSOL", oApp.Tr(Me, 128810667557260000, "Proposte d'Ordine"), _
                         CType(Me.FindForm, FRM__CHIL).DittaCorrente, "", "", Nothing, strTipo_x, True, True)

        Case "O"

          ' Pads the year to 4 digits and the number to 9. For example, code "O", year 5, series
          ' "A" and number 42 give "APRI;O;0005;A;000000042;".
          strTipo_x = "APRI;" & strCodNotePrg & ";" & nAnno.ToString().PadLeft(4, "0"c) & ";" & _
                      strSerie & ";" & nProgrDoc.ToString().PadLeft(9, "0"c) & ";"

          oMenu.RunChild("BSORGSOR", "CLSORGSOR", oApp.Tr(Me, 128810667415144000, "Gestione ordini/impegno"), _
                         CType(Me.FindForm, FRM__CHIL).DittaCorrente, "", "", Nothing, strTipo_x, True, True)

      End Select

    Catch ex As Exception

      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

  End Sub

#Region " Gestione Flusso "


  ''' <summary>
  ''' Clears the old flow before any check, so a failed check leaves an empty panel rather than a
  ''' stale one. The function returns False on an empty grid, on a failed PreparaStampa or
  ''' DisegnaFlusso, or on an exception, since it then ends without setting a return value.
  ''' </summary>
  Public Overridable Function CalcolaFlusso() As Boolean
    Dim myTable As New DataTable

    Try
      FindForm.Cursor = Cursors.WaitCursor

      ' Preliminarmente, prima di ricalcolare il nuovo flusso ripulisco il flusso
      ' precedente
      PulisciFlusso()

      Me.Cursor = Cursors.WaitCursor

      If grvDocs.RowCount = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128810929145339500, "Nella griglia dei risultati ricerca non sono presenti righe"))
        Return False
      End If

      '-------------------------------------------------------
      'FORZO AD AGGIORNARE IL livello di focus DELLA GRIGLIA
      If grvDocs.NTSGetCurrentDataRow Is Nothing Then
        grvDocs.FocusedRowHandle = 0
      End If
      '-------------------------------------------------------

      If Not oCleNmrp.PreparaStampa(NTSCInt(grvDocs.NTSGetCurrentDataRow()("dtta_progr")), _
                                   NTSCStr(grvDocs.NTSGetCurrentDataRow()("dxx_dstipork")), _
                                   cbDirezione.SelectedValue, myTable) Then
        Return False
      End If


      If Not DisegnaFlusso(myTable) Then
        Return False
      End If

      ' After a successful draw, focus moves to the grImp grid.
      grImp.Focus()

      Return True
    Catch ex As Exception

      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    Finally

      myTable.Clear()

      FindForm.Cursor = Cursors.Default

    End Try

  End Function




#Region " Gestione flusso "

  ''' <summary>
  ''' Empties pnNodi, resets its size and position, and rebuilds the scroll bar ranges for the new
  ''' size.
  ''' </summary>
  Public Overridable Function PulisciFlusso() As Boolean
    Try
      ' lbMemo is moved out of pnNodi first so the dispose loop does not destroy it. It is moved
      ' back right after.
      lbMemo.Parent = pnFldo

      ' Disposing a child removes it from Controls, so always taking index 0 empties the
      ' collection.
      While pnNodi.Controls.Count > 0
        pnNodi.Controls(0).Dispose()
      End While
      ' The stored lines are cleared together with the nodes, so no line points to a disposed
      ' node.
      arLinee.Clear()

      pnNodi.Refresh()

      lbMemo.Parent = pnNodi

      pnNodi.SendToBack()

      pnNodi.Left = 0
      pnNodi.Top = 0
      pnNodi.Height = 5000
      pnNodi.Width = 12000

      VScrool.Minimum = 0
      HScrool.Minimum = 0
      ' Each scroll range is the panel size minus the form size. For example, a form height of 600
      ' gives a vertical maximum of 4400.
      VScrool.Maximum = (pnNodi.Height - Height)
      HScrool.Maximum = (pnNodi.Width - Width)
      HScrool.Value = 0
      VScrool.Value = VScrool.Minimum

      HScrool.BringToFront()
      VScrool.BringToFront()


      Return True
    Catch ex As Exception

      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try
  End Function

  ''' <summary>
  ''' Draws only root rows (xx_idparent = 0), ordered by tts_liv, then xx_idparent, then xx_id.
  ''' Roots are stacked down the left edge at x = 10, and DisegnaFlusso_CreaNodi draws each root's
  ''' descendants, one level deeper.
  ''' </summary>
  Public Overridable Function DisegnaFlusso(ByRef dttSTNMRP As DataTable) As Boolean
    Dim oNodo As NTSXXNODO = Nothing
    Dim nTopNodo As Integer = 0, nLeftNodo As Integer, nBordiNodo As Integer = 10
    Dim nVertiSpac As Integer = 170, nLevel As Integer = 0
    Dim nTopFatherRef As Integer

    Dim myTable As New DataTable

    Try
      ' The first root sits 5 pixels below lbMemo.
      nTopFatherRef = lbMemo.Height + 5

      For Each dtrNodo As DataRow In dttSTNMRP.Select("xx_idparent = 0", "tts_liv, xx_idparent, xx_id")

        oNodo = New NTSXXNODO
        ' Control names come from xx_id, so each node's name follows its row id.
        oNodo.Name = "ceNodo_" & NTSCInt(dtrNodo("xx_id")).ToString
        oNodo.NTSSetParam(oMenu, "Nodo_" & NTSCInt(dtrNodo("xx_id")).ToString, Me.Name, Nothing)

        'setto non visibile le note del NODO
        oNodo.VisNote = False

        oNodo.Parent = pnNodi
        '------

        'N.B. Non spostata la condizione di presenza ID_PADRE

        oNodo.strIdNodo = NTSCStr(dtrNodo("xx_idnodo"))
        oNodo.nNumprogr = NTSCInt(dtrNodo("xx_numprogr"))
        oNodo.strTipork = NTSCStr(dtrNodo("xx_tipork"))
        oNodo.strQueryNodo = NTSCStr(dtrNodo("xx_query"))
        ' Root nodes get the picture and level for level 0.
        oNodo.Picture = DeterminaPicture(nLevel)
        oNodo.Note = NTSCStr(dtrNodo("xx_note"))
        oNodo.nLivello = nLevel
        oNodo.Caption = NTSCStr(dtrNodo("xx_descr"))
        oNodo.BorderStyle = Windows.Forms.BorderStyle.FixedSingle


        ' Clicks on a node's caption and on its note label go to the same handler.
        AddHandler oNodo.pcImage.Click, AddressOf Me.Nodo_pcImage_Click
        AddHandler oNodo.pcImage.DoubleClick, AddressOf Me.Nodo_pcImage_DoubleClick
        AddHandler oNodo.lbTesto.Click, AddressOf Me.Nodo_lbTesto_Click
        AddHandler oNodo.lbNote.Click, AddressOf Me.Nodo_lbTesto_Click


        ' Imposto tutte le proprieta' relative al capostipite
        oNodo.Top = nTopFatherRef
        nLeftNodo = 10
        oNodo.Left = nLeftNodo

        ' A failure while drawing any subtree stops the whole drawing and returns False.
        If Not DisegnaFlusso_CreaNodi(dtrNodo, dttSTNMRP, nTopFatherRef, nLeftNodo, nBordiNodo, oNodo, nLevel + 1) Then
          Return (False)
        End If

        ' The next root goes below this one plus a 10-pixel gap. For example, a memo label 20 high
        ' puts the first root at 25, and with a node 60 high the second root goes at 95.
        nTopFatherRef += oNodo.Height + nBordiNodo
      Next

      pnFldo.Refresh()

      Return (True)

    Catch ex As Exception

      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    Finally
      myTable.Clear()

    End Try

  End Function

#End Region

#End Region

End Class
