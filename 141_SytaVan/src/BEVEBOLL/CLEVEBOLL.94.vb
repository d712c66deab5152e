' Builds the OSS/IOSS VAT lines of a sale document and holds smaller row-level helpers for the
' same document. InserisciRigheIvaOSS reads the header row (dttET row 0), the parameter row
' (dttPeve row 0) and the body table dttEC. It removes the OSS article lines already in the body,
' groups the remaining rows by OSS rate (and by origin country for IOSS), and adds header expenses
' to the group at the header foreign rate. It then appends one VAT line per group through
' RecordSalva and recalculates totals with CalcolaTotali. It stores a copy of the body in
' dttRigheInAperturaTEMP, which the next call compares against to detect changed amounts.
' CorpoAfterUpdate clears the per-row change flags after every body update, and SettaValoriRiga
' adds a VAT-inclusive row value when the header is in scorporo mode.
Imports System.Data.SqlClient
Imports System.Math
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns.ColumnView
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraReports.UI
Imports SytaVan.CLN__STD
Imports SytaVan.CLDativ
Imports SytaVan.CLGEvalue

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

  ''' <summary>
  ''' Returns 0 on an exception or when RecordSalva or CalcolaTotali fails. Returns 1 when nothing
  ''' is generated or existing lines are kept, 2 when lines were rebuilt, and 3 when lines were
  ''' rebuilt after the user confirmed a recalculation on a new document.
  ''' </summary>
  Public Overridable Function InserisciRigheIvaOSS() As Integer
    InserisciRigheIvaOSS = 0
    Dim bFoundVariazioneIvaEsistenti As Boolean = False
    Dim bFoundVariazioneValoriIvaEsistenti As Boolean = False
    Dim lTrovata As Integer = 0
    Dim dSpeseSuIvaOSS As Decimal = NTSCDec(dttET.Rows(0)("et_speacc")) + NTSCDec(dttET.Rows(0)("et_speimb")) + NTSCDec(dttET.Rows(0)("et_speinc"))
    Dim sStatoDoc As String = ""
    Dim dttRigheIvaOSS As New DataTable
    Dim dttRigheIvaOSSvuoto As New DataTable
    Dim clGrby As New CLEGROUPBY
    Dim drRowsTrovate() As DataRow = Nothing
    Dim drRowsTrovateEC() As DataRow = Nothing

    Dim bRaggruppatoPerIosspaeorig As Boolean = False

    Try


      ' Both the module flag and the document flag must be set; otherwise the routine does nothing
      ' and returns 1.
      If Not (bsModOSS AndAlso bDocumentoOSS) Then
        InserisciRigheIvaOSS = 1
        Exit Function
      End If

      Dim dtrPeve As DataRow = dttPeve.Rows(0)
      ' The OSS article must be set and must exist in ARTICO with a nonzero ar_controp, and the
      ' OSS VAT code must be nonzero; if any of these fails no line can be built.
      If dtrPeve("tb_codartoss").Equals(DBNull.Value) OrElse
         (NTSCStr(dtrPeve("tb_codartoss")).Trim = "") OrElse
          NTSCInt(dtrPeve("tb_ossn1")) = 0 OrElse
         Not oCldBoll.ValCodiceDb(NTSCStr(dtrPeve("tb_codartoss")), strDittaCorrente, "ARTICO", "S", "", dttRigheIvaOSSvuoto) OrElse
         dttRigheIvaOSSvuoto.Rows.Count = 0 OrElse
         NTSCInt(dttRigheIvaOSSvuoto.Rows(0)("ar_controp")) = 0 Then

        InserisciRigheIvaOSS = 1
        Exit Function

      End If


      dtrPeve = Nothing

      ' Existing OSS lines are recognised only by their article code, so any manual row with that
      ' article is treated as a generated line.
      drRowsTrovate = dttEC.Select("ec_codart = " & CStrSQL(NTSCStr(dttPeve.Rows(0)("tb_codartoss"))))

      ' When an existing document is edited outside silent creation and the company option is
      ' nonzero, old OSS lines are dropped up front. The search is then repeated so the comparison
      ' below finds none and the lines are rebuilt without asking.
      If Not bNew AndAlso
         drRowsTrovate.Length > 0 AndAlso
         Not bInCreaDocDaGnor AndAlso
         Not bInNuovoDocSilent AndAlso
         Val(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "CancRigheOSSInPreAggDoc", "0", "".PadLeft(1), "0")) <> 0 Then
        For lTrovata = drRowsTrovate.Length - 1 To 0 Step -1
          drRowsTrovate(lTrovata).Delete()
        Next
        ' AcceptChanges commits the deletions so the following Select no longer returns those
        ' rows.
        dttEC.AcceptChanges()
        drRowsTrovate = dttEC.Select("ec_codart = " & CStrSQL(NTSCStr(dttPeve.Rows(0)("tb_codartoss"))))
      End If

      ' The rows are compared with the snapshot taken at the previous run of this routine, which
      ' holds the earlier OSS amounts.
      If drRowsTrovate.Length > 0 AndAlso Not bInCreaDocDaGnor AndAlso Not bInNuovoDocSilent AndAlso
         Not dttRigheInAperturaTEMP Is Nothing AndAlso dttRigheInAperturaTEMP.Rows.Count > 0 Then 'verifica se ci sono variazioni dei valori imponibile aliq. oss

        Dim drRows As DataRow
        ' For example, a snapshot price of 12.30 against a current 12.36 differs by 0.06 and
        ' triggers the prompt, while 12.30 against -12.32 differs by 0.02 and does not.
        For lTrovata = 0 To drRowsTrovate.Length - 1
          drRows = drRowsTrovate(lTrovata)
          ' The origin-country clause is appended only when bRaggruppatoPerIosspaeorig is True.
          drRowsTrovateEC = dttRigheInAperturaTEMP.Select("ec_codart = " & CStrSQL(NTSCStr(drRows("ec_codart"))) & " AND ec_aliqoss = " & CDblSQL(NTSCDec(drRows("ec_aliqoss"))) & IIf(bRaggruppatoPerIosspaeorig, " AND ec_iosspaeorig = " & NTSCStr(drRows("ec_iosspaeorig")), "").ToString)
          ' Signs are ignored and only a difference above 0.05 counts as a change, so small
          ' rounding drift keeps the existing lines.
          If drRowsTrovateEC.Length > 0 AndAlso Abs(Abs(NTSCDec(drRows("ec_prezzo"))) - Abs(NTSCDec(drRowsTrovateEC(0)("ec_prezzo")))) > 0.05 Then 'se imponibile iva oss differente rispetto alle righe in apertura
            bFoundVariazioneIvaEsistenti = True
            Exit For
          End If
          drRows = Nothing
        Next

        ' With no difference, or when the user answers NO, the existing lines stay as they are and
        ' the result is 1.
        If bFoundVariazioneIvaEsistenti Then
          Dim evArgs As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132368739054458644, "Attenzione!" & vbCrLf & _
                                                                                      "Nel documento sono stati modificati i valori relativi " & _
                                                                                      "alle righe di IVA OSS/IOSS e lo scostamento supera i 5 centesimi." & vbCrLf & _
                                                                                      "Ricalcolarle?"))
          ' The question goes to the user interface as a remote event, and the answer is read back
          ' from RetValue.
          MyBase.ThrowRemoteEvent(evArgs)
          If evArgs.RetValue = "NO" Then
            InserisciRigheIvaOSS = 1
            Exit Function
          ElseIf bNew Then
            bFoundVariazioneValoriIvaEsistenti = True
          End If

        Else
          InserisciRigheIvaOSS = 1
          Exit Function

        End If

      End If


      ' Every OSS line still found is removed here, so the lines are always regenerated from
      ' scratch rather than updated.
      If drRowsTrovate.Length > 0 Then 'cancella eventuali righe OSS
        For lTrovata = drRowsTrovate.Length - 1 To 0 Step -1
          drRowsTrovate(lTrovata).Delete()
        Next
      End If

      dttEC.AcceptChanges()
      ' An empty body leaves nothing to tax, so no VAT line is added.
      If dttEC.Rows.Count = 0 Then 'dopo aver eliminato tutte le righe in inserimento, esce subito.
        InserisciRigheIvaOSS = 1
        Exit Function
      End If

      '*** 20221013 - Spesso anagraf. ha già lo stato differenziato x IOSS (NOSSIOSS) 
      '*** Verifica se documento in Italia e oggetto di ref. IOSS
      If oCldBoll.GettTipoOSS_IOSS(strDittaCorrente, NTSCInt(dttET.Rows(0)("et_anno")), NTSCStr(dttET.Rows(0)("et_serie"))) = "I" Then
        bRaggruppatoPerIosspaeorig = True

        If Not clGrby.NTSGroupBy(dttEC, dttRigheIvaOSS, "ec_iosspaeorig, ec_aliqoss, SUM(ec_valore) AS ec_valore, SUM(ec_valorev) AS ec_valorev, SUM(xxo_valoreiva) AS xxo_valoreiva",
                      "ec_aliqoss > 0 AND ec_stasino NOT IN ('P', 'X')", "ec_iosspaeorig, ec_aliqoss") OrElse dttRigheIvaOSS Is Nothing OrElse dttRigheIvaOSS.Rows.Count = 0 Then
          InserisciRigheIvaOSS = 1
          Exit Function
        Else
          ' Header expenses can only join a group at the header foreign rate with a blank origin
          ' country.
          drRowsTrovate = dttRigheIvaOSS.Select("ec_iosspaeorig = '' AND ec_aliqoss = " & CDblSQL(NTSCDec(dttET.Rows(0)("et_aliqest"))) _
                                                )
        End If
      Else
        If Not clGrby.NTSGroupBy(dttEC, dttRigheIvaOSS, "ec_aliqoss, SUM(ec_valore) AS ec_valore, SUM(ec_valorev) AS ec_valorev, SUM(xxo_valoreiva) AS xxo_valoreiva",
                      "ec_aliqoss > 0 AND ec_stasino NOT IN ('P', 'X')", "ec_aliqoss") OrElse dttRigheIvaOSS Is Nothing OrElse dttRigheIvaOSS.Rows.Count = 0 Then
          InserisciRigheIvaOSS = 1
          Exit Function
        Else
          drRowsTrovate = dttRigheIvaOSS.Select("ec_aliqoss = " & CDblSQL(NTSCDec(dttET.Rows(0)("et_aliqest"))))
        End If
      End If

      With dttET.Rows(0)
        ' The currency code is used as a Boolean, so any nonzero code selects the currency
        ' columns.
        If NTSCInt(.Item("et_valuta")) Then
          dSpeseSuIvaOSS = NTSCDec(.Item("et_speaccv")) + NTSCDec(.Item("et_speimbv")) + NTSCDec(.Item("et_speincv"))
        End If
      End With

      ' Expenses are added to the matching group or become a new group. For example, a 22% group
      ' with ec_valore 100 and 10 of expenses grows to 110, which later yields a VAT line of
      ' 24.20.
      If dSpeseSuIvaOSS <> 0 AndAlso NTSCDec(dttET.Rows(0)("et_aliqest")) > 0 Then
        If drRowsTrovate.Length = 0 Then
          dttRigheIvaOSS.Rows.Add(dttRigheIvaOSS.NewRow)
          With dttRigheIvaOSS.Rows(dttRigheIvaOSS.Rows.Count - 1)
            .Item("ec_aliqoss") = NTSCDec(dttET.Rows(0)("et_aliqest"))
            If NTSCInt(dttET.Rows(0)("et_valuta")) Then
              .Item("ec_valorev") = dSpeseSuIvaOSS
            Else
              .Item("ec_valore") = dSpeseSuIvaOSS
            End If
          End With
        Else
          With drRowsTrovate(0)
            If NTSCInt(dttET.Rows(0)("et_valuta")) Then
              .Item("ec_valorev") = NTSCDec(.Item("ec_valorev")) + dSpeseSuIvaOSS
            Else
              .Item("ec_valore") = NTSCDec(.Item("ec_valore")) + dSpeseSuIvaOSS
            End If
          End With
        End If

        dttRigheIvaOSS.AcceptChanges()
      End If


      sStatoDoc = oCldBoll.RitornaDescrizioneStatoDaAnagra(dttET.Rows(0))

      ' The flag stays set only while the lines are appended, and the Finally block clears it even
      ' on an early exit.
      bInDuplicadoc = True

      For lTrovata = 0 To dttRigheIvaOSS.Rows.Count - 1

        dttEC.Rows.Add(dttEC.NewRow)

        With dttEC.Rows(dttEC.Rows.Count - 1)

          .Item("codditt") = "." 'placeholder x BeforeUpdate
          .Item("codditt") = strDittaCorrente
          .Item("ec_codart") = NTSCStr(dttPeve.Rows(0)("tb_codartoss"))
          ' A description already present on the new row is kept and the rate is appended to it
          ' only when the customer has a language code. Otherwise the translated text "IVA <state>
          ' AL <rate> %" is used.
          If Not dttEt_conto Is Nothing AndAlso dttEt_conto.Rows.Count > 0 AndAlso _
             NTSCInt(dttEt_conto.Rows(0)("an_codling")) > 0 AndAlso _
             Not .Item("ec_descr").Equals(DBNull.Value) AndAlso _
             NTSCStr(.Item("ec_descr")).Trim <> "" Then
            .Item("ec_descr") = NTSCStr(.Item("ec_descr")) & ": " & Format(NTSCDec(dttRigheIvaOSS.Rows(lTrovata)("ec_aliqoss")), "##0.00") & " %"
          Else
            .Item("ec_descr") = oApp.Tr(Me, 132696156202954392, "IVA |" & sStatoDoc & "| AL " & Format(NTSCDec(dttRigheIvaOSS.Rows(lTrovata)("ec_aliqoss")), "##0.00") & "| %")
          End If

          .Item("ec_colli") = 0 'placeholder x BeforeUpdate
          .Item("ec_colli") = 1
          .Item("ec_quant") = 1

          ' The line price is the group taxable amount times the rate divided by 100, rounded to
          ' TrovaNdec decimals; for example, 250.00 at 20% gives 50.00. The column that receives
          ' it depends on currency and scorporo mode.
          If NTSCInt(dttET.Rows(0)("et_valuta")) Then
            'impostazioni in valuta
            .Item("ec_prezvalc") = ArrDbl(NTSCDec(dttRigheIvaOSS.Rows(lTrovata)("ec_valorev")) * NTSCDec(dttRigheIvaOSS.Rows(lTrovata)("ec_aliqoss")) / 100, oCldDocu.TrovaNdec())
          Else
            '#1109 
            If NTSCStr(dttET.Rows(0)("et_scorpo")) = "S" Then
              'impostazioni in euro scorporato
              .Item("ec_preziva") = ArrDbl(NTSCDec(dttRigheIvaOSS.Rows(lTrovata)("ec_valore")) * NTSCDec(dttRigheIvaOSS.Rows(lTrovata)("ec_aliqoss")) / 100, oCldDocu.TrovaNdec())
            Else
              'impostazioni in euro non scorporato
              .Item("ec_prezzo") = ArrDbl(NTSCDec(dttRigheIvaOSS.Rows(lTrovata)("ec_valore")) * NTSCDec(dttRigheIvaOSS.Rows(lTrovata)("ec_aliqoss")) / 100, oCldDocu.TrovaNdec())
            End If
          End If

          ' The VAT code comes from the OSS parameter, and ec_imponiboss keeps the base-currency
          ' taxable amount even for currency documents.
          .Item("ec_codiva") = NTSCInt(dttPeve.Rows(0)("tb_ossn1"))
          .Item("ec_aliqoss") = NTSCDec(dttRigheIvaOSS.Rows(lTrovata)("ec_aliqoss"))

          .Item("ec_imponiboss") = NTSCDec(dttRigheIvaOSS.Rows(lTrovata)("ec_valore"))

          ' id28057 
          If bRaggruppatoPerIosspaeorig Then
            .Item("ec_iosspaeorig") = NTSCStr(dttRigheIvaOSS.Rows(lTrovata)("ec_iosspaeorig"))
          Else
            .Item("ec_iosspaeorig") = ""
          End If


          .Item("ec_ultagg") = Now

          .Item("ec_scont1") = 0
          .Item("ec_scont2") = 0
          .Item("ec_scont3") = 0
          .Item("ec_scont4") = 0

          .Item("ec_scont5") = 0
          .Item("ec_scont6") = 0


          ' When RecordSalva rejects a line, that row is deleted and the routine returns 0. Lines
          ' added in earlier passes of the loop stay in the body.
          If Not RecordSalva(dttEC.Rows.Count - 1, False, Nothing) Then
            .Delete()
            InserisciRigheIvaOSS = 0
            Exit Function
          End If

        End With
      Next 'SOLO LE RIGHE DA RAGGRUPPARE

      If Not CalcolaTotali() Then
        InserisciRigheIvaOSS = 0
        Exit Function
      End If
      dttRigheInAperturaTEMP = dttEC.Copy


      If bFoundVariazioneValoriIvaEsistenti Then
        InserisciRigheIvaOSS = 3
        Exit Function
      Else
        InserisciRigheIvaOSS = 2
      End If

    Catch ex As Exception
      GestErr(ex, Me)
      InserisciRigheIvaOSS = 0

    Finally
      ' The temporary tables are released on every path, including the early exits, because those
      ' exits also pass through Finally.
      dttRigheIvaOSS.Clear()
      dttRigheIvaOSS.Dispose()

      dttRigheIvaOSSvuoto.Clear()
      dttRigheIvaOSSvuoto.Dispose()

      clGrby = Nothing
      drRowsTrovate = Nothing
      drRowsTrovateEC = Nothing

      bInDuplicadoc = False

    End Try

  End Function

  ''' <summary>
  ''' Removes the foreign VAT from a proposed amount: value / (100 + rate) * 100, rounded to
  ''' TrovaNdec decimals. For example, 122 at 22% becomes 100.00. Nothing changes for zero or
  ''' negative values, a zero rate, or when tb_flscorposs is not "S".
  ''' </summary>
  Public Overridable Sub ScorporaIvaEsteraOSS(e As DataColumnChangeEventArgs)

    Try
      If NTSCDec(e.ProposedValue) > 0 AndAlso _
        NTSCStr(dttPeve.Rows(0)("tb_flscorposs")) = "S" AndAlso _
        NTSCDec(e.Row("et_aliqest")) > 0 Then
        e.ProposedValue = ArrDbl(NTSCDec(e.ProposedValue) / (100 + NTSCDec(e.Row("et_aliqest"))) * 100, oCldDocu.TrovaNdec())
      End If

    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Passes the originating order reference of the body row (type, year, series, number, line) to
  ''' the data layer and returns its status string.
  ''' </summary>
  Public Overridable Function CheckStatusDaMES(dtrEc As DataRow) As String
    Try
      Return oCldBoll.CheckStatusDaMES(strDittaCorrente, NTSCStr(dtrEc("ec_ortipo")), NTSCInt(dtrEc("ec_oranno")), NTSCStr(dtrEc("ec_orserie")),
                                       NTSCInt(dtrEc("ec_ornum")), NTSCInt(dtrEc("ec_orriga")))
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Function


  ''' <summary>
  ''' Returns True whenever the check could run; strError is filled only when some order line
  ''' already appears in another document. The message names the first document found. False means
  ''' the data-layer call failed or raised an exception.
  ''' </summary>
  Public Overridable Function CheckEsist_OrdineGiaEvaso(ByRef strError As String) As Boolean
    Dim dttCheck As New DataTable
    Try

      If Not oCldBoll.CheckEsist_OrdineGiaEvaso(strDittaCorrente, dttEC, dttCheck) Then CheckEsist_OrdineGiaEvaso = False : Exit Function

      If Not dttCheck Is Nothing AndAlso dttCheck.Rows.Count > 0 Then
        strError = oApp.Tr(Me, 134018173239421147, "Attenzione!" & vbCrLf & _
                  "Nel corpo del documento sono state trovate righe d'ordine già presenti in altri documenti." & vbCrLf & _
                  "Il primo documento trovato è |" & oApp.TraduciTipoRk(NTSCStr(dttCheck.Rows(0)("mm_tipork")), False) & " " & NTSCStr(dttCheck.Rows(0)("mm_anno")) & "/ " & _
                  NTSCStr(dttCheck.Rows(0)("mm_serie")) & "/ " & NTSCStr(dttCheck.Rows(0)("mm_numdoc")) & ".")

      End If
      CheckEsist_OrdineGiaEvaso = True
    Catch ex As Exception
      GestErr(ex, Me)
      CheckEsist_OrdineGiaEvaso = False
    End Try
  End Function


  ''' <summary>
  ''' Only the codes "W" and ")" are mapped; any other code leaves strTipodoc as the caller passed
  ''' it.
  ''' </summary>
  Public Overridable Sub DecodificaTipoNota(strTipoNota As String, ByRef strTipodoc As String)
    Try
      Select Case strTipoNota
        Case "W"
          strTipodoc = "NOTA DI PRELIEVO"
        Case ")"
          strTipodoc = "NOTA DI ARRIVO"
      End Select
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Looks up the article code "D" in ARTICO and reports whether at least one row came back.
  ''' </summary>
  Public Overridable Function VerificaArticoloDescrittivoCodificato() As Boolean
    Dim dttArtDescr As New DataTable
    Try
      dttArtDescr.Dispose()
      ocldBase.ValCodiceDb("D", strDittaCorrente, "ARTICO", "S", "", dttArtDescr)
      If dttArtDescr.Rows.Count > 0 Then
        VerificaArticoloDescrittivoCodificato = True 'esiste un articolo descrittivo codificato
      Else
        VerificaArticoloDescrittivoCodificato = False
      End If
    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      dttArtDescr.Dispose()
    End Try

  End Function

  ''' <summary>
  ''' Adds no check of its own; the result is the base class result.
  ''' </summary>
  Public Overrides Function CorpoBeforeUpdate(ByVal nRow As Integer) As Boolean
    Dim dtrEc As DataRow
    Dim drTypeScarichi() As DataRow = Nothing
    Try
      dtrEc = dttEC.Rows(nRow)

      If Not MyBase.CorpoBeforeUpdate(nRow) Then
        Return False
      End If

      Return True

    Catch ex As Exception
      GestErr(ex, Me)
    End Try

  End Function

  ''' <summary>
  ''' The Finally block resets the change-tracking fields after every row update, whatever the
  ''' outcome, so the next row starts without stale quantity, commission or delivery-date changes.
  ''' </summary>
  Public Overrides Function CorpoAfterUpdate(ByVal nRow As Integer) As Boolean
    Dim dtrEc As DataRow

    Dim drTypeScarichi() As DataRow = Nothing
    Dim i As Integer = 0
    Try
      dtrEc = dttEC.Rows(nRow)

      If Not MyBase.CorpoAfterUpdate(nRow) Then
        Return False
      End If

      Return True

    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      bCancellaScarichi = False
      lDiffDatcons = 0
      dRapportoQta = 0
      bCambioFlevas = False
      bCambioQuantita = False
      bCambioCommessa = False

    End Try

  End Function

  ''' <summary>
  ''' xxo_valrigaic is the VAT-inclusive row value, filled only in scorporo mode and set to 0
  ''' otherwise. For example, ec_preziva 10 × quantity 3 / ec_perqta 1 with a 10% first discount
  ''' gives 27.00; row discounts are applied before rounding, then header discounts and the payment
  ''' discount.
  ''' </summary>
  Public Overrides Sub SettaValoriRiga(ByVal dtrEC As DataRow)
    Try

      MyBase.SettaValoriRiga(dtrEC)

      If dttET.Rows(0).Item("et_scorpo").ToString = "S" Then
        dtrEC.Item("xxo_valrigaic") = ArrDbl(
          ArrDbl(NTSCDec(dtrEC.Item("ec_preziva")) *
                        NTSCDec(dtrEC.Item("ec_quant")) /
                        NTSCDec(dtrEC.Item("ec_perqta")) *
                        (100 - NTSCDec(dtrEC.Item("ec_scont1"))) / 100 *
                        (100 - NTSCDec(dtrEC.Item("ec_scont2"))) / 100 *
                        (100 - NTSCDec(dtrEC.Item("ec_scont3"))) / 100 *
                        (100 - NTSCDec(dtrEC.Item("ec_scont4"))) / 100 *
                        (100 - NTSCDec(dtrEC.Item("ec_scont5"))) / 100 *
                        (100 - NTSCDec(dtrEC.Item("ec_scont6"))) / 100 *
                        (100 - NTSCDec(dtrEC.Item("ec_scontp"))) / 100 -
                        NTSCDec(dtrEC.Item("ec_scontv")),
                        oCldDocu.TrovaNdec()) *
              (100 - NTSCDec(dttET.Rows(0).Item("et_scont1"))) / 100 *
              (100 - NTSCDec(dttET.Rows(0).Item("et_scont2"))) / 100 *
              (100 - NTSCDec(dttET.Rows(0).Item("et_scopag"))) / 100,
              oCldDocu.TrovaNdec())
      Else
        dtrEC.Item("xxo_valrigaic") = 0
      End If

    Catch ex As Exception
      GestErr(ex, Me)
    End Try

  End Sub

End Class
