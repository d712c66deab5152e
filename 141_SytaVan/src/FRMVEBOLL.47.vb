' Builds a report selection formula for a set of document headers, saves each document line's
' prices, discounts and commissions through a CLEVECOPA entity, and opens the BSMGETTE
' label-printing child for one line or a whole document. All methods read the same state: the
' header row oCleBoll.dttET.Rows(0), the line table oCleBoll.dttEC, tables in dsBoll and several
' form controls. Stampa_NumDocAggiuntivo returns text shaped like the extra numbers that
' Stampa_SelectionFormula appends after each document number. Every method passes exceptions to
' GestErr and returns a fallback value instead of throwing.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

    '
    'Definire come PUBLIC ogni CONTROLLO inserito
    'nella maschera
    '
#End Region

    ''' <summary>
    ''' Builds one bracketed clause per header row and joins them with OR inside a company and
    ''' status filter, e.g. "(... AND {MOVMAG.mm_numdoc} IN [12, 57]) OR (...)". On an exception,
    ''' the partly built string is returned.
    ''' </summary>
    Public Overridable Function Stampa_SelectionFormula(ByVal dttTestate As DataTable, ByVal strNumDocAggiuntivo As String) As String
      Dim strSel As String = ""
      Try
        ' IIf returns Object, hence the ToString; the KEYMAG condition is added only when
        ' bUsaKeyMag is set.
        strSel = "{MOVMAG.codditt} = " & ConvStrRpt(DittaCorrente) & " AND {MOVMAG.mm_stasino} <> 'N'" & _
                 IIf(oCleBoll.bUsaKeyMag, " AND {KEYMAG.km_rigaid} = 1", "").ToString & " AND ("
        For Each dtrT As DataRow In dttTestate.Rows
          strSel = strSel & "({MOVMAG.mm_tipork} = " & ConvStrRpt(NTSCStr(dtrT!tm_tipork)) & _
                   " AND {MOVMAG.mm_anno} = " & NTSCInt(dtrT!tm_anno) & _
                   " AND {MOVMAG.mm_serie} = " & ConvStrRpt(NTSCStr(dtrT!tm_serie)) & _
                   " AND {MOVMAG.mm_numdoc} IN [" & NTSCInt(dtrT!tm_numdoc) & strNumDocAggiuntivo & "]" & _
                   IIf(NTSCStr(dtrT!tm_tipork) = "B", " AND {MOVMAG.mm_stasino} <> 'D'", "").ToString & ") OR"
        Next
        ' Strips the trailing " OR" (three characters) left by the last clause and closes the
        ' parenthesis opened after the company filter.
        strSel = strSel.Remove(strSel.Length - 3) & ")"
      Catch ex As Exception
        CLN__STD.GestErr(ex, Me, "")
      End Try
      Return strSel
    End Function

    Public Overridable Function Stampa_NumDocAggiuntivo() As String
      Try
        ' Returns ", " plus the number only when tsBoll is visible and lDeteriorNumDoc is nonzero,
        ' e.g. ", 57"; otherwise the result is "".
        If tsBoll.Visible AndAlso oCleBoll.lDeteriorNumDoc <> 0 Then Return ", " & oCleBoll.lDeteriorNumDoc
      Catch ex As Exception
        CLN__STD.GestErr(ex, Me, "")
      End Try
      Return ""
    End Function

    ''' <summary>
    ''' Sends one single-row DataTable per eligible document line to CLEVECOPA.Elabora. Returns True
    ''' when done, when the header type is "T" without bTerzista, or when the user declines; returns
    ''' False if the entity cannot be created or initialised, or on an exception.
    ''' </summary>
    Public Overridable Function SalvaCondizioniFinali() As Boolean
      Dim dttCond As New DataTable
      Dim nCodlavo As Integer = 0
      Dim dtrLav As DataRow() = Nothing
      Dim dPrezzo As Decimal = 0
      Dim i As Integer = 0
      Dim bKitEsclusi As Boolean = False
      ' Val of the setting turns any nonzero numeric text into True; "0" or a missing value leaves
      ' D-article lines included.
      Dim bNoSalvaCondArtD As Boolean = Val(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "No_Salva_Cond_Art_D", "0", "".PadLeft(0), "0")) <> 0
      Dim oCleCopa As CLEVECOPA = Nothing
      Try
        If oCleBoll.dttET.Rows(0)!et_tipork.ToString = "T" And Not oCleBoll.bTerzista Then Return True

        Dim strErr As String = ""
        Dim oTmp As Object = Nothing
        ' The entity is loaded by name from the server and net directories; on failure the error
        ' text is shown and nothing is saved.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVECOPA", oTmp, strErr, False, "", "") Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128776114517034000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
          Return False
        End If
        oCleCopa = CType(oTmp, CLEVECOPA)
        ' The handler is detached in the Finally block, so every exit after this line, early
        ' Return included, unhooks it.
        AddHandler oCleCopa.RemoteEvent, AddressOf GestisciEventiEntity
        If Not oCleCopa.Init(oApp, oScript, oMenu.oCleComm, "", False, "", "") Then Return False

        ' This outer setting is keyed by the document type chosen in cbTipoDoc, while the inner
        ' checks use et_tipork from the header row.
        If oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "Conf_salv_cond_part", "S", cbTipoDoc.SelectedValue, "S").ToUpper() = "S" Then
          ' Every row's article is tested. When all of them are "D" and
          ' No_Salva_Cond_Art_D is set, the method returns True and saves nothing.
          If bNoSalvaCondArtD AndAlso TutteRigheArtD() Then Return True
          ' The confirmation is asked only when SalvaCondizioniFinali is "-1" for this type and
          ' Conf_salv_cond_part is also "S"; answering No returns True, as if saving had
          ' succeeded.
          If oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "SalvaCondizioniFinali", "0", NTSCStr(oCleBoll.dttET.Rows(0)!et_tipork), "0") = "-1" AndAlso _
             oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "Conf_salv_cond_part", "S", NTSCStr(oCleBoll.dttET.Rows(0)!et_tipork), "S").ToUpper() = "S" Then
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128673206501093750, "Procedere con il salvataggio delle condizioni particolari" & vbCrLf & "(prezzi, sconti, provvigioni)" & vbCrLf & "su tutte le righe del documento?")) = DialogResult.No Then Return True
          End If
        End If

        ' The column names and types form the row layout passed to CLEVECOPA.InitEx.
        dttCond.Columns.Add("conto", GetType(Integer))
        dttCond.Columns.Add("coddest", GetType(Integer))
        dttCond.Columns.Add("valuta", GetType(Integer))
        dttCond.Columns.Add("agente", GetType(Integer))
        dttCond.Columns.Add("agente2", GetType(Integer))
        dttCond.Columns.Add("agente3", GetType(Integer))
        dttCond.Columns.Add("agente4", GetType(Integer))
        dttCond.Columns.Add("agente5", GetType(Integer))
        dttCond.Columns.Add("datdoc", GetType(String))
        dttCond.Columns.Add("codart", GetType(String))
        dttCond.Columns.Add("fase", GetType(Integer))
        dttCond.Columns.Add("quant", GetType(Decimal))
        dttCond.Columns.Add("prezzo", GetType(Decimal))
        dttCond.Columns.Add("prezvalc", GetType(Decimal))
        dttCond.Columns.Add("prznet", GetType(String))
        dttCond.Columns.Add("perqta", GetType(Integer))
        dttCond.Columns.Add("ump", GetType(String))
        dttCond.Columns.Add("scont1", GetType(Decimal))
        dttCond.Columns.Add("scont2", GetType(Decimal))
        dttCond.Columns.Add("scont3", GetType(Decimal))
        dttCond.Columns.Add("scont4", GetType(Decimal))
        dttCond.Columns.Add("scont5", GetType(Decimal))
        dttCond.Columns.Add("scont6", GetType(Decimal))
        dttCond.Columns.Add("provv", GetType(Decimal))
        dttCond.Columns.Add("provv2", GetType(Decimal))
        dttCond.Columns.Add("provv3", GetType(Decimal))
        dttCond.Columns.Add("provv4", GetType(Decimal))
        dttCond.Columns.Add("provv5", GetType(Decimal))
        dttCond.Columns.Add("provvval", GetType(String))
        dttCond.Columns.Add("provv2val", GetType(String))
        dttCond.Columns.Add("provv3val", GetType(String))
        dttCond.Columns.Add("provv4val", GetType(String))
        dttCond.Columns.Add("provv5val", GetType(String))
        dttCond.Columns.Add("codlavo", GetType(Integer))
        dttCond.Columns.Add("codtpro", GetType(Integer))
        dttCond.Columns.Add("stasino", GetType(String))
        dttCond.Columns.Add("tipork", GetType(String))

        For i = 0 To oCleBoll.dttEC.Rows.Count - 1
          ' Lines with article "D" are skipped only when No_Salva_Cond_Art_D is on.
          If bNoSalvaCondArtD AndAlso NTSCStr(oCleBoll.dttEC.Rows(i)!ec_codart).ToUpper() = "D" Then Continue For
          ' Kit lines flagged "A" or "T" are skipped but remembered so the user is told once after
          ' the loop.
          If NTSCStr(oCleBoll.dttEC.Rows(i)!ec_flkit).Trim() = "A" Or NTSCStr(oCleBoll.dttEC.Rows(i)!ec_flkit).Trim() = "T" Then
            bKitEsclusi = True
            Continue For
          End If

          ' Clearing and accepting changes on every pass keeps exactly one row in dttCond, so
          ' Rows(0) below is always the current line.
          dttCond.Clear()
          dttCond.AcceptChanges()

          If oCleBoll.dttET.Rows(0)!et_tipork.ToString = "T" Then
            nCodlavo = 0
            ' For "T" documents the work code comes from the first LAVCENT row for this line,
            ' ordered by lce_riga then lce_rigaa; with no match it stays 0.
            dtrLav = dsBoll.Tables("LAVCENT").Select("lce_riga = " & oCleBoll.dttEC.Rows(i)!ec_riga.ToString, "lce_riga, lce_rigaa")
            If dtrLav.Length > 0 Then nCodlavo = NTSCInt(dtrLav(0)!lce_codlavo)
          End If

          ' When ckEt_scorpo is checked, the VAT-inclusive price ec_preziva is saved instead of
          ' ec_prezzo.
          If ckEt_scorpo.Checked Then
            dPrezzo = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_preziva)
          Else
            dPrezzo = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_prezzo)
          End If

          dttCond.Rows.Add(dttCond.NewRow)
          With dttCond.Rows(0)
            !conto = NTSCInt(edEt_conto.Text)
            !coddest = NTSCInt(edEt_coddest.Text)
            !valuta = NTSCInt(edEt_valuta.Text)
            !datdoc = NTSCDate(edet_datdoc.Text).ToShortDateString
            !codart = NTSCStr(oCleBoll.dttEC.Rows(i)!ec_codart)
            !fase = NTSCInt(oCleBoll.dttEC.Rows(i)!ec_fase)
            ' With ec_umprz "S", the unit and quantity come from ec_unmis and ec_colli instead of
            ' ec_ump and ec_quant.
            If NTSCStr(oCleBoll.dttEC.Rows(i)!ec_umprz).Trim() = "S" Then
              !ump = NTSCStr(oCleBoll.dttEC.Rows(i)!ec_unmis)
              !quant = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_colli)
            Else
              !ump = NTSCStr(oCleBoll.dttEC.Rows(i)!ec_ump)
              !quant = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_quant)
            End If
            !prezzo = dPrezzo
            !prezvalc = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_prezvalc)
            !prznet = NTSCStr(oCleBoll.dttEC.Rows(i)!ec_flprznet)
            !perqta = NTSCInt(oCleBoll.dttEC.Rows(i)!ec_perqta)
            !scont1 = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_scont1)
            !scont2 = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_scont2)
            !scont3 = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_scont3)
            !scont4 = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_scont4)
            !scont5 = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_scont5)
            !scont6 = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_scont6)
            !agente = NTSCInt(oCleBoll.dttEC.Rows(i)!ec_codagen)
            !agente2 = NTSCInt(oCleBoll.dttEC.Rows(i)!ec_codagen2)
            !agente3 = NTSCInt(oCleBoll.dttEC.Rows(i)!ec_codagen3)
            !agente4 = NTSCInt(oCleBoll.dttEC.Rows(i)!ec_codagen4)
            !agente5 = NTSCInt(oCleBoll.dttEC.Rows(i)!ec_codagen5)
            !provvval = oCleBoll.dttEC.Rows(i)!ec_flprov1val
            !provv = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_provv)
            !provv2val = oCleBoll.dttEC.Rows(i)!ec_flprov2val
            !provv2 = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_provv2)
            !provv3val = oCleBoll.dttEC.Rows(i)!ec_flprov3val
            !provv3 = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_provv3)
            !provv4val = oCleBoll.dttEC.Rows(i)!ec_flprov4val
            !provv4 = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_provv4)
            !provv5val = oCleBoll.dttEC.Rows(i)!ec_flprov5val
            !provv5 = NTSCDec(oCleBoll.dttEC.Rows(i)!ec_provv5)
            !codlavo = nCodlavo
            !codtpro = NTSCInt(oCleBoll.dttEC.Rows(i)!ec_codtpro)
            !stasino = NTSCStr(oCleBoll.dttEC.Rows(i)!ec_stasino)
            !tipork = NTSCStr(oCleBoll.dttEC.Rows(i)!ec_tipork)
          End With
          dttCond.AcceptChanges()

          ' The entity is reloaded for each line, then given the header's stab code;
          ' nNoMsgConfermaAggCond = 1 is set before Elabora on every pass.
          oCleCopa.InitEx(dttCond)
          oCleCopa.dtoGestStab.nCodStab = oCleBoll.dtoGestStab.nCodStab
          oCleCopa.nNoMsgConfermaAggCond = 1
          oCleCopa.Elabora()
        Next

        If bKitEsclusi Then
          oApp.MsgBoxInfo(oApp.Tr(Me, 131326575151889683, "Le righe kit fittizie sono state escluse dal salvataggio delle condizioni particolari"))
        End If

        Return True
      Catch ex As Exception
        CLN__STD.GestErr(ex, Me, "")
      Finally
        If Not oCleCopa Is Nothing Then RemoveHandler oCleCopa.RemoteEvent, AddressOf GestisciEventiEntity
      End Try
      Return False
    End Function

    ''' <summary>
    ''' Returns False at the first line whose article, uppercased, is not "D"; an empty line table
    ''' returns True.
    ''' </summary>
    Private Function TutteRigheArtD() As Boolean
      For Each dtrT As DataRow In oCleBoll.dttEC.Rows
        If NTSCStr(dtrT!ec_codart).ToUpper() <> "D" Then Return False
      Next
      Return True
    End Function

    ''' <summary>
    ''' With nCome = 0, prints labels for the grid's current line, using the size grid when the
    ''' article has one; any other value prints labels for the whole document. A missing current row
    ''' or a blank article does nothing and still returns True.
    ''' </summary>
    Public Overridable Function ApriEtichette(ByVal nCome As Integer) As Boolean
      Dim strNumdoc As String = ""
      Dim strCodart As String = ""
      Dim strQuant As String = ""
      Dim strParam As String = ""
      Dim dttArtico As New DataTable
      Dim bTaglie As Boolean
      Dim i As Integer
      Dim dttTagl As New DataTable
      Dim dtrCorpoTc As DataRow()
      Dim oPar As New CLE__CLDP
      Try
        If nCome = 0 Then
          If Not grvRighe.NTSGetCurrentDataRow() Is Nothing Then
            strCodart = grvRighe.NTSGetCurrentDataRow()!ec_codart.ToString
            oPar.nCodTipoRicl = NTSCInt(grvRighe.NTSGetCurrentDataRow()!ec_lotto)
            ' oPar carries the line's ec_lotto in nCodTipoRicl and is passed to both single-line
            ' label calls.
            oPar.bPar5 = True
            If strCodart.Trim() <> "" Then
              ' Forces the code to exactly CodartMaxLen characters: with a length of 5, "AB"
              ' becomes "AB   " and "ABCDEFG" becomes "ABCDE".
              strCodart = strCodart.PadRight(CodartMaxLen).Substring(0, CodartMaxLen)

              If oMenu.ValCodiceDb(strCodart, DittaCorrente, "ARTICO", "S", "", dttArtico, "", "", "") Then
                If NTSCInt(dttArtico.Rows(0)!ar_codtagl) <> 0 Then
                  ' bTaglie becomes True only when the article has a nonzero ar_codtagl and that
                  ' code is found in TABTAGL, which leaves its row in dttTagl.
                  If oMenu.ValCodiceDb(NTSCStr(dttArtico.Rows(0)!ar_codtagl), DittaCorrente, "TABTAGL", "N", "", dttTagl, "", "", "") Then bTaglie = True
                End If
              End If

              If bTaglie Then
                ' Finds the CORPOTC row with the same company, type, year, series, number and line
                ' as the current grid row; its per-size quantities are read below.
                dtrCorpoTc = dsBoll.Tables("CORPOTC").Select("codditt = " & CStrSQL(DittaCorrente) & _
                             " AND ec_tipork = " & CStrSQL(grvRighe.NTSGetCurrentDataRow()!ec_tipork) & _
                             " AND ec_anno = " & NTSCStr(grvRighe.NTSGetCurrentDataRow()!ec_anno) & _
                             " AND ec_serie = " & CStrSQL(grvRighe.NTSGetCurrentDataRow()!ec_serie) & _
                             " AND ec_numdoc = " & NTSCStr(grvRighe.NTSGetCurrentDataRow()!ec_numdoc) & _
                             " AND ec_riga = " & NTSCStr(grvRighe.NTSGetCurrentDataRow()!ec_riga))
                strParam = "ATC;" & strCodart & ";"
                For i = 1 To 24
                  ' Size fields use two-digit suffixes: i = 3 reads tb_dest03 and ec_quant03, i =
                  ' 12 reads tb_dest12 and ec_quant12, giving
                  ' "ATC;code;dest01;qty01;...;dest24;qty24;".
                  strParam = strParam & NTSCStr(dttTagl.Rows(0)("tb_dest" & NTSCStr(IIf(i < 10, "0" & i, i)))) & ";"
                  strParam = strParam & NTSCStr(dtrCorpoTc(0)("ec_quant" & NTSCStr(IIf(i < 10, "0" & i, i)))) & ";"
                Next
                oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, 130414428662140856, "Stampa etichette articoli"), DittaCorrente, "", "", oPar, strParam, True, True)
              Else
                ' The absolute value is used, so a negative quantity of -5 prints 5 labels; a
                ' quantity of 0 opens nothing.
                Dim nQuant As Integer = Math.Abs(NTSCInt(grvRighe.NTSGetCurrentDataRow()!ec_quant))
                If nQuant > 0 Then
                  ' Right-aligns the number in nine characters, e.g. 5 becomes "        5"; a
                  ' ten-digit value keeps only its last nine digits.
                  strQuant = nQuant.ToString.PadLeft(9)
                  strQuant = Microsoft.VisualBasic.Right(strQuant, 9)
                  strParam = "ART;" & strCodart & ";" & strQuant & ";"
                  oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, 128776118486324000, "Stampa etichette articoli"), DittaCorrente, "", "", oPar, strParam, True, True)
                End If
              End If
            End If
          End If
        Else
          ' The document number gets the same nine-character, space-padded form used for
          ' single-line quantities.
          strNumdoc = NTSCInt(oCleBoll.dttET.Rows(0)!et_numdoc).ToString.PadLeft(9)
          strNumdoc = Microsoft.VisualBasic.Right(strNumdoc, 9)
          strParam = "DOC;" & oCleBoll.dttET.Rows(0)!et_tipork.ToString & ";" & _
                     NTSCInt(oCleBoll.dttET.Rows(0)!et_anno).ToString & ";" & _
                     oCleBoll.dttET.Rows(0)!et_serie.ToString & ";" & strNumdoc & ";        0;"
          ' This whole-document call passes Nothing where the single-line calls pass oPar.
          oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, 128776118503328000, "Stampa etichette articoli"), DittaCorrente, "", "", Nothing, strParam, True, True)
        End If
        Return True
      Catch ex As Exception
        CLN__STD.GestErr(ex, Me, "")
        Return False
      End Try
    End Function

    ''' <summary>
    ''' Builds the same kind of "DOC;" parameter as the document branch of ApriEtichette for the
    ''' current header; oPar names the caller BNVEBOLL, sets bFlag1, and sets bPar1 only when
    ''' nDestin is nonzero.
    ''' </summary>
    Public Overridable Function ApriEtichetteAutomatica(ByVal nDestin As Integer) As Boolean
      Dim strParam As String = ""
      Dim oPar As New CLE__CLDP
      Try
        With oPar
          .strNomProg = "BNVEBOLL"
          .bFlag1 = True
          .bPar1 = nDestin <> 0
        End With
        With oCleBoll.dttET.Rows(0)
          ' Here the number is zero-padded: 42 becomes "00000000042" and then "000000042" after
          ' keeping the last nine characters; "".PadLeft(8) & "0;" gives the same "        0;"
          ' tail as ApriEtichette.
          strParam = "DOC;" & NTSCStr(!et_tipork) & ";" & NTSCStr(!et_anno) & ";" & NTSCStr(!et_serie) & ";" & _
                     Microsoft.VisualBasic.Right("".PadLeft(8, "0"c) & NTSCStr(!et_numdoc), 9) & ";" & "".PadLeft(8) & "0;"
        End With
        oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, 132767063022563054, "Stampa etichette articoli"), DittaCorrente, "", "", oPar, strParam, True, True)
        Return True
      Catch ex As Exception
        CLN__STD.GestErr(ex, Me, "")
        Return False
      Finally
        oPar = Nothing
      End Try
    End Function

End Class
