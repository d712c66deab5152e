Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' Entity of the warehouse cleanup (FRMMGCMMA / FRMMGCMMA_F): deletes the warehouse documents of the
''' chosen types dated up to a reference date, or the evaded pick notes, through CLDMGCMMA, and keeps
''' the date of the last cleanup in the company record. Progress goes to the form as "LABEL" events.
''' </summary>
Public Class CLEMGCMMA
  Inherits CLE__BASN

  Public oCldCmma As CLDMGCMMA
  ''' <summary>Set by the form before EseguiNote: also delete the pickings linked to the notes.</summary>
  Public bCancellaPicking As Boolean = False

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGCMMA"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldCmma = CType(ocldBase, CLDMGCMMA)
    oCldCmma.Init(oApp)
    strDittaCorrente = oApp.Ditta
    Return True
  End Function

  Private Sub Errore(ByVal ex As Exception)
    If GestErrorCallThrow() Then
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    Else
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End If
  End Sub

  ''' <summary>The last update date (tb_dtulap) and the last cleanup date (tb_dtulst) of the company, as dd/MM/yyyy ("" when unset).</summary>
  Public Overridable Function LeggiDate(ByRef strDatagg As String, ByRef strDatcan As String) As Boolean
    Dim ds As DataSet = Nothing
    Try
      strDatagg = ""
      strDatcan = ""
      If Not oCldCmma.LeggiDate(strDittaCorrente, ds) Then Return False
      If ds.Tables("TABANAZ").Rows.Count = 0 Then Return False
      With ds.Tables("TABANAZ").Rows(0)
        If Not IsDBNull(.Item("tb_dtulap")) Then strDatagg = NTSCDate(.Item("tb_dtulap")).ToString("dd/MM/yyyy")
        If Not IsDBNull(.Item("tb_dtulst")) Then strDatcan = NTSCDate(.Item("tb_dtulst")).ToString("dd/MM/yyyy")
      End With
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>True when the number range is in order (start not above end).</summary>
  Public Overridable Function ControllaMaggioreNum(ByVal lDanum As Integer, ByVal lAnum As Integer) As Boolean
    Return lDanum <= lAnum
  End Function

  ''' <summary>
  ''' Turns the document-type check boxes into the condition on tm_tipork (strDocumenti) and tells
  ''' whether any type was chosen (bCancDoc). Loads from and unloads to production go together (the
  ''' data class deletes a load together with its unload), so choosing only one of them is refused.
  ''' </summary>
  Public Overridable Function ComponiTestoDaCk(ByVal bFatime As Boolean, ByVal bDdteme As Boolean, ByVal bCoreme As Boolean, ByVal bFatdie As Boolean, _
      ByVal bNotade As Boolean, ByVal bNotacr As Boolean, ByVal bFatdir As Boolean, ByVal bFatimr As Boolean, ByVal bDdtric As Boolean, _
      ByVal bNotace As Boolean, ByVal bCarpro As Boolean, ByVal bScapro As Boolean, ByVal bBolmoi As Boolean, ByVal bRicfis As Boolean, _
      ByVal bRierif As Boolean, ByVal bFatrif As Boolean, ByVal bFatrfd As Boolean, ByRef strDocumenti As String, ByRef bCancDoc As Boolean, _
      ByVal bNade As Boolean, ByVal bNadr As Boolean) As Boolean
    Dim strTipi As String = ""
    Try
      If bCarpro <> bScapro Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129022393200000001, "Carico e scarico da produzione devono essere selezionati insieme.")))
        Return False
      End If
      Dim tipi(,) As Object = {{bFatime, "A"}, {bDdteme, "B"}, {bCoreme, "C"}, {bFatdie, "D"}, {bNotade, "E"}, {bRicfis, "F"}, _
        {bRierif, "I"}, {bNotacr, "J"}, {bFatdir, "K"}, {bFatimr, "L"}, {bDdtric, "M"}, {bNotace, "N"}, {bFatrfd, "P"}, _
        {bFatrif, "S"}, {bCarpro, "T"}, {bScapro, "U"}, {bBolmoi, "Z"}, {bNade, "("}, {bNadr, "£"}}
      For i As Integer = 0 To tipi.GetUpperBound(0)
        If CBool(tipi(i, 0)) Then strTipi &= If(strTipi = "", "", ", ") & CStrSQL(tipi(i, 1))
      Next
      bCancDoc = (strTipi <> "")
      strDocumenti = If(bCancDoc, "testmag.tm_tipork IN (" & strTipi & ")", "")
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Deletes the documents of the chosen types dated up to strDatrif. A document whose rows are still
  ''' tied to work in subcontracting (mm_clnum) or to goods on approval (mm_cvnum), or carry articles
  ''' kept by serial number, is kept; an unload to production whose load exists goes with the load.
  ''' At the end the company's last cleanup date becomes strDatrif.
  ''' </summary>
  Public Overridable Function EseguiDoc(ByVal strDocumenti As String, ByVal strDatrif As String, ByVal bCancDoc As Boolean) As Boolean
    Dim dsTest As DataSet = Nothing
    Dim dsRighe As DataSet = Nothing
    Dim dsCarico As DataSet = Nothing
    Dim lCanc As Integer = 0
    Dim lTenuti As Integer = 0
    Try
      If Not bCancDoc Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129022393200000002, "Selezionare almeno un tipo di documento da cancellare.")))
        Return False
      End If
      If Not DataValida(strDatrif) Then Return False

      Dim bModuloTCO As Boolean = (ModuliExtDittaDitt(strDittaCorrente) And 4) <> 0
      Dim bCa2 As Boolean = (ModuliSupDittaDitt(strDittaCorrente) And 128) <> 0

      ThrowRemoteEvent(New NTSEventArgs("LABEL", oApp.Tr(Me, 129022393200000003, "Selezione documenti in corso...")))
      oCldCmma.SelezionaTestmag(strDittaCorrente, strDocumenti, strDatrif, dsTest)

      For i As Integer = 0 To dsTest.Tables("TESTMAG").Rows.Count - 1
        With dsTest.Tables("TESTMAG").Rows(i)
          If NTSCStr(.Item("tm_tipork")) = "U" Then
            oCldCmma.SelezionaTestmag2(strDittaCorrente, i, dsTest, dsCarico)
            If dsCarico.Tables("TESTMAG").Rows.Count > 0 Then Continue For
          End If
          oCldCmma.SelezionaTestmagJArtMovm(strDittaCorrente, i, dsTest, dsRighe)
          Dim bTieni As Boolean = False
          For Each dtrR As DataRow In dsRighe.Tables("TESTMAG").Rows
            If NTSCInt(dtrR("mm_clnum")) <> 0 OrElse NTSCInt(dtrR("mm_cvnum")) <> 0 OrElse NTSCStr(dtrR("ar_gestmatr")) = "S" Then bTieni = True
          Next
          If bTieni Then
            lTenuti += 1
            Continue For
          End If
          ThrowRemoteEvent(New NTSEventArgs("LABEL", oApp.Tr(Me, 129022393200000004, "Cancellazione documento |" & NTSCStr(.Item("tm_tipork")) & "| |" & _
            NTSCStr(.Item("tm_anno")) & "|/|" & NTSCStr(.Item("tm_serie")) & "|/|" & NTSCStr(.Item("tm_numdoc")) & "| in corso...")))
          If Not oCldCmma.EseguiDoc(strDittaCorrente, i, dsTest, bModuloTCO, bCa2) Then Return False
          lCanc += 1
        End With
      Next

      oCldCmma.AggiornaAnaz(strDittaCorrente, strDatrif)
      If lTenuti > 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129022393200000005, "Cancellati |" & lCanc & "| documenti; |" & lTenuti & _
          "| documenti non cancellati perché legati a conto lavoro, conto visione o articoli gestiti a matricola.")))
      End If
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>Deletes the evaded pick notes dated up to strDatrif in the given series, year (0 = any) and number range.</summary>
  Public Overridable Function EseguiNote(ByVal strSerie As String, ByVal strDatrif As String, ByVal nAnno As Integer, ByVal lDanum As Integer, ByVal lAnum As Integer) As Boolean
    Dim ds As DataSet = Nothing
    Try
      If Not DataValida(strDatrif) Then Return False
      If Not ControllaMaggioreNum(lDanum, lAnum) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129022393200000006, "Il numero iniziale non può essere maggiore del numero finale.")))
        Return False
      End If
      ThrowRemoteEvent(New NTSEventArgs("LABEL", oApp.Tr(Me, 129022393200000007, "Selezione note di prelievo in corso...")))
      oCldCmma.SelezionaDati(strDittaCorrente, strDatrif, strSerie, lDanum, lAnum, nAnno, ds)
      For i As Integer = 0 To ds.Tables("TESTPRB").Rows.Count - 1
        ThrowRemoteEvent(New NTSEventArgs("LABEL", oApp.Tr(Me, 129022393200000008, "Cancellazione nota di prelievo |" & _
          NTSCStr(ds.Tables("TESTPRB").Rows(i)("tm_numdoc")) & "| in corso...")))
        If Not oCldCmma.EseguiNote(strDittaCorrente, i, ds, bCancellaPicking) Then Return False
      Next
      Return True
    Catch ex As Exception
      Errore(ex)
      Return False
    End Try
  End Function

  ''' <summary>The reference date is required and must be a real date.</summary>
  Private Function DataValida(ByVal strDatrif As String) As Boolean
    Dim dt As Date
    If NTSCStr(strDatrif).Trim = "" OrElse Not Date.TryParseExact(NTSCStr(strDatrif).Trim, New String() {"dd/MM/yyyy", "d/M/yyyy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129022393200000009, "Indicare una data di riferimento valida.")))
      Return False
    End If
    Return True
  End Function
End Class
