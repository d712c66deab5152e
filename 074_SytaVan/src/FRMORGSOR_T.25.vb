' Adds four toolbar actions to the order document form, each working on the row currently selected
' in grvRighe and on the document data held by oCleGsor. One lists the documents that fulfilled
' the selected row. One opens the size-and-colour availability form for the row's article and
' warehouse. One recalculates the row's packages from its quantity and units of measure. One works
' out a net price and opens the price-list recalculation form with it. Each handler checks its
' preconditions first, shows an error and returns when one fails, and sends any exception to
' CLN__STD.GestError.
Imports System.Data.oledb
Imports System.Exception
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

Partial Public Class FRMORGSOR_T
  Inherits FRM__CHIL

#Region "definizione dei controlli"
  ''' <summary>
  ''' Declared WithEvents so its events can be bound with Handles clauses. The row field of the same
  ''' name is passed as strPar4 by tlbRicalcolaListini_ItemClick.
  ''' </summary>
  Public WithEvents ec_flprznet As SytaVan.NTSGridColumn
#End Region

#Region " Variabili "
#End Region

  ''' <summary>
  ''' Shows, in one information box, each document line that fulfilled the selected row, as
  ''' type/year/series/number/line: quantity.
  ''' </summary>
  Public Sub tlbVisDettEvasione_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDettEvasione.ItemClick
    Dim dt As New DataTable
    Dim CStrmsg As String = ""
    Dim CStrTipork As String = ""
    Try

      ' Reads header row 0, so the document header table must already hold a row. Documents of
      ' type "Q" are refused before any row checks.
      If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "Q" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128613552802187500, "Funzione non abilitata per documenti di tipo 'Preventivo'"))
        Exit Sub
      End If

      If grvRighe.NTSGetCurrentDataRow Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128613043068906250, "Posizionarsi su una riga con codice articolo impostato"))
        Exit Sub
      End If

      ' The row is refused only when both ec_quaeva and ec_quapre are zero. Because And is not
      ' short-circuit, both fields are converted every time.
      If CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quaeva")) = 0 And CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quapre")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776135108700000, "La riga non è stata evasa con nessun documento"))
        Exit Sub
      End If

      ' When GetDettaglioEvasione returns False, the handler exits with no message of its own. On
      ' success dt holds the detail rows keyed by the row's ec_riga.
      If Not oCleGsor.GetDettaglioEvasione(CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_riga")), dt) Then
        Exit Sub
      End If

      ' A successful lookup can still return no rows, so the same message is shown here as for the
      ' zero-quantity check.
      If dt.Rows.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128613038545781250, "La riga non è stata evasa con nessun documento"))
        Exit Sub
      End If

      CStrmsg = oApp.Tr(Me, 128613039360937500, "Dettaglio evasione riga: " & ControlChars.CrLf & "Tipo doc/anno/serie/numero/riga/quant." & ControlChars.CrLf & ControlChars.CrLf)

      For Each dr As DataRow In dt.Rows

        ' Maps each mm_tipork code to a translated label. A code not listed falls to Case Else and
        ' is shown as the raw code.
        Select Case dr("mm_tipork").ToString

          Case "R" : CStrTipork = oApp.Tr(Me, 128613565975312500, "Impegno cliente")
          Case "O" : CStrTipork = oApp.Tr(Me, 128613565998437500, "Ordine fornitore")
          Case "H" : CStrTipork = oApp.Tr(Me, 128613566100312500, "Ordine di produzione")

          Case "X" : CStrTipork = oApp.Tr(Me, 128613566120468750, "Impegno Trasferimento")
          Case "Q" : CStrTipork = oApp.Tr(Me, 128613566135312500, "Preventivo")
          Case "#" : CStrTipork = oApp.Tr(Me, 128613566162656250, "Impegno di commessa")

          Case "V" : CStrTipork = oApp.Tr(Me, 128613566178437500, "Impegno cliente aperto")
          Case "$" : CStrTipork = oApp.Tr(Me, 128613566203437500, "Ordine fornitore aperto")
          Case "Y" : CStrTipork = oApp.Tr(Me, 128613566225156250, "Impegno di produzione")

          Case "A" : CStrTipork = oApp.Tr(Me, 128613566240781250, "Fatture Imm. emesse")
          Case "B" : CStrTipork = oApp.Tr(Me, 128613566254062500, "D.D.T. emessi")
          Case "C" : CStrTipork = oApp.Tr(Me, 128613566273281250, "Corrispettivi emessi")
          Case "D" : CStrTipork = oApp.Tr(Me, 128613566297968750, "Fatture Diff. emesse")
          Case "E" : CStrTipork = oApp.Tr(Me, 128613566317656250, "Note di Addebito emesse")
          Case "F" : CStrTipork = oApp.Tr(Me, 128613566333125000, "Ric.Fiscale Emessa")
          Case "I" : CStrTipork = oApp.Tr(Me, 128613566347812500, "Riemissione Ric.Fiscali")

          Case "J" : CStrTipork = oApp.Tr(Me, 128613566367343750, "Note Accr. ricevute")
          Case "K" : CStrTipork = oApp.Tr(Me, 128613566384375000, "Fatture Diff. ricevute")
          Case "L" : CStrTipork = oApp.Tr(Me, 128613566446875000, "Fatture Imm. ricevute")
          Case "M" : CStrTipork = oApp.Tr(Me, 128613566464218750, "D.D.T. ricevuti")
          Case "N" : CStrTipork = oApp.Tr(Me, 128613566478906250, "Note Accr. emesse")
          Case "P" : CStrTipork = oApp.Tr(Me, 128613566494375000, "Fatt.Ric.Fisc.Differita")
          Case "S" : CStrTipork = oApp.Tr(Me, 128613566508906250, "Fatt.Ric.Fisc. Emessa")

          Case "T" : CStrTipork = oApp.Tr(Me, 128613566526718750, "Carico da produz.")
          Case "U" : CStrTipork = oApp.Tr(Me, 128613566560625000, "Scarico a produz.")
          Case "Z" : CStrTipork = oApp.Tr(Me, 128613566587187500, "Bolle di mov. interna")
          Case "W" : CStrTipork = oApp.Tr(Me, 128717324936093750, "Note di prelievo")

          Case Else : CStrTipork = dr("mm_tipork").ToString

        End Select

        CStrmsg += CStrTipork & "/" & _
                   dr("mm_anno").ToString & "/" & _
                   dr("mm_serie").ToString & "/" & _
                   dr("mm_numdoc").ToString & "/" & _
                   dr("mm_riga").ToString & ":   " & _
                   CLN__STD.NTSCDec(dr("mm_qtadisimp")).ToString(oApp.FormatQta) & _
                   ControlChars.CrLf
      Next

      oApp.MsgBoxInfo(CStrmsg)

    Catch ex As Exception
      Dim strerr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub


  ''' <summary>
  ''' Opens the availability form for the selected row's article in its warehouse. It requires an
  ''' article handled by size and colour (xxo_codtagl not zero) and a warehouse set on the row.
  ''' </summary>
  Public Sub tlbVisDispVariante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDispVariante.ItemClick
    Dim par As New CLE__CLDP

    Try

      If Not RigaConArticoloOk(False) Then Exit Sub

      If CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow()("xxo_codtagl")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128577303104218750, "Articolo non gestito a Taglie e colori"))
        Exit Sub
      End If

      If CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_magaz")) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129048480603213755, "Magazzino sulla riga non impostato"))
        Exit Sub
      End If

      par.Ditta = DittaCorrente
      par.strNomProg = "BS--HLAP"
      ' Builds a pipe-separated parameter string of from/to pairs. The article and warehouse pairs
      ' both use the row's own value, so the range covers that one article and warehouse. The
      ' other pairs run from blanks to "z" padding or from 0 to all nines. It ends with
      ' "ARTPROTC", a 20-character flag string of 6 "S" and 14 "N", and two zeros.
      par.strParam = "".PadLeft(12) & "|" & "".PadLeft(12, "z"c) & "|" & _
                     CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart")) & "|" & _
                     CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart")) & "|" & _
                     CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_magaz")).ToString & "|" & _
                     CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_magaz")).ToString & "|" & _
                     "".PadLeft(18) & "|" & "".PadLeft(18, "z"c) & "|" & "0|" & "999999999|" & _
                     "0|" & "999999999|" & "0|" & "9999|" & _
                     "ARTPROTC|" & "".PadLeft(6, "S"c) & "".PadLeft(14, "N"c) & "|" & "0|" & "0"
      ' The child form receives par and reads strParam from it. The field order built above must
      ' therefore match what that form expects.
      oMenu.RunChild("SytaVan", "FRMTCDIPT", "", DittaCorrente, "", "BNTCDIPT", par, "", True, True)

    Catch ex As Exception
      Dim strerr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Recomputes ec_colli on the selected row. It exits silently when no row is selected or the
  ''' article code is blank.
  ''' </summary>
  Public Sub tlbRicalcolaColliQta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcolaColliQta.ItemClick

    Dim ErrConv As String = ""
    Dim TotColli As Decimal = 0
    Dim Dr As DataRow

    Try

      If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
      If CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart")).Trim = "" Then Exit Sub

      Dr = grvRighe.NTSGetCurrentDataRow()

      ' Azzeramento colli e ricalcolo

      ' Aggiorno il valore della quantita (e del collo)
      If CLN__STD.NTSCStr(Dr("ec_codart")) = "D" Or _
         CLN__STD.NTSCStr(Dr("ec_codart")) = "M" Then ' Righe descrittive
        ' lascio i centesimi alla quantità !
        CType(oCleGsor, CLEMGDOCU).bInValidazQuant = True
        ' For article code "D" or "M" the packages are copied straight from ec_quant, and the
        ' handler returns before the price-unit step below.
        grvRighe.NTSGetCurrentDataRow()("ec_colli") = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quant"))
        ' bInValidazQuant is set True only around the write to the row and put back to False right
        ' after, so the entity sees the flag only during this assignment.
        CType(oCleGsor, CLEMGDOCU).bInValidazQuant = False
        Exit Sub
      Else

        ' Aggorno la quantita (e il collo)
        If CType(oCleGsor.oCleComm, CLELBMENU).ConvQuantUM(DittaCorrente, Dr("ec_codart").ToString, _
                                                  Dr("ec_ump").ToString, _
                                                  CLN__STD.NTSCDec(Dr("ec_quant")), _
                                                  CLN__STD.NTSCDec(Dr("ec_misura1")), _
                                                  CLN__STD.NTSCDec(Dr("ec_misura2")), _
                                                  CLN__STD.NTSCDec(Dr("ec_misura3")), _
                                                  Dr("ec_unmis").ToString, _
                                                  TotColli, ErrConv, oApp.NDecQta, _
                                                  ".", ".", -1D, ".", -1D, ".", ".") Then

          ' Setto il valore della quantità e del collo
          CType(oCleGsor, CLEMGDOCU).bInValidazQuant = True
          Dr("ec_colli") = TotColli
          CType(oCleGsor, CLEMGDOCU).bInValidazQuant = False

          ' Gestione errore in caso di mancata conversione del fattore quantità
          If ErrConv <> "" Then
            ' ErrConv can be set even when the conversion returns True. The packages have already
            ' been written, and the message is shown afterwards.
            oApp.MsgBoxErr(ErrConv)
          End If

        End If

      End If

      ' Calcolo della quantità da prezzo
      If Dr("ec_umprz").ToString = "S" Then
        ' When the price refers to the secondary unit (ec_umprz = "S"), the commercial conditions
        ' and row values are recalculated after the package change.
        CType(oCleGsor, CLEMGDOCU).SettaCondCommerciali(True, False, False, grvRighe.NTSGetCurrentDataRow, 0, 0, False)
        CType(oCleGsor, CLEMGDOCU).SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)
      End If
      Dr = Nothing

    Catch ex As Exception
      ' Resets the flag so an exception raised between setting and clearing it does not leave it
      ' True.
      CType(oCleGsor, CLEMGDOCU).bInValidazQuant = False
      Dim strerr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Opens the price-list recalculation form with the selected row's data and a price made net of
  ''' discounts, unless the gross-price option is on.
  ''' </summary>
  Public Sub tlbRicalcolaListini_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcolaListini.ItemClick

    Dim dPrezzo As New Decimal(0)
    Dim par As New CLE__CLDP

    Try

      ' Documents of type "H" are refused, and the message quotes the text shown in cbTipoDoc.
      If CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "H" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129177151258005645, "Attenzione!" & _
                                     ControlChars.CrLf & _
                                     "Funzionalità non consentita in presenza di documenti di tipo:" & ControlChars.CrLf & _
                                     " --> |'" & CType(cbTipoDoc, TextEdit).Text & "'|."))
        Exit Sub
      End If


      If Not RigaConArticoloOk(False) Then Exit Sub

      ' Rows whose price refers to a unit other than the main one are refused here, the opposite
      ' of the package handler, which recalculates prices for such rows.
      If CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_umprz")).Trim = "S" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776136210596000, _
                               "Funzionalità non consentita in presenza di una gestione dei prezzi" & ControlChars.CrLf & _
                               "riferiti ad una unità di misura diversa dalla principale."))
        Exit Sub
      End If

      ' Recupero il prezzo su ultimo conto
      If CLN__STD.NTSCInt(CType(edEt_valuta, Control).Text) = 0 Then
        ' With no currency set (edEt_valuta converts to 0), the local-currency price ec_prezzo is
        ' used; otherwise the currency price ec_prezvalc is used.
        dPrezzo = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_prezzo"))
      Else
        dPrezzo = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_prezvalc"))
      End If

      ' Verifico se al documento è stato passato un prezzo lordo e se lo stesso va 
      ' trasformato in NETTO prima di eseguire il RICALCOLO DELLO SCONTO RIGA 1
      If CBool(oMenu.GetSettingBus("BSMGRCPR", "OPZIONI", ".", "PrezzoBaseLordo", "0", " ", "0")) Then
        ' Lasciamo lo stesso prezzo
      Else
        ' Azzeramento sconto a PAGAMENTO
        dPrezzo = CLN__STD.ArrDbl((dPrezzo * _
                                    (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_scont1"))) / 100 * _
                                    (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_scont2"))) / 100 * _
                                    (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_scont3"))) / 100 * _
                                    (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_scont4"))) / 100 * _
                                    (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_scont5"))) / 100 * _
                                    (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_scont6"))) / 100 * _
                                    (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_scontp"))) / 100 - _
                                    CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_scontv"))) * _
                                   (100 - CLN__STD.NTSCDec(CType(edEt_scont1, Control).Text)) / 100 * _
                                   (100 - CLN__STD.NTSCDec(CType(edEt_scont2, Control).Text)) / 100 * _
                                   (100 - CLN__STD.NTSCDec(CType(edEt_scopag, Control).Text)) / 100, _
                                  oMenu.TrovaNdecSuPrzUn(CLN__STD.NTSCInt(CType(edEt_valuta, Control).Text)))
      End If

      ' Passes account, currency, phase, quantity and the computed price as numeric parameters.
      ' Article, document date as a short date string, price unit and ec_flprznet go as string
      ' parameters.
      par.Ditta = DittaCorrente
      par.strNomProg = "BSORGSOR"
      par.dPar1 = CLN__STD.NTSCInt(CType(edEt_conto, Control).Text)
      par.dPar2 = CLN__STD.NTSCInt(CType(edEt_valuta, Control).Text)
      par.dPar3 = CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_fase"))
      par.dPar4 = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quant"))
      par.dPar5 = dPrezzo
      par.strPar1 = CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart"))
      par.strPar2 = CLN__STD.NTSCDate(CType(edet_datdoc, Control).Text).ToShortDateString
      par.strPar3 = CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_ump"))
      par.strPar4 = CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_flprznet"))
      ' Opens the recalculation form as a child of this form.
      oMenu.RunChild("SytaVan", "FRMMGRCPR", "", DittaCorrente, "", "BNMGRCPR", par, "", True, True)

    Catch ex As Exception
      Dim strerr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

End Class
