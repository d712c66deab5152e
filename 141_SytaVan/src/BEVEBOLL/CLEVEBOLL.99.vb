' Column-change handlers for the body rows of a document, each taking a DataColumnChangeEventArgs
' for one column. The Before handlers check or normalise e.ProposedValue, often replacing it or
' restoring the row's current value, and return True when the value is accepted. The After
' handlers fill dependent columns of the same row, such as the statistical value and the value
' discount. Both read shared state from the class: header tables dttET, dttEt_conto and dsShared
' "TESTA", and flags such as bDocEmesso, bDocOrigProforma and bInDuplicadoc. Errors go to GestErr,
' and user messages are sent through ThrowRemoteEvent with texts from oApp.Tr.
Imports System
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Math
Imports System.Windows.Forms

Imports SytaVan.CLN__STD

Imports Microsoft.SqlServer
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPivotGrid
Imports SytaVan.CLN__STD.enumAlign
Imports SytaVan.CLE__CLDP

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

  '

#Region " BeforeColUpdate your code here "

  Public Overridable Function BeforeColUpdate_CORPO_ec_causale2(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    ' The table is created before the Try so that the Finally block can always clear it, including
    ' when ValCodice throws.
    Dim dttTemp As DataTable = New DataTable
    '
    Try
      ' ValCodice checks the proposed code against "CAUM" and fills dttTemp with the matching
      ' record, so the second-causal helper columns below are copied only for a valid code that
      ' returned at least one row.
      If Me.ValCodice(e, "CAUM", "xxo_causale2", oApp.Tr(Me, 128669162982656250, "Codice causale di magazzino 2 non corretto"), "N", dttTemp) Then
        If dttTemp.Rows.Count > 0 Then
          e.Row("xxo_testci2") = CLN__STD.NTSCStr(dttTemp.Rows(0)("tb_testci"))
          e.Row("xxo_esist2") = CLN__STD.NTSCInt(dttTemp.Rows(0)("tb_esist"))
          ' Unlike its neighbours, tb_tipcaum is copied as it is, with no NTSC conversion, so a
          ' DBNull in the source stays DBNull in the row.
          e.Row("xxo_tipcaum2") = dttTemp.Rows(0)("tb_tipcaum")
          e.Row("xxo_codcacadd2") = CLN__STD.NTSCStr(dttTemp.Rows(0)("tb_codcacadd"))
          e.Row("xxo_codcacalv2") = CLN__STD.NTSCStr(dttTemp.Rows(0)("tb_codcacalv"))
        End If
      End If
      Return True
    Catch ex As Exception
      ' After GestErr the function falls through and returns False, the Boolean default, so a
      ' failure counts as a rejected value.
      CLN__STD.GestErr(ex, Me, "")
    Finally
      dttTemp.Clear()
    End Try
  End Function

  ''' <summary>
  ''' legge l'origine del conto e il paese di origine del prodotto movimentato per determinare la sigla del paese di origine del prodotto da proporre nel documento
  ''' </summary>
  Public Overridable Function BeforeColUpdate_CORPO_ec_codnomc(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    ' Receives the TABSTAT record for the account's country when the code starts with "S.".
    Dim oDttSigle As New DataTable
    '
    Try
      ' A blank code skips every step, and ec_proorig is left unchanged.
      If CLN__STD.NTSCStr(e.ProposedValue).Trim <> "" Then
        ' An invalid TARIC code is reported and cleared, but the origin logic below still runs
        ' with the cleared value, which is not "S.", so the origin is then taken from the article.
        If oCldDocu.ValCodiceDb(CLN__STD.NTSCStr(e.ProposedValue), strDittaCorrente, "TARIC", "S", "", Nothing, "", "", "") = False Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128679562036875000, "Codice nomenclatura combinata |" & e.ProposedValue.ToString & "| non corretto")))
          e.ProposedValue = ""
        End If
        '
        If CLN__STD.NTSCStr(e.ProposedValue).PadRight(2).ToUpper.Substring(0, 2) = "S." Then
          ' Relies on dttEt_conto already holding the account row; an empty table would throw here
          ' and be caught below.
          oCldBoll.ValCodiceDb(CLN__STD.NTSCStr(dttEt_conto.Rows(0)("an_stato")), strDittaCorrente, "TABSTAT", "S", "", oDttSigle, "", "", "")
          If oDttSigle.Rows.Count > 0 Then
            ' Uses the country's ISO code when TABSTAT has it, and otherwise falls back to the
            ' first two characters of the raw an_stato value.
            e.Row("ec_proorig") = Left(CLN__STD.NTSCStr(oDttSigle.Rows(0)("tb_siglaiso")), 2)
          Else
            e.Row("ec_proorig") = Left(CLN__STD.NTSCStr(dttEt_conto.Rows(0)("an_stato")), 2)
          End If
        Else
          ''REGOLA SULLA SIGLA DEL PAESE DI ORIGINE (PAEES O PAESO), DETERMINATA IN BASE AL FATTO CHE IL DOCUMENTO NON SIA ANCORA EMESSO O SIA EMESSO
          If bDocEmesso = True Then
            ' For an emitted document the article's ar_prorig is copied whole, while the other
            ' branch truncates ar_paeorig to two characters; both assume GetMemDttArti returns at
            ' least one row.
            e.Row("ec_proorig") = GetMemDttArti(e.Row("ec_codart").ToString).Rows(0)("ar_prorig")
          Else
            e.Row("ec_proorig") = Left(CLN__STD.NTSCStr(GetMemDttArti(e.Row("ec_codart").ToString).Rows(0)("ar_paeorig")), 2)
          End If
        End If
      End If
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    Finally
      oDttSigle.Clear()
    End Try
  End Function

  Public Overridable Function BeforeColUpdate_CORPO_ec_salcon(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Try
      ' A settlement value other than "C" needs a linked order: with ec_ornum equal to 0, the
      ' value is forced back to "C".
      If e.ProposedValue.ToString <> "C" Then
        If CLN__STD.NTSCInt(e.Row("ec_ornum")) = 0 Then
          e.ProposedValue = "C"
        End If
      End If
      '
      If bDocOrigProforma Then
        ' When the origin is a proforma and the row comes from a pick note, the flag mirrors
        ' ec_npsalcon and overrides whatever the previous step set.
        If CLN__STD.NTSCInt(e.Row("ec_npnum")) <> 0 Then
          e.ProposedValue = CLN__STD.NTSCStr(e.Row("ec_npsalcon"))
        End If
      End If
      '
      If CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "T" Then
        If bInApriDocumentoAggUnicaEvasioneSaldo = False Then
          ' Fires only when the "S" flag is being removed from a row that currently holds it, and
          ' not while a document is being reopened or created from Avex.
          If CLN__STD.NTSCStr(e.ProposedValue) <> "S" AndAlso CLN__STD.NTSCStr(e.Row("ec_salcon")) = "S" Then
            If bInCreazioneDaAvex = False Then
              If oCldBoll.IsVersatoSaldoTramiteAvex(strDittaCorrente, _
                                                    CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")), _
                                                    CLN__STD.NTSCInt(dttET.Rows(0).Item("et_anno")), _
                                                    CLN__STD.NTSCStr(dttET.Rows(0).Item("et_serie")), _
                                                    CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numdoc")), _
                                                    CLN__STD.NTSCInt(e.Row("ec_riga"))) Then
                ' The message points to the source order line (year/series/number/row) and the two
                ' ways to produce more; the proposed value is then restored to the current "S".
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128679562036875666, "Impossibile rimuovere il flag 'a saldo'." & vbCrLf & _
                                                                                      "La lavorazione risulta completata e versata a saldo tramite il programma 'Avanzamento e versamenti produzione'." & vbCrLf & _
                                                                                      "Se si vuole produrre ulteriormente è possibile, alternativamente:" & vbCrLf & _
                                                                                      String.Format("- inserire una nuova riga di ordine di produzione nell'ordine {0}/{1}/{2}, eventualmente copiando la riga {3} evasa a saldo con il carico corrente;", CLN__STD.NTSCInt(e.Row("ec_oranno")), CLN__STD.NTSCStr(e.Row("ec_orserie")), CLN__STD.NTSCInt(e.Row("ec_ornum")), CLN__STD.NTSCInt(e.Row("ec_orriga"))) & _
                                                                                      vbCrLf & "- cancellare il carico corrente, rimuovere su 'Avanzamento e versamenti produzione' il flag di saldato dalle lavorazioni coinvolte, e versare nuovamente la lavorazione marcata come fase finale per ricreare il carico.")))
                '
                e.ProposedValue = e.Row("ec_salcon")
              End If
            End If
          End If
        End If
      End If
      '
      Return True
    Catch ex As Exception
      ' On error the function returns False, the Boolean default, after GestErr.
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function BeforeColUpdate_CORPO_ec_npsalcon(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Try
      ' Same rule as for ec_salcon, but tied to the pick-note number: without ec_npnum any value
      ' other than "C" becomes "C".
      If e.ProposedValue.ToString <> "C" Then
        If CLN__STD.NTSCInt(e.Row("ec_npnum")) = 0 Then
          e.ProposedValue = "C"
        End If
      End If
      '
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function BeforeColUpdate_CORPO_ec_clanno(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Try
      ' Only 0 or years from 1900 to 2099 pass. Anything else, including negatives, becomes 0
      ' and is rejected with False.
      If (CLN__STD.NTSCInt(e.ProposedValue) <> 0 And (CLN__STD.NTSCInt(e.ProposedValue) < 1900 Or CLN__STD.NTSCInt(e.ProposedValue) > 2099)) Then
        ' The value is reset as well as rejected, so callers that ignore the False result still
        ' store 0.
        e.ProposedValue = 0
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128695881772031250, "Inserire un numero compreso tra 1900 e 2099 (oppure 0).")))
        Return False
      End If
      '
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function BeforeColUpdate_CORPO_ec_orserie(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Dim strValidSerieMaxLen As String = ""
    '
    Try
      ' TestSerieMaxLen returns the series adjusted to its allowed length; the proposed value is
      ' replaced only when the two differ, so a valid series is left untouched.
      strValidSerieMaxLen = CLN__STD.TestSerieMaxLen(CLN__STD.NTSCStr(e.ProposedValue), True)
      If strValidSerieMaxLen <> CLN__STD.NTSCStr(e.ProposedValue) Then
        e.ProposedValue = strValidSerieMaxLen
      End If
      '
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function BeforeColUpdate_CORPO_ec_prserie(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Dim strValidSerieMaxLen As String = ""
    '
    Try
      ' Same series-length normalisation as the order series, applied to the pr series.
      strValidSerieMaxLen = CLN__STD.TestSerieMaxLen(CLN__STD.NTSCStr(e.ProposedValue), True)
      If strValidSerieMaxLen <> CLN__STD.NTSCStr(e.ProposedValue) Then
        e.ProposedValue = strValidSerieMaxLen
      End If
      '
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function BeforeColUpdate_CORPO_ec_clserie(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Dim strValidSerieMaxLen As String = ""
    '
    Try
      ' Same series-length normalisation, applied to the cl series, the column group that also has
      ' the year check above.
      strValidSerieMaxLen = CLN__STD.TestSerieMaxLen(CLN__STD.NTSCStr(e.ProposedValue), True)
      If strValidSerieMaxLen <> CLN__STD.NTSCStr(e.ProposedValue) Then
        e.ProposedValue = strValidSerieMaxLen
      End If
      '
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function BeforeColUpdate_CORPO_ec_npserie(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Dim strValidSerieMaxLen As String = ""
    '
    Try
      ' Same series-length normalisation, applied to the pick-note series that ec_npsalcon and the
      ' pick-note discount lookup rely on.
      strValidSerieMaxLen = CLN__STD.TestSerieMaxLen(CLN__STD.NTSCStr(e.ProposedValue), True)
      If strValidSerieMaxLen <> CLN__STD.NTSCStr(e.ProposedValue) Then
        e.ProposedValue = strValidSerieMaxLen
      End If
      '
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function BeforeColUpdate_CORPO_ec_acserie(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Dim strValidSerieMaxLen As String = ""
    '
    Try
      ' Same series-length normalisation, applied to the ac series.
      strValidSerieMaxLen = CLN__STD.TestSerieMaxLen(CLN__STD.NTSCStr(e.ProposedValue), True)
      If strValidSerieMaxLen <> CLN__STD.NTSCStr(e.ProposedValue) Then
        e.ProposedValue = strValidSerieMaxLen
      End If
      '
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function BeforeColUpdate_CORPO_ec_ccserie(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Dim strValidSerieMaxLen As String = ""
    '
    Try
      ' Same series-length normalisation, applied to the cc series.
      strValidSerieMaxLen = CLN__STD.TestSerieMaxLen(CLN__STD.NTSCStr(e.ProposedValue), True)
      If strValidSerieMaxLen <> CLN__STD.NTSCStr(e.ProposedValue) Then
        e.ProposedValue = strValidSerieMaxLen
      End If
      '
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function BeforeColUpdate_CORPO_ec_cvserie(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Dim strValidSerieMaxLen As String = ""
    '
    Try
      ' Same series-length normalisation, applied to the cv series.
      strValidSerieMaxLen = CLN__STD.TestSerieMaxLen(CLN__STD.NTSCStr(e.ProposedValue), True)
      If strValidSerieMaxLen <> CLN__STD.NTSCStr(e.ProposedValue) Then
        e.ProposedValue = strValidSerieMaxLen
      End If
      '
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function BeforeColUpdate_CORPO_ec_codappa(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Dim dttAPPA As DataTable
    Dim DatDoc As Date
    '
    Try
      dttAPPA = New DataTable
      ' Both tests must pass, so "0", 0 and blank all lead to the else branch, which stores 0 and
      ' clears the description.
      If CLN__STD.NTSCInt(e.ProposedValue) <> 0 AndAlso CLN__STD.NTSCStr(e.ProposedValue).Trim <> "" Then
        ' The document date is read once here and compared with the contract's validity window
        ' below.
        DatDoc = CLN__STD.NTSCDate(dsShared.Tables("TESTA").Rows(0).Item("et_datdoc"))
        ' ControllaAppalto fills dttAPPA and returns False when the contract is not linked to the
        ' header account et_conto; each rejection restores the row's current ec_codappa, so the
        ' previous contract stays.
        If oCldBoll.ControllaAppalto(CLN__STD.NTSCInt(e.ProposedValue), CLN__STD.NTSCInt(dsShared.Tables("TESTA").Rows(0).Item("et_conto")), dttAPPA, strDittaCorrente) = False Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132314096801205282, "L'appalto selezionato non ha il cliente/fornitore corrente collegato")))
          e.ProposedValue = e.Row("ec_codappa")
          Return False
        End If
        '
        If DatDoc.CompareTo(CLN__STD.NTSCDate(dttAPPA.Rows(0)("tb_datainival"))) < 0 OrElse _
                DatDoc.CompareTo(CLN__STD.NTSCDate(dttAPPA.Rows(0)("tb_datafinval"))) > 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132314155387519760, "L'appalto selezionato è fuori dal range temporale di validità")))
          e.ProposedValue = e.Row("ec_codappa")
          Return False
        Else
          If CLN__STD.NTSCStr(dttAPPA.Rows(0)("tb_chiuso")) = "S" Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132314159081677764, "L'appalto selezionato risulta chiuso")))
            e.ProposedValue = e.Row("ec_codappa")
            Return False
          Else
            ' Only a contract that is linked, in range and not closed ("S") gets its description
            ' copied into xx_desappa.
            e.Row("xx_desappa") = dttAPPA.Rows(0)("tb_desappa")
          End If
        End If
        '
      Else
        e.ProposedValue = 0
        e.Row("xx_desappa") = ""
      End If
      '
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  Public Overridable Function BeforeColUpdate_CORPO_ec_iosspaeorig(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Try
      ' No check is made on this column; the handler accepts every value.
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

#End Region

#Region " AfterColUpdate your code here "

  'N.B.:  tutti gli eventi relativi alle variazioni posizionali dello stato, devono avvenire dopo il cambiamento avvenuto sul ricalcolo(Proposed)
  '       in modo da valorizzare correttamente lo stato AFTER

  'EX WFE3.6
  Public Overridable Function AfterColUpdate_CORPO_ec_percvst(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Try
      ' The statistical value is recomputed from the whole row whenever its percentage changes,
      ' with 0D passed as the second argument.
      e.Row("ec_valstat") = DeterminaValoreStatistico(e.Row, 0D)
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function
  '
  ''N.B.:  gestisce anche lo sconto da valore
  ''      rilevato dal documento di origine (Ordine Cliente)
  Public Overridable Function AfterColUpdate_CORPO_ec_salcon(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Try
      ' Setting the "a saldo" flag fills a value discount from the source order line, but only
      ' when the row has none, so a discount typed by hand is kept.
      If CLN__STD.NTSCStr(e.ProposedValue) = "S" Then
        If CLN__STD.NTSCDec(e.Row("ec_scontv")) = 0 Then
          e.Row("ec_scontv") = oCldBoll.TrovaScontoValoreDaOrdine( _
                                    strDittaCorrente, _
                                    CLN__STD.NTSCStr(e.Row("ec_ortipo")), _
                                    CLN__STD.NTSCInt(e.Row("ec_oranno")), _
                                    CLN__STD.NTSCStr(e.Row("ec_orserie")), _
                                    CLN__STD.NTSCInt(e.Row("ec_ornum")), _
                                    CLN__STD.NTSCInt(e.Row("ec_orriga")))
        End If
      Else
        ''eventuale azzeramento dello sconto da valore
        If bInDuplicadoc = False Then
          If CLN__STD.NTSCDec(e.Row("ec_scontv")) <> 0 Then
            e.Row("ec_scontv") = 0
          End If
        End If
      End If
      '
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
  End Function

  ''N.B.:  gestisce anche lo sconto da valore
  ''      rilevato dal documento di origine (Nota di prelievo)
  '''<Revisioni>
  '''    <Revisione data="01/09/2015">
  '''    Problema rilevato su una procedura (in PRDUSO2E); non si inserisce lo sconto sulle fatture
  '''    se non e' presente sulla nota di prelievo.
  '''    Si aggiunge la property bInarflevasEditing.
  '''  </Revisione>
  Public Overridable Function AfterColUpdate_CORPO_ec_npsalcon(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
    Try
      ' The inner Try reports errors, and the outer Finally resets bNpsalconEditing on every exit
      ' path, including the early Return True below.
      Try
        ' Same discount rule as for ec_salcon, looked up from the pick-note line; here the
        ' discount is cleared even during duplication.
        If CLN__STD.NTSCStr(e.ProposedValue) = "S" Then
          If CLN__STD.NTSCDec(e.Row("ec_scontv")) = 0 Then
            e.Row("ec_scontv") = oCldBoll.TrovaScontoValoreDaNotaPrelievo( _
                                     strDittaCorrente, _
                                     CLN__STD.NTSCStr(e.Row("ec_nptipo")), _
                                     CLN__STD.NTSCInt(e.Row("ec_npanno")), _
                                     CLN__STD.NTSCStr(e.Row("ec_npserie")), _
                                     CLN__STD.NTSCInt(e.Row("ec_npnum")), _
                                     CLN__STD.NTSCInt(e.Row("ec_npriga")))
          End If
        Else
          ''eventuale azzeramento dello sconto da valore
          If CLN__STD.NTSCDec(e.Row("ec_scontv")) <> 0 Then
            e.Row("ec_scontv") = 0
          End If
        End If

        ' When the change comes from an ec_inarflevas edit, the discount has already been updated
        ' and the write-back to ec_inarflevas is skipped.
        If bInarflevasEditing Then
          Return True
        Else
          ' Marks that an npsalcon edit is in progress for the duration of the ec_inarflevas
          ' update below; it is set only on this path.
          bNpsalconEditing = True
        End If

        ' Writes only when the values differ, so setting the same flag again does not touch
        ' ec_inarflevas.
        If CLN__STD.NTSCStr(e.Row("ec_inarflevas")) <> CLN__STD.NTSCStr(e.ProposedValue) Then
          ''forzatura (atipica) della nomenclatura combinata originale ricavata dall'evasione selettiva da
          ''nota di prelievo (che non ha codici di articolo diversi, altrimenti il ricalcolo sulla riga
          ''stessa causava l'aggiornamento dell'articolo inarflevas al codice dell'articolo originale
          e.Row("ec_inarflevas") = CLN__STD.NTSCStr(e.ProposedValue)
        End If

      Catch ex As Exception
        CLN__STD.GestErr(ex, Me, "")
      End Try
    Finally
      ' Always reset here, so the flag never outlives a single call, whether it ends in a normal
      ' exit, an error or the early return.
      bNpsalconEditing = False
    End Try

  End Function
  '
#End Region

End Class
