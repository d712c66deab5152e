' Adds label printing, price-list lookup, cash-register printing, the size/colour grid, stock
' availability and Word field resolution to a document-entry form built on FRM__CHIL. The methods
' read the document header from row 0 of dttET on oCleBoll cast to CLEMGDOCU, and the current line
' from grvRighe. They then either fill form controls or pass a semicolon-separated string or a
' CLE__CLDP parameter object to a child program started through oMenu.RunChild. Each method except
' ResolveField wraps its work in Try and sends exceptions to GestError, so a Boolean function that
' fails returns its default False.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_T

  Inherits FRM__CHIL

  ' ###############################################################################################################
  ' ###                          Controlli accessibili dalla barra degli strumenti                             ####
  ' ###############################################################################################################

  ' ###############################################################################################################
  ' ###                                       Bottoni e Controlli sparsi                                       ####
  ' ###############################################################################################################

  Public Overridable Function ApriEtichette(ByVal nCome As Integer) As Boolean
    ' *** ApriEtichette
    ' *** Lancia il programma per la stampa delle etichette
    Dim bTagliColori As Boolean
    Dim RigaStampa As String = ""
    Dim strNumdoc As String = ""
    Dim strQuant As String = ""
    Dim RigaArticolo As String = ""
    Dim dttVerArt As New DataTable
    Dim dttTabTagl As New DataTable
    Dim srow() As DataRow
    Dim i As Integer

    ' nCome = 0 prints labels for the article on the focused grid row. Any other value prints one
    ' label line for the whole document.
    Try
      ' --- Stampa articolo
      If nCome = 0 Then
        ' Carica riga articolo
        If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
          RigaArticolo = grvRighe.NTSGetCurrentDataRow("ec_codart").ToString
          If Not RigaArticolo.Trim = "" Then
            ' *** Padding del codice articolo
            RigaArticolo = RigaArticolo.PadRight(CodartMaxLen).Substring(0, CodartMaxLen)
            ' The code is padded or cut to CodartMaxLen so it matches the fixed-width article key.
            ' When ValCodiceDb succeeds, row 0 of dttVerArt is read as the article record.
            If oMenu.ValCodiceDb(RigaArticolo, DittaCorrente, "ARTICO", "S", , dttVerArt) Then
              ' A non-zero ar_codtagl marks a size/colour article. bTagliColori is set only if
              ' that size-table code also resolves in TABTAGL, and then dttTabTagl holds its row.
              If Not NTSCInt(dttVerArt.Rows(0).Item("ar_codtagl")) = 0 Then
                ' Articolo gestito per taglia +  colore, carica tabella tagli
                If oMenu.ValCodiceDb(NTSCStr(dttVerArt.Rows(0).Item("ar_codtagl")), DittaCorrente, "TABTAGL", "N", , dttTabTagl) Then
                  bTagliColori = True
                End If  ' oMenu.ValCodiceDb(...)
              End If  ' NTSCInt(dttVerArt.Rows(0).Item("ar_codtagl"))
            End If
            If bTagliColori Then
              ' Selects the CORPOTC row with the same company, document key and line number. Only
              ' the first match is read below.
              srow = dsBoll.Tables("CORPOTC").Select( _
                     "codditt = " & CStrSQL(DittaCorrente) & _
                     " AND ec_tipork = " & CStrSQL(grvRighe.NTSGetCurrentDataRow("ec_tipork")) & _
                     " AND ec_anno = " & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_anno")) & _
                     " AND ec_serie = " & CStrSQL(grvRighe.NTSGetCurrentDataRow("ec_serie")) & _
                     " AND ec_numdoc = " & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_numdoc")) & _
                     " AND ec_riga = " & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_riga")))
              'Inizializzo le etichette per l'articolo con taglia e colore
              RigaStampa = "ATC;" & RigaArticolo & ";"
              'TAGLI - COLORI
              For i = 1 To 24
                ' For each of the 24 slots, the size description tb_destNN and the line quantity
                ' ec_quantNN are appended, with NN zero-padded to two digits. For example, i = 7
                ' reads tb_dest07 and ec_quant07, so the line is ATC;code; followed by 48
                ' semicolon-terminated fields.
                RigaStampa = RigaStampa & NTSCStr(dttTabTagl.Rows(0).Item("tb_dest" & NTSCStr(IIf(i < 10, "0" & i, i)))) & ";"
                RigaStampa = RigaStampa & NTSCStr(srow(0).Item("ec_quant" & NTSCStr(IIf(i < 10, "0" & i, i)))) & ";"
              Next
              ' The assembled line is passed to the label program as its string argument.
              oMenu.RunChild("BSMGETTE", _
                             "CLSMGETTE", _
                             oApp.Tr(Me, 130414428662140856, "Stampa etichette articoli"), _
                             DittaCorrente, _
                             "", "", Nothing, RigaStampa, True, True)
            Else
              ' Articolo semplice stampa quantità della riga
              Dim nQuant As Integer = System.Math.Abs(NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_quant")))
              ' The sign is dropped, so a negative quantity prints as positive, and a zero
              ' quantity prints nothing.
              If nQuant > 0 Then
                ' Pads to width 9 and keeps the rightmost 9 characters. So 25 becomes seven spaces
                ' followed by 25, and a number longer than 9 digits loses its leading digits.
                strQuant = nQuant.ToString.PadLeft(9)
                strQuant = Strings.Right(strQuant, 9)
                RigaStampa = "ART;" & RigaArticolo & ";" & strQuant & ";"
                oMenu.RunChild("BSMGETTE", _
                               "CLSMGETTE", _
                               oApp.Tr(Me, 128776118486324000, "Stampa etichette articoli"), _
                               DittaCorrente, _
                               "", "", Nothing, RigaStampa, True, True)
              End If
            End If
          End If
        End If
      Else
        ' --- Stampa documento e numero di pagine (metratura cartone)
        If DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "W" Then
          ' Documents of type W report success without starting the label program.
          ApriEtichette = True
          Exit Function
        End If

        ' The document number is right-aligned in 9 characters like the article quantity. For
        ' example, 1234 becomes five spaces followed by 1234.
        strNumdoc = NTSCInt(DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_numdoc")).ToString.PadLeft(9)
        strNumdoc = Strings.Right(strNumdoc, 9)
        ' The DOC line carries type, year, series and number, then a fixed 9-character zero field.
        RigaStampa = "DOC;" & DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString & ";" & _
                     NTSCInt(DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_anno")).ToString & ";" & _
                     DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_serie").ToString & ";" & _
                     strNumdoc & ";" & _
                     "        0;"

        oMenu.RunChild("BSMGETTE", _
                       "CLSMGETTE", _
                       oApp.Tr(Me, 128776118503328000, "Stampa etichette articoli"), DittaCorrente, "", "", Nothing, RigaStampa, True, True)
      End If
      Return True
    Catch ex As Exception
      ' After logging, the function falls through and returns its default value False.
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Function ApriEtichetteSovracollo() As Boolean
    ' Lancia la stampa delle etichette sovracollo
    Dim RigaStampa As String = ""
    Dim MatriceStampa As String = ""

    Try
      ' Only types A and B print overpack labels. Any other type returns True with nothing
      ' printed.
      If Not DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "A" And Not DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "B" Then
        Return True
      Else
        ' Unlike ApriEtichette, the year is not passed through NTSCInt, and the padded number is
        ' not cut to 9 characters.
        MatriceStampa = "DOC;" & DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString & ";" & _
                         DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_anno").ToString & ";" & _
                         DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_serie").ToString & ";" & _
                         NTSCInt(DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_numdoc")).ToString.PadLeft(9) & ";" & _
                         "        0;"

        oMenu.RunChild("BSVESTCO", _
                       "CLSVESTCO", _
                       oApp.Tr(Me, 128677770392968750, "Stampa etichette sovracollo"), DittaCorrente, "", "", Nothing, MatriceStampa, True, True)
      End If
      Return True
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Function ApriVisualizzaListini(ByVal nTipoCol As Integer) As Boolean
    ' Esegue una richiesta diretta al programma FRMMGLIST
    Dim cldp As CLE__CLDP = Nothing
    Dim SavePar() As String = Nothing
    Dim nContParam As Integer = 0
    Dim row As DataRow

    Try
      ' *** Controllo che sia selezionata una colonna di prezzo in modifica
      If Not Me.grRighe.Focused Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776117915766000, "Posizionarsi prima su una riga di griglia in una colonna prezzo"))
        Return False
      End If

      ' *** Articolo valorizzato
      If NTSCStr(Me.grvRighe.GetRowCellValue(Me.grvRighe.FocusedRowHandle, Me.ec_codart)).Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776117974304000, "Inserire prima il codice articolo"))
        Return False
      End If

      ' *** Non deve essere prevista nessuna gestione sul prezzo unitario per unità di misura
      If NTSCStr(Me.grvRighe.NTSGetCurrentDataRow("ec_umprz")).Trim = "S" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115698876000, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbCrLf & _
                                                        "riferiti ad una unità di misura diversa dalla principale."))
        Return False
      End If

      ' *** Tipi di documento
      If DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "T" And _
         Not DirectCast(oCleBoll, CLEMGDOCU).bTerzista Then
        ' Reached only for a type T document whose business object does not set bTerzista.
        oApp.MsgBoxErr(oApp.Tr(Me, 128776115762544000, "Funzione abilitata solo su carichi da produzione a terzisti e non interni."))
        Return False
      End If

      ' cldp carries the article, date, phase, account and currency to FRMMGLIST. After the call,
      ' dPar4 holds the chosen price, dPar5 its currency, and ctlPar1 possibly the selected list
      ' row. dPar4 starts at zero so that no selection can be detected.
      cldp = New CLE__CLDP
      cldp.Ditta = Me.DittaCorrente
      cldp.strNomProg = "BNVEBOLL"

      ' *** Codice Articolo
      cldp.strPar1 = Me.grvRighe.NTSGetCurrentDataRow("ec_codart").ToString

      ' *** Data doc
      cldp.strPar2 = Me.edet_datdoc.Text

      ' *** Fase
      cldp.dPar1 = New Decimal(NTSCInt(Me.grvRighe.NTSGetCurrentDataRow("ec_fase")))

      ' *** Codice Conto-Cliente
      cldp.dPar3 = New Decimal(NTSCInt(Me.edEt_conto.Text))

      ' *** Prezzo
      cldp.dPar4 = Decimal.Zero

      ' *** Valuta
      cldp.dPar5 = New Decimal(NTSCInt(Me.edEt_valuta.Text))

      ' *** Gestione dei listini
      cldp.ctlPar1 = Nothing
      ' The values read from cldp below are those left in it by this call.
      oMenu.RunChild("SytaVan", "FRMMGLIST", "", DittaCorrente, "", "BNMGDOCU", cldp, "", True, True)

      ' *** Se prezzo nullo o annullato
      If cldp.dPar4 = Decimal.Zero Then
        ' A zero price counts as no selection, and the grid row is left unchanged.
        Return False
      End If

      ' *** Effettuo un controllo sulla valuta diversa di un prezzo di listino rispetto al doc
      '     ( per ora non effettuo automatismi )
      If NTSCInt(Me.edEt_valuta.Text) <> NTSCInt(cldp.dPar5) Then
        ' A currency mismatch is only reported, and no conversion is attempted.
        oApp.MsgBoxErr(oApp.Tr(Me, 129055185012661690, "Non è possibile riportare il prezzo in quanto il prezzo selezionato riporta una valuta (|" & cldp.dPar5.ToString & "|) " & _
                                                        "diversa da quella del documento corrente (|" & Me.edEt_valuta.Text & "|)."))
        Return False
      End If

      ' *** Aggiornamento di TcProdut riportato da quello del listino
      '     Aggiornamento anche della riga della sezione listini in modo che sia coerente con la schermata
      If Not cldp.ctlPar1 Is Nothing Then
        ' ctlPar1 is cast to DataRow, and the list row's lc_codtpro and lc_netto overwrite
        ' ec_codtpro and ec_flprznet on the current line.
        row = CType(cldp.ctlPar1, DataRow)
        Me.grvRighe.NTSGetCurrentDataRow("ec_codtpro") = row("lc_codtpro")
        Me.grvRighe.NTSGetCurrentDataRow("ec_flprznet") = row("lc_netto")
      End If

      ' *** Aggiornamento del valore della griglia
      If NTSCInt(Me.edEt_valuta.Text) <> 0 Then
        ' With a non-zero document currency, the price goes to the currency price column.
        ' Otherwise nTipoCol picks ec_prezzo when 0 and ec_preziva for any other value.
        Me.grvRighe.NTSGetCurrentDataRow("ec_prezvalc") = cldp.dPar4
      Else
        If nTipoCol = 0 Then
          Me.grvRighe.NTSGetCurrentDataRow("ec_prezzo") = cldp.dPar4
        Else
          Me.grvRighe.NTSGetCurrentDataRow("ec_preziva") = cldp.dPar4
        End If
      End If

      ' *** Muove il cursore di una colonna a destra
      Me.grvRighe.NTSMoveNextColunn()

      ' *** return
      Return True

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Function FileRegcassa(ByVal bForzaStampa As Boolean) As Boolean
    Try
      ' When bDisableCheckRegCassa is set, the document-type and VAT-included checks are skipped,
      ' but the save rules below still apply.
      If Not DirectCast(oCleBoll, CLEMGDOCU).bDisableCheckRegCassa Then
        ' Controllo tipo documento
        If cbTipoDoc.SelectedValue <> "C" And cbTipoDoc.SelectedValue <> "F" Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128692635919687500, "La stampa su Registratore di cassa è possibile solo su documenti di tipo 'Corrispettivo', 'Ricev. fiscale'."))
          Return False
        End If
        ' Deve essere IVA Inclusa
        If Not Me.ckEt_scorpo.Checked Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128692636362031250, "La stampa su Registratore di cassa è possibile solo su documenti IVA Inclusa (con scorporo)."))
          Return False
        End If
      End If
      ' Deve essere salvato
      If Not tlbSalva.Enabled And DirectCast(oCleBoll, CLEMGDOCU).bNew Then
        ' A new document that cannot be saved because tlbSalva is disabled can still be printed
        ' only when bForzaStampa is true.
        If Not bForzaStampa Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128776115360830000, "Impossibile stampare un nuovo documento non possedendo i privilegi di salvataggio."))
          Return False
        End If
      End If
      If tlbSalva.Enabled Then
        ' A new type F document that IsRFsalvabile rejects is printed without the pre-print save.
        ' In every other case a failed Salva(-1, False) stops before printing.
        If DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "F" And DirectCast(oCleBoll, CLEMGDOCU).bNew And Not oCleBoll.IsRFsalvabile() Then
          ' Non tenta un salvataggio PRE-STAMPA se R.Fiscale nuovo e non salvabile
        Else
          ' Salvataggio prima della stampa cassa
          ' Se si verifica un errore nella save, esce senza proseguire
          If Not Salva(-1, False) Then
            Return False
          End If

          ' When CheckRiapriDocSuSalva returns False, the interface is restored and the parameters
          ' already used stay set.
          If Not CheckRiapriDocSuSalva() Then
            ' ripristino interfaccia e lascio parametri utilizzati presenti
            Me.RipristinaInterfaccia()
          End If
        End If
      End If
      ' Salva/Stampa sul corretto registratore
      If Not DirectCast(oCleBoll, CLEMGDOCU).FileRegcassa() Then
        ' The business object does the actual printing. If it fails, the method returns here
        ' before any production load is created.
        Return False
      End If
      ' Inserimento automatico del carico da produzione
      If Me.bCreaCarProd Then
        ' The production load is created only after a successful print, and only when bCreaCarProd
        ' is set.
        CreaCaricoProduzione()
      End If
      Return True
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Function GestisciGrigliaTCO() As Boolean
    ' Gestione visualizzazione griglia distribuzione su tagli/colori
    ' in funzione della variabile bModTCO
    Dim dttTabTagl As New DataTable
    Dim c As Integer = 0
    Dim s As Integer = 0
    Dim srow() As DataRow = Nothing
    Dim nTabTagl As Integer

    Try
      ' Nothing is changed while the business object is unloading.
      If DirectCast(oCleBoll, CLEMGDOCU).bInUnload Then
        Return True
      End If
      ' grTco is shown only when bModTCO is on, a row is focused, a current data row exists and
      ' its xxo_codtagl is non-zero. Otherwise it is hidden.
      If Not DirectCast(oCleBoll, CLEMGDOCU).bModTCO Then
        Me.grTco.Visible = False
        Return True
      End If
      If Me.grvRighe.FocusedRowHandle < 0 Then
        Me.grTco.Visible = False
      Else
        If Me.grvRighe.NTSGetCurrentDataRow Is Nothing Then
          Me.grTco.Visible = False
        Else
          If NTSCInt(Me.grvRighe.NTSGetCurrentDataRow("xxo_codtagl")) = 0 Then
            Me.grTco.Visible = False
          Else

            ' *** Visualizzazione della griglia
            Me.GctlSetVisEnab(Me.grTco, True)

            ' *** Lettura della tabella tagli
            nTabTagl = NTSCInt(Me.grvRighe.NTSGetCurrentDataRow("xxo_codtagl"))
            oMenu.ValCodiceDb(nTabTagl.ToString, _
                              DittaCorrente, _
                              "TABTAGL", _
                              "N", , dttTabTagl)

            If dttTabTagl.Rows.Count > 0 Then
              ' Valorizzazione dinamica delle colonne del grid
              For c = 0 To Me.grvTco.Columns.Count - 1
                ' The last two characters of each column name give the slot number. For example, a
                ' name ending in 05 gives s = 5 and the caption tb_dest05. Columns whose suffix
                ' gives 0 keep their caption and visibility.
                s = NTSCInt(Me.grvTco.Columns(c).Name.Substring(Me.grvTco.Columns(c).Name.Length - 2))
                If s <> 0 Then
                  ' Colonne taglie visibili esclusivamente se più grande 0
                  Me.grvTco.Columns(c).Caption = NTSCStr(dttTabTagl.Rows(0).Item("tb_dest" & s.ToString.PadLeft(2, "0"c)))
                  ' A blank size description hides that column.
                  If NTSCStr(Me.grvTco.Columns(c).Caption).Trim = "" Then
                    Me.grvTco.Columns(c).Visible = False
                  Else
                    Me.GctlSetVisEnab(Me.grvTco.Columns(c), True)
                  End If
                End If
              Next  ' c = 0 To Me.grvTco.Columns.Count() - 1
            End If  ' dttTabTagl.Rows.Count > 0

            ' *** Caricamento della griglia con la riga
            dttTabTagl.Clear()

            ' *** Inizializzazione del dataset
            If Me.dsGrvTCO.Tables.Count = 0 Then
              ' TEMPTCO is created once as a clone of the CORPOTC schema and bound through
              ' dcBollTCO to grTco. Later calls reuse the same table.
              Me.dsGrvTCO.Tables.Add(dsBoll.Tables("CORPOTC").Clone)
              Me.dsGrvTCO.Tables(0).TableName = "TEMPTCO"
              Me.dcBollTCO.DataSource = Me.dsGrvTCO.Tables("TEMPTCO")
              Me.grTco.DataSource = Me.dcBollTCO
            End If

            ' The table is emptied on each call, so it shows only the focused line.
            Me.dsGrvTCO.Tables("TEMPTCO").Clear()

            ' *** Caricamento della riga in esame
            srow = dsBoll.Tables("CORPOTC").Select("ec_riga = " & NTSCInt(Me.grvRighe.NTSGetCurrentDataRow("ec_riga")).ToString)
            ' Rows are matched on ec_riga alone, and only the first match is copied.
            If srow.Length > 0 Then
              Me.dsGrvTCO.Tables("TEMPTCO").ImportRow(srow(0))
            End If

            ' AcceptChanges marks the copied row as unchanged, so later edits in grTco appear as
            ' changes to it.
            Me.dsGrvTCO.Tables("TEMPTCO").AcceptChanges()

          End If

        End If
      End If

      ' *** return
      Return True

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Sub LeggiDisponibilitaArticolo(ByVal strCodart As String, ByVal nMagaz As Integer, ByVal nFase As Integer, ByVal lCommeca As Integer, Optional ByVal strGescomm As String = "?")
    ' Funzione di lettura delle disponibilità nelle varie forme
    Dim dDispon As Decimal = New Decimal(999999999)
    Dim dDispNetta As Decimal = New Decimal(999999999)
    Dim dImpegnato As Decimal
    Dim dOrdinato As Decimal = New Decimal(999999999)
    dImpegnato = New Decimal(999999999)
    Dim dUltCost As Decimal = New Decimal(999999999)
    Dim dQta As Decimal

    Try
      dQta = Decimal.Zero
      DirectCast(Me.oCleBoll, CLEMGDOCU).Leggidisponibilita(strCodart, nMagaz, nFase, lCommeca, dDispon, dDispNetta, dUltCost, dOrdinato, dImpegnato, dQta, strGescomm)

      ' Only when both dDispon and dDispNetta still equal 999999999 do all four quantity boxes
      ' show that value. Otherwise each box shows its own returned figure. Last cost is checked on
      ' its own below.
      If dDispon = 999999999 And dDispNetta = 999999999 Then
        Me.edDispon.Text = "999999999"
        Me.edDispNetta.Text = "999999999"
        Me.edOrdinato.Text = "999999999"
        Me.edImpegnato.Text = "999999999"
      Else
        Me.edDispon.Text = dDispon.ToString
        Me.edDispNetta.Text = dDispNetta.ToString
        Me.edOrdinato.Text = dOrdinato.ToString
        Me.edImpegnato.Text = dImpegnato.ToString
      End If
      If dUltCost = 999999999 Then
        Me.edUltCost.Text = "999999999"
      Else
        Me.edUltCost.Text = dUltCost.ToString
      End If
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overrides Function ResolveField(ByVal strIn As String) As String

    ' Fields starting with # are answered from row 0 of the TESTA table. Any other text is handled
    ' by the base ResolveField.
    If strIn.Substring(0, 1) = "#" Then

      ' *** Decodifica dei campi # all'interno dei documenti word
      Select Case UCase(Mid(strIn, 2))

        ' *** Informazioni sulla tabella Testa-Doc
        Case "TIPORK"
          ' The name after # is compared in upper case, so #numdoc and #NUMDOC both return
          ' et_numdoc.
          Return Me.dsBoll.Tables("TESTA").Rows(0)("et_tipork").ToString
        Case "ANNO"
          Return Me.dsBoll.Tables("TESTA").Rows(0)("et_anno").ToString
        Case "SERIE"
          Return Me.dsBoll.Tables("TESTA").Rows(0)("et_serie").ToString
        Case "NUMDOC"
          Return Me.dsBoll.Tables("TESTA").Rows(0)("et_numdoc").ToString

        Case Else
          ' An unknown name returns a marker text that contains the name as written, in its
          ' original case.
          Return "{Variabile '" & Mid(strIn, 2) & "' sconosciuta}"
      End Select

    Else
      Return MyBase.ResolveField(strIn)
    End If

  End Function

End Class
