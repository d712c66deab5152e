' Renumbers a document held in a DataSet and rebuilds its attachment tags. CambiaNumdoc copies a
' new type code, number, series and year from the header into every dependent table. When
' duplicating, it gives attachments new progressive numbers and rewrites their tag values through
' ConvMarcatoriTag. IsRFdaRiemettere and the two print-query functions read the current header
' from dttET. The functions share oCldBoll for database access, strDittaCorrente as the company
' key, and the bModTCO and bInDuplicadoc flags that the class sets before these calls.
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLN_XML
Imports SytaVan.Activator

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU



#Region "Archivio documenti - CORE"


  ' CAMBIA I VALORI DEL NUMDOC
  ' ******************************************************************************************************
  Public Overridable Function CambiaNumdoc(ByRef ds As DataSet _
                                           , ByVal strNewTipork As String _
                                           , ByVal lNewProgr As Integer _
                                           , ByVal strNewSerie As String _
                                           , ByVal nNewAnno As Integer _
                                           , ByVal bTestNumdoc As Boolean _
                                           , ByVal strModelloCodice As String) As Boolean


    Dim i As Integer = 0
    ' Filled by EsisteDoc with the rows of an existing document that has the requested key; the
    ' Finally block clears and disposes it on every exit path.
    Dim dtbBoll As New DataTable

    Try

      ' Se non ci sono dati da cambiare non entro nella funzione
      If strNewTipork = "" AndAlso lNewProgr = 0 AndAlso strNewSerie = "" AndAlso nNewAnno = 0 Then
        ' All four key arguments at their empty value means there is nothing to renumber, so the
        ' caller gets success; a non-empty strModelloCodice on its own does not trigger any
        ' update.
        Return True
      End If

      ' Controllo che nella nuova testata non vi sia già
      ' un documento con stesso tiporif, num, serie e anno.
      If bTestNumdoc = True AndAlso oCldBoll.EsisteDoc(strDittaCorrente, strNewTipork, nNewAnno, strNewSerie, lNewProgr, dtbBoll) Then
        ' The duplicate check runs only when bTestNumdoc is True and before any table is touched,
        ' so a clash returns False with the DataSet unchanged; the message names the type read
        ' from the first row found.
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128734886676141839, "Attenzione!" & vbCrLf & "Esiste già un documento di tipo |'" & DescrTipork(dtbBoll.Rows(0).Item("tm_tipork").ToString) & "'|" & vbCrLf & "con le stesse caratteristiche di quello che si desidera creare.")))
        Return False
      End If

      ' Aggiorno solo testata
      With ds.Tables("TESTA").Rows(0)
        ' Each field is overwritten only when its argument is non-empty or non-zero. For example,
        ' CambiaNumdoc(ds, "", 15, "", 0, ...) sets only the number to 15 in every table and keeps
        ' type, series and year.
        If strNewTipork <> "" Then .Item("et_tipork") = strNewTipork
        If lNewProgr <> 0 Then .Item("et_numdoc") = lNewProgr
        If strNewSerie <> "" Then .Item("et_serie") = strNewSerie
        If nNewAnno <> 0 Then .Item("et_anno") = nNewAnno
        ' The model code is written only when the global document-model flag is on and a code was
        ' actually passed.
        If oApp.oGvar.bModelliDoc AndAlso strModelloCodice <> "" Then .Item("et_modellidoc") = strModelloCodice
      End With

      ' Aggiorno testata contrattuale
      With ds.Tables("TESTAC").Rows(0)
        If strNewTipork <> "" Then .Item("tm_tipork") = strNewTipork
        If lNewProgr <> 0 Then .Item("tm_numdoc") = lNewProgr
        If strNewSerie <> "" Then .Item("tm_serie") = strNewSerie
        If nNewAnno <> 0 Then .Item("tm_anno") = nNewAnno
      End With

      ' Aggiorno solo corpo
      For i = 0 To ds.Tables("CORPO").Rows.Count - 1
        With ds.Tables("CORPO").Rows(i)
          If strNewTipork <> "" Then .Item("ec_tipork") = strNewTipork
          If lNewProgr <> 0 Then .Item("ec_numdoc") = lNewProgr
          If strNewSerie <> "" Then .Item("ec_serie") = strNewSerie
          If nNewAnno <> 0 Then .Item("ec_anno") = nNewAnno
        End With
      Next i

      ' Aggiorno solo movmatr
      For i = 0 To ds.Tables("MOVMATR").Rows.Count - 1
        With ds.Tables("MOVMATR").Rows(i)
          ' Il tipo non cambia se è una bolla di uso interno
          If NTSCStr(.Item("mma_tipork")) <> "U" Then
            If strNewTipork <> "" Then .Item("mma_tipork") = strNewTipork
          End If
          If lNewProgr <> 0 Then .Item("mma_numdoc") = lNewProgr
          If strNewSerie <> "" Then .Item("mma_serie") = strNewSerie
          If nNewAnno <> 0 Then .Item("mma_anno") = nNewAnno
        End With
      Next i

      ' Aggiorno solo movcla
      For i = 0 To ds.Tables("MOVCLA").Rows.Count - 1
        With ds.Tables("MOVCLA").Rows(i)
          ' MOVCLA stores the document key in its mc_ou* columns rather than the usual
          ' tipork/numdoc/serie/anno names.
          If strNewTipork <> "" Then .Item("mc_outipo") = strNewTipork
          If lNewProgr <> 0 Then .Item("mc_ounum") = lNewProgr
          If strNewSerie <> "" Then .Item("mc_ouserie") = strNewSerie
          If nNewAnno <> 0 Then .Item("mc_ouanno") = nNewAnno
        End With
      Next i

      ' Aggiorno solo movcona
      For i = 0 To ds.Tables("MOVCONA").Rows.Count - 1
        With ds.Tables("MOVCONA").Rows(i)
          ' MOVCONA uses the same mma_* column names as MOVMATR, but here the type is always
          ' replaced when given, with no exception for any current value.
          If strNewTipork <> "" Then .Item("mma_tipork") = strNewTipork
          If lNewProgr <> 0 Then .Item("mma_numdoc") = lNewProgr
          If strNewSerie <> "" Then .Item("mma_serie") = strNewSerie
          If nNewAnno <> 0 Then .Item("mma_anno") = nNewAnno
        End With
      Next i

      ' Se la bolla è transfer, aggiorno anche le righe di riepilogo
      If ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "T" Then
        For i = 0 To ds.Tables("CORPOIMP").Rows.Count - 1
          With ds.Tables("CORPOIMP").Rows(i)
            ' The type of the summary rows themselves (ec_tipork) is never changed here, only
            ' their number, series and year.
            If lNewProgr <> 0 Then .Item("ec_numdoc") = lNewProgr
            If strNewSerie <> "" Then .Item("ec_serie") = strNewSerie
            If nNewAnno <> 0 Then .Item("ec_anno") = nNewAnno
            ' The pr* reference fields are rewritten only on rows where ec_prnum is already
            ' non-zero; rows with no reference keep them empty.
            If NTSCInt(.Item("ec_prnum")) <> 0 Then
              If strNewTipork <> "" Then .Item("ec_prtipo") = strNewTipork
              If lNewProgr <> 0 Then .Item("ec_prnum") = lNewProgr
              If strNewSerie <> "" Then .Item("ec_prserie") = strNewSerie
              If nNewAnno <> 0 Then .Item("ec_pranno") = nNewAnno
            End If
          End With
        Next i
        For i = 0 To ds.Tables("LAVCENT").Rows.Count - 1
          With ds.Tables("LAVCENT").Rows(i)
            If strNewTipork <> "" Then .Item("lce_tipork") = strNewTipork
            If lNewProgr <> 0 Then .Item("lce_numdoc") = lNewProgr
            If strNewSerie <> "" Then .Item("lce_serie") = strNewSerie
            If nNewAnno <> 0 Then .Item("lce_anno") = nNewAnno
          End With
        Next i
      End If

      ' Se sono in modifica TCO, aggiorno anche le righe
      ' nella tabella di appoggio tcocorpo.
      If bModTCO Then
        ' bModTCO is class state; when it is set, the support tables CORPOTC and CORPOIMPTC must
        ' also exist in ds, or the Catch returns False.
        For i = 0 To ds.Tables("CORPOTC").Rows.Count - 1
          With ds.Tables("CORPOTC").Rows(i)
            If strNewTipork <> "" Then .Item("ec_tipork") = strNewTipork
            If lNewProgr <> 0 Then .Item("ec_numdoc") = lNewProgr
            If strNewSerie <> "" Then .Item("ec_serie") = strNewSerie
            If nNewAnno <> 0 Then .Item("ec_anno") = nNewAnno
          End With
        Next i
        ' As with CORPOIMP, the rows of CORPOIMPTC keep their type and take only number, series
        ' and year.
        For i = 0 To ds.Tables("CORPOIMPTC").Rows.Count - 1
          With ds.Tables("CORPOIMPTC").Rows(i)
            If lNewProgr <> 0 Then .Item("ec_numdoc") = lNewProgr
            If strNewSerie <> "" Then .Item("ec_serie") = strNewSerie
            If nNewAnno <> 0 Then .Item("ec_anno") = nNewAnno
          End With
        Next i
      End If

      ' Aggiornamento della schetrasp
      For i = 0 To ds.Tables("SCHETRASP").Rows.Count - 1
        ' SCHETRASP rows never receive a new type, only the other three key parts.
        With ds.Tables("SCHETRASP").Rows(i)
          If lNewProgr <> 0 Then .Item("et_numdoc") = lNewProgr
          If strNewSerie <> "" Then .Item("et_serie") = strNewSerie
          If nNewAnno <> 0 Then .Item("et_anno") = nNewAnno
        End With
      Next i

      ' Allegati
      For i = 0 To ds.Tables("ALLOLE").Rows.Count - 1
        If lNewProgr <> 0 Then
          ' Outside duplication, the stored attachment record is updated in the database at once
          ' through oCldBoll, keyed by its unchanged ao_progress, and not only in the DataSet.
          If bInDuplicadoc = False Then
            ' Sto cambiando numdoc attraverso la funzione "Cambia documento Corrente",
            ' aggiorno l'allegato originale con la nuova chiave documento.
            oCldBoll.CambiaNumdoc_AggAllole(strDittaCorrente, NTSCInt(ds.Tables("ALLOLE").Rows(i).Item("ao_progress")), lNewProgr)
          End If
          ds.Tables("ALLOLE").Rows(i).Item("ao_numdoc") = lNewProgr
        End If
        If strNewSerie <> "" Then
          ds.Tables("ALLOLE").Rows(i).Item("ao_seriedoc") = strNewSerie
        End If
        If nNewAnno <> 0 Then
          ds.Tables("ALLOLE").Rows(i).Item("ao_annodoc") = nNewAnno
        End If

        ' This branch runs for every attachment row while duplicating, whether or not any key
        ' argument changed.
        If bInDuplicadoc = True Then

          ' Questo avviene solo se sto duplicando la bolla "su se stessa",
          ' se sto duplicando un documento già esistente (attraverso il codice del mov)
          '  non sto eseguendo questa parte di codice.
          'Quindi significa che questi allegati devo
          ' ricrearli e assegnarli al nuovo documento.

          ' + Prendo progressivo omogeneo e allegato
          Dim nAoProgress As Integer = oCldBoll.LegNuma(strDittaCorrente, "OO", "", 0, True)
          Dim dtrAllolet() As DataRow
          nAoProgress = oCldBoll.AggNuma(strDittaCorrente, "OO", "", 0, nAoProgress, False, True, "")
          Dim nOldCodAllolet As Integer = NTSCInt(ds.Tables("ALLOLE").Rows(i).Item("ao_progress"))

          ' Aggiorno i tag
          dtrAllolet = ds.Tables("ALLOLET").Select("al_codole = " & nOldCodAllolet)
          For Each dtrRigaAll As DataRow In dtrAllolet
            dtrRigaAll("al_codole") = nAoProgress
            ' Passes the header values already updated above, so the tag text reflects the new
            ' type, year and series.
            ConvMarcatoriTag(dtrRigaAll, NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno")), NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_serie")))
          Next

          ds.Tables("ALLOLE").Rows(i).Item("ao_progress") = nAoProgress
          ' The attachment document type is copied from the header instead of strNewTipork, so it
          ' holds even when no new type was passed.
          ds.Tables("ALLOLE").Rows(i).Item("ao_tipodoc") = ds.Tables("TESTA").Rows(0).Item("et_tipork")

        End If
      Next
      Return True

    Catch ex As Exception
      GestErr(ex, Me)
      Return False
    Finally
      dtbBoll.Clear()
      dtbBoll.Dispose()
    End Try

  End Function


  ''' <summary>
  ''' Rebuilds one tag row's value from its al_default template. Rows with al_tipcamp 10 get text
  ''' substitution, rows with 7 get a numeric value, and any other kind is left untouched. Example:
  ''' default "[TIPORK]-[ANNO]/[SERIE]" with "B", 5 and "X" gives "B-5/X".
  ''' </summary>
  Public Overridable Function ConvMarcatoriTag(ByRef dtrRiga As DataRow, ByVal strTiporkNew As String, ByVal nNewAnno As Integer, ByVal strSerieNew As String) As Boolean
    Try

      ' COMPOSIZIONE DEI CAMPI TAG PER TIPO DI DOCUMENTO
      With dtrRiga
        Select Case NTSCInt(.Item("al_tipcamp"))
          Case 10
            ' Each call starts again from al_default, so earlier substitutions are discarded. The
            ' Contains tests also check the template, not the partly replaced text.
            .Item("al_valtext") = .Item("al_default")
            If NTSCStr(dtrRiga.Item("al_default")).Contains("[TIPORK]") Then
              .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[TIPORK]", strTiporkNew)
            End If
            If NTSCStr(dtrRiga.Item("al_default")).Contains("[DESTIPORK]") Then
              ' A type code not listed below leaves the [DESTIPORK] placeholder in the text
              ' unchanged.
              Select Case strTiporkNew
                Case "A" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "Fattura imm. emessa")
                Case "B" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "DDT Emesso")
                Case "C" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "Corrispettivo emesso")
                Case "E" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "Nota di addeb. emessa")
                Case "F" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "Ric. fiscale emessa")
                Case "I" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "Riemissione ric. fiscale")
                Case "J" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "Nota accr. ricevuta")
                Case "L" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "Fattura imm. ricevuta")
                Case "M" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "DDT ricevuto")
                Case "N" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "Nota accr. emessa")
                Case "S" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "Fatt. ric. fisc. emessa")
                Case "T" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "Carico di produzione")
                Case "W" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "Nota di prelievo")
                Case ")" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "Nota di arrivo")
                Case "Z" : .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[DESTIPORK]", "Bolla di mov. interna")
              End Select
            End If

            If NTSCStr(.Item("al_default")).Contains("[ANNO]") Then
              .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[ANNO]", NTSCStr(nNewAnno))
            End If

            If NTSCStr(.Item("al_default")).Contains("[SERIE]") Then
              .Item("al_valtext") = NTSCStr(.Item("al_valtext")).Replace("[SERIE]", strSerieNew)
            End If
          Case 7
            ' The numeric value is reset to 0 and receives the year only when the template
            ' contains [ANNO].
            .Item("al_valdouble") = 0
            If NTSCStr(.Item("al_default")).Contains("[ANNO]") _
                Then .Item("al_valdouble") = nNewAnno
        End Select
      End With

      Return True

    Catch ex As Exception
      GestErr(ex, Me)
      Return False
    End Try

  End Function


  Public Overridable Function IsRFsalvabile() As Boolean


    Dim nTotDare As Decimal = 0.0
    Dim nTotAvere As Decimal = 0.0
    Dim nSaldo As Decimal = 0.0
    Dim dtrRis As DataRow

    Try

      Return True

    Catch ex As Exception
      GestErr(ex, Me)
      Return Nothing
    End Try

  End Function


  ' CONTROLLA SE UNA RICEVUTA FISCALE NECESSITA DI ESSERE RIEMESSA
  ' ******************************************************************************************************
  Public Overridable Function IsRFdaRiemettere() As Boolean

    Dim dtbBol As New DataTable

    Try
      ' Only a header whose type is "F" can need reissuing; for every other type the function
      ' falls through to False.
      With dttET.Rows(0)
        If .Item("et_tipork").ToString = "F" Then
          ' Loads the TABTPBF entry for et_tipobf into dtbBol; the checks below read its first
          ' row, so the entry must exist.
          oCldBoll.ValCodiceDb(.Item("et_tipobf").ToString, strDittaCorrente, "TABTPBF", "N", "", dtbBol, "", "", "")
          ' Controllo se il totdoc è diverso dal totomag e che sia maggiore del pagato + abbuono
          If NTSCInt(.Item("et_valuta")) > 0 Then
            If NTSCDec(.Item("et_totdocv")) - NTSCDec(.Item("et_totomagv")) <> 0 Then
              ' Example: totdocv 100 and totomagv 30 leave 70; pagatov 50 plus abbuonov 10 gives
              ' 60, and since 70 > 60, the result is True when tb_flresocl is "N".
              If NTSCDec(.Item("et_totdocv")) - NTSCDec(.Item("et_totomagv")) > (NTSCDec(.Item("et_pagatov")) + NTSCDec(.Item("et_abbuonov"))) Then
                If dtbBol.Rows(0).Item("tb_flresocl").ToString = "N" Then
                  Return True
                End If
              End If
            End If
          Else
            If NTSCDec(.Item("et_totdoc")) - NTSCDec(.Item("et_totomag")) <> 0 Then
              If NTSCDec(.Item("et_totdoc")) - NTSCDec(.Item("et_totomag")) > (NTSCDec(.Item("et_pagato")) + NTSCDec(.Item("et_pagato2")) + NTSCDec(.Item("et_abbuono"))) Then
                If dtbBol.Rows(0).Item("tb_flresocl").ToString = "N" Then
                  Return True
                End If
              End If
            End If
          End If
        End If
      End With
      ' Reached whenever any of the nested conditions fails.
      Return False
    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      dtbBol.Clear()
    End Try

  End Function


  Public Overridable Function GetQueryStampaPdf() As String
    Try
      ' Builds the print query from the current header row in dttET; on error it returns an empty
      ' string after GestErr.
      Return oCldBoll.GetQueryStampaPdf(strDittaCorrente, dttET.Rows(0).Item("et_tipork").ToString, NTSCInt(dttET.Rows(0).Item("et_anno")), dttET.Rows(0).Item("et_serie").ToString, NTSCInt(dttET.Rows(0).Item("et_numdoc").ToString))
    Catch ex As Exception
      GestErr(ex, Me)
      Return ""
    End Try
  End Function


  Public Overridable Function GetQueryStampaPdfNew(ByVal dtrT As DataRow) As String
    Try
      With dtrT
        ' Same query as GetQueryStampaPdf, but the key is read from the tm_* columns of the row
        ' passed in, such as a TESTAC row, instead of from dttET.
        Return oCldBoll.GetQueryStampaPdf(strDittaCorrente, NTSCStr(.Item("tm_tipork")), NTSCInt(.Item("tm_anno")), NTSCStr(.Item("tm_serie")), NTSCInt(.Item("tm_numdoc")))
      End With
    Catch ex As Exception
      GestErr(ex, Me)
      Return ""
    End Try
  End Function


#End Region ''Archivio documenti


End Class
