' Splits perishable-goods (Art. 62) lines into a second document, and also provides a translated
' label for each one-letter document type code, thin wrappers over the oCldBoll data layer, the
' print parameters for a document, and pre-checks for posting project costs and project invoicing.
' All of these work on the shared header tables dttET and dttETC, the body tables dttEC, dttECTC
' and dttMOVMATR, and state flags held in the class. The split runs only when dsNewDocArt62 has
' already been filled with the lines to move, and it consumes that data set.
' ConsuntivaProgettoImpiantisti calls TestPreConsuntivaProgettoImpiantisti first and goes on only
' if that check passes.
Imports System.Data
Imports initTabProg

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

#Region "Impianti"
#End Region

#Region "CampiPublics"

#Region "Campi di Modifica Impianti"


#End Region


#Region "Art. 62"

    ''' <summary>
    ''' Returns True without doing anything unless splitting is enabled and dsNewDocArt62 holds body
    ''' rows. Otherwise it opens a new document, restores the old header into it, appends the stored
    ''' lines, recomputes totals and payment terms, and saves. Any exception is reported and the
    ''' function returns False.
    ''' </summary>
    Public Overridable Function GeneraDocumentoArticoliDeteriorabili() As Boolean

        ' The copies are taken before NuovoDocumento resets the live header tables, so the
        ' previous header values can be written back into the new document.
        Dim dttEtBk As DataTable = dttET.Copy
        Dim dttEtcBk As DataTable = dttETC.Copy
        Dim lNumdocOld As Integer
        Dim drCorpo As DataRow

        Dim dttAnagra As DataTable


        Try

            If bSpezzaDocArt62Deterior AndAlso dsNewDocArt62 IsNot Nothing AndAlso dsNewDocArt62.Tables("CORPO").Rows.Count > 0 Then
                'SE AVVIENE UNA VENDITA IN LOTTI ED UN SOLO LOTTO È RITORNATO AL FORNITORE, ALLORA NON DEVE ESSERE TOLTO IL DETERIORABILE A TELACCIO
                'GENERATO UN DOCUMENTO CON SOLAMENTE IL DETERIORABILE A TELACCIO, CON IL NUMERO DEL DOC MADRE. UN'ALTRA BOLLA CON IL RESTO
                'IN QUESTO CASO FATTURA A 0

                Dim drwNEW As DataRow = dttEtBk.Rows(0)
                ' Gets the numbering reference for the old document's type, series and year, and
                ' passes it to NuovoDocumento along with the company and layout.
                Dim nFirmaLegami As Integer = LegNuma(CLN__STD.NTSCStr(drwNEW.Item("et_tipork")), CLN__STD.NTSCStr(drwNEW.Item("et_serie")), CLN__STD.NTSCInt(drwNEW.Item("et_anno")))
                NuovoDocumento(CLN__STD.NTSCStr(drwNEW.Item("codditt")), CLN__STD.NTSCStr(drwNEW.Item("et_tipork")), CLN__STD.NTSCInt(drwNEW.Item("et_anno")), CLN__STD.NTSCStr(drwNEW.Item("et_serie")), nFirmaLegami, CLN__STD.NTSCStr(drwNEW.Item("et_modellidoc")))
                ' Read after NuovoDocumento, so this is the number now held in dttET. The copy
                ' loops below keep it, and every appended line is stamped with it.
                lNumdocOld = CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numdoc"))
                ' The column-change handlers are detached so the column-by-column copy does not
                ' fire validation or recalculation for each field. They are attached again right
                ' after the loops.
                RemoveHandler dttET.ColumnChanging, AddressOf BeforeColUpdate_TESTA
                RemoveHandler dttET.ColumnChanged, AddressOf AfterColUpdate_TESTA
                RemoveHandler dttETC.ColumnChanging, AddressOf BeforeColUpdate_TESTAC
                RemoveHandler dttETC.ColumnChanged, AddressOf AfterColUpdate_TESTAC
                'doc nuovo
                For Each col As DataColumn In dttET.Columns
                    ' The document number is skipped so the new document keeps its own number
                    ' rather than taking the backed-up one.
                    If col.ColumnName = "et_numdoc" Then Continue For
                    dttET.Rows(0).Item(col.ColumnName) = dttEtBk.Rows(0).Item(col.ColumnName)
                Next
                For Each col As DataColumn In dttETC.Columns
                    If col.ColumnName = "tm_numdoc" Then Continue For
                    dttETC.Rows(0).Item(col.ColumnName) = dttEtcBk.Rows(0).Item(col.ColumnName)
                Next
                AddHandler dttET.ColumnChanging, AddressOf BeforeColUpdate_TESTA
                AddHandler dttET.ColumnChanged, AddressOf AfterColUpdate_TESTA
                AddHandler dttETC.ColumnChanging, AddressOf BeforeColUpdate_TESTAC
                AddHandler dttETC.ColumnChanged, AddressOf AfterColUpdate_TESTAC

                ' Sets the header discount to the residual amount held in dDeteriorResiduoAbbuono.
                dttET.Rows(0).Item("et_abbuono") = dDeteriorResiduoAbbuono

                dttET.AcceptChanges()
                dttETC.AcceptChanges()

                ' ItemArray copies values by position, so the CORPO table must have the same
                ' column order as dttEC.
                For Each drCorpo In dsNewDocArt62.Tables("CORPO").Rows
                    dttEC.Rows.Add(drCorpo.ItemArray)
                    dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_numdoc") = lNumdocOld
                Next

                dttEC.AcceptChanges()

                ' Matrix lines and serial-number movements are carried over only when the target
                ' tables exist, and each row is renumbered the same way as the body lines.
                If dttECTC IsNot Nothing Then
                    For Each drCorpo In dsNewDocArt62.Tables("CORPOTC").Rows
                        dttECTC.Rows.Add(drCorpo.ItemArray)
                        dttECTC.Rows(dttECTC.Rows.Count - 1).Item("ec_numdoc") = lNumdocOld
                    Next
                    dttECTC.AcceptChanges()
                End If

                If dttMOVMATR IsNot Nothing Then
                    For Each drwMatr As DataRow In dsNewDocArt62.Tables("MOVMATR").Rows
                        dttMOVMATR.Rows.Add(drwMatr.ItemArray)
                        dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1).Item("mma_numdoc") = lNumdocOld
                    Next
                    dttMOVMATR.AcceptChanges()
                End If


                ' The stored lines have now been consumed. The Finally block also clears this
                ' field on every path.
                dsNewDocArt62 = Nothing
                CalcolaTotali()

                'CODICE DEL PAGAMENTO
                dttAnagra = New DataTable

                ' Loads the account's master record into dttAnagra. The next line reads Rows(0),
                ' so it relies on the account being found.
                oCldBoll.ValCodiceDb(CLN__STD.NTSCStr(dttET.Rows(0).Item("et_conto")), strDittaCorrente, "ANAGRA", "N", "", dttAnagra, "", "", "")


                ' A value of 0 in an_codpagadet means no specific payment code, so the code
                ' already in the header stays in place.
                If CLN__STD.NTSCInt(dttAnagra.Rows(0).Item("an_codpagadet")) <> 0 Then
                    dttET.Rows(0).Item("et_codpaga") = CLN__STD.NTSCInt(dttAnagra.Rows(0).Item("an_codpagadet"))
                End If
                ' The flag is reset so that CambiaFormaDiPagamento recomputes the payment terms
                ' for the new document.
                bCodicePagamentoRicalcolato = False
                CambiaFormaDiPagamento(True)

                ' Keeps the number of the document taken from the backup header, as opposed to the
                ' number assigned to this one.
                lDeteriorNumDoc = CLN__STD.NTSCInt(dttEtBk.Rows(0).Item("et_numdoc"))
                bInNuovoDocSilent = True

                ' SalvaDocumento can set this flag when the save fails because of numbering. Only
                ' in that case is the save tried a second time.
                bErroreInSpezzaDocumentoSuNumerazioni = False

                'salvo il doc
                If SalvaDocumento("N") = False Then
                    If Not bErroreInSpezzaDocumentoSuNumerazioni Then Return False
                    'RIPROVO ANCORA UNA VOLTA PER RITORNARE AI VECCHI NUMERI DAI QUALI SI ERA PARTITI
                    Return SalvaDocumento("N")
                End If
                Return True
            End If

            ' No split was requested, so there is nothing to do and the result counts as success.
            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            ' Runs on every exit path, so the silent mode, the pending lines and the
            ' numbering-error flag never outlive this call.
            bInNuovoDocSilent = False
            dsNewDocArt62 = Nothing
            bErroreInSpezzaDocumentoSuNumerazioni = False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Maps a one-character document type code to a translated label, using a fixed text id with an
    ''' Italian default. For example, "B" gives the text for "D.D.T. Emesso". An unlisted code or an
    ''' exception returns "".
    ''' </summary>
    Public Overridable Function DecodificaTipoDocumento(ByVal strTipork As String) As String

        Try
            Select Case strTipork
                Case "A"
                    Return oApp.Tr(Me, 131950588791932387, "Fattura Immediata Emessa")

                Case "B"
                    Return oApp.Tr(Me, 231950588791932387, "D.D.T. Emesso")

                Case "C"
                    Return oApp.Tr(Me, 331950588791932387, "Corrispettivo Emesso")

                Case "E"
                    Return oApp.Tr(Me, 431950588791932387, "Nota di Addebito Emessa")

                Case "F"
                    Return oApp.Tr(Me, 531950588791932387, "Ricevuta Fiscale Emessa")

                Case "I"
                    Return oApp.Tr(Me, 631950588791932387, "Riemissione Ricevuta Fiscale")

                Case "J"
                    Return oApp.Tr(Me, 731950588791932387, "Nota di Accredito Ricevuta")

                Case "L"
                    Return oApp.Tr(Me, 831950588791932387, "Fattura Immediata Ricevuta")

                Case "M"
                    Return oApp.Tr(Me, 931950588791932387, "D.D.T. Ricevuto")
                Case "N"
                    Return oApp.Tr(Me, 111950588791932387, "Nota di Accredito Emessa")
                Case "S"
                    Return oApp.Tr(Me, 121950588791932387, "Fattura/Ricevuta Fiscale Emessa")
                Case "T"
                    Return oApp.Tr(Me, 181950588791932387, "Carico da Produzione")
                Case "W"
                    Return oApp.Tr(Me, 141950588791932387, "Nota di Prelievo")
                ' ")" is a document type code like the letters above.
                Case ")"
                    Return oApp.Tr(Me, 133159402872291337, "Nota di Arrivo")
                Case "Z"
                    Return oApp.Tr(Me, 151950588791932387, "Bolla di Movimentazione Interna")
                Case "K"
                    Return oApp.Tr(Me, 132435263123126663, "Fattura differita ricevuta")
            End Select

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
        Return ""

    End Function


    ''' <summary>
    ''' Like the three wrappers after it, this passes the current company to oCldBoll and returns
    ''' its result. An exception is reported and turned into False.
    ''' </summary>
    Public Overridable Function RitornaContiPDC(ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldBoll.RitornaContiPDC(strDittaCorrente, dttOut)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try
    End Function
    Public Overridable Function RitornaContiDitta(ByVal strTmp As String, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldBoll.RitornaContiDitta(strDittaCorrente, strTmp, dttOut)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    Public Overridable Function RitornaDataTablePerStampaSuReport(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldBoll.RitornaDataTablePerStampaSuReport(strDittaCorrente, strTipork, nAnno, strSerie, lNumdoc, dttOut)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    Public Overridable Function RitornaDataTablePerStampaDaCheckSuReport(ByVal dtrDaCheck As System.Data.DataRow(), ByRef dsStampaDaCheck As System.Data.DataSet) As Boolean
        Try
            Return oCldBoll.RitornaDataTablePerStampaDaCheckSuReport(strDittaCorrente, dtrDaCheck, dsStampaDaCheck)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the print parameters for one document. These are a table of named report variables, a
    ''' selection formula with key placeholders, and the queries supplied by the caller, all packed
    ''' into a CLE__CLDP. Returns Nothing on an exception.
    ''' </summary>
    Public Overridable Function GetOParStampaPDF(ByVal oFormChiamante As Object, ByVal strQueryGetDocUnico As String, ByVal strQueryGetDocMultipli As String, ByVal dttTmp As DataTable, ByVal strLastPrezzoInbolla As String, ByVal strDescr As String, ByVal strTipoDoc As String) As CLE__CLDP
        Dim strQuerySelect As String = ""
        Dim strQuerySelectOrderBy As String = ""
        Dim dttVar As New DataTable
        Dim strNumCliPVR As String = ""
        Try
            dttVar.Columns.Add("name", GetType(String))
            dttVar.Columns.Add("num", GetType(Decimal))
            dttVar.Columns.Add("str", GetType(String))
            dttVar.Columns.Add("data", GetType(DateTime))
            dttVar.Columns.Add("tipork", GetType(String))
            dttVar.Columns.Add("anno", GetType(Integer))
            dttVar.Columns.Add("serie", GetType(String))
            dttVar.Columns.Add("numdoc", GetType(Integer))
            ' With no default values set, each added row carries only the values passed to
            ' Rows.Add.
            dttVar.Columns("name").DefaultValue = Nothing
            dttVar.Columns("num").DefaultValue = Nothing
            dttVar.Columns("str").DefaultValue = Nothing
            dttVar.Columns("data").DefaultValue = Nothing
            dttVar.Columns("tipork").DefaultValue = Nothing
            dttVar.Columns("anno").DefaultValue = Nothing
            dttVar.Columns("serie").DefaultValue = Nothing
            dttVar.Columns("numdoc").DefaultValue = Nothing
            dttVar.AcceptChanges()


            ' Only the first row of dttTmp is read. Its tm_tipork decides which variables are
            ' added.
            With dttTmp.Rows(0)
                If CLN__STD.NTSCStr(.Item("tm_tipork")) = "B" Then
                    ' The PREZZOINBOLLA variable carries the caller's strLastPrezzoInbolla, tagged
                    ' with the document's key.
                    dttVar.Rows.Add("PREZZOINBOLLA", Nothing, strLastPrezzoInbolla, Nothing, CLN__STD.NTSCStr(.Item("tm_tipork")), CLN__STD.NTSCInt(.Item("tm_anno")), CLN__STD.NTSCStr(.Item("tm_serie")), CLN__STD.NTSCInt(.Item("tm_numdoc")))
                End If

                ' Type "A" always gets a NUMCLIPVR variable. It stays empty unless bGestPVR is
                ' set.
                If CLN__STD.NTSCStr(.Item("tm_tipork")) = "A" Then
                    strNumCliPVR = ""
                    If CLN__STD.NTSCStr(.Item("tm_tipork")) = "A" AndAlso bGestPVR Then

                        strNumCliPVR = CStr(oCldBoll.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "NsNumCliPVR", "", " ", ""))
                        ' Left-pads the company setting with zeros to six digits, so "1234"
                        ' becomes "001234". A value already six or more characters long is left as
                        ' it is.
                        For i As Integer = 1 To 6 - Len(strNumCliPVR)
                            strNumCliPVR = "0" & strNumCliPVR
                        Next

                        ' The prefix depends on tm_valuta and the current currency. Valuta 0 with
                        ' EUR gives "03", so "001234" becomes "03001234". A non-zero valuta swaps
                        ' the two prefixes.
                        If CLN__STD.NTSCInt(.Item("tm_valuta")) = 0 Then
                            strNumCliPVR = IIf(oApp.ValutaCorrente = "EUR", "03", "01").ToString & strNumCliPVR
                        Else
                            strNumCliPVR = IIf(oApp.ValutaCorrente = "EUR", "01", "03").ToString & strNumCliPVR
                        End If

                        ' Appends the check digit computed from the prefixed number, giving nine
                        ' characters in the example above.
                        strNumCliPVR = strNumCliPVR & CStr(CLN__STD.calcolaPVRCheck(strNumCliPVR))

                    End If
                    dttVar.Rows.Add("NUMCLIPVR", Nothing, strNumCliPVR, Nothing, Nothing, Nothing, Nothing, Nothing)
                End If
            End With


            ' The report selection formula fixes the company and leaves type, year, number and
            ' series as |…| placeholders. It always excludes rows with mm_stasino 'N'. It also
            ' excludes 'D' for type "B" and keeps only km_rigaid 1 when bUsaKeyMag is set.
            strQuerySelect = "{MOVMAG.codditt} = " & CLN__STD.ConvStrRpt(strDittaCorrente) & " AND {MOVMAG.mm_tipork} = |tipork| AND {MOVMAG.mm_anno} = |anno| AND {MOVMAG.mm_numdoc} = |numero| AND {MOVMAG.mm_serie} = |serie| AND {MOVMAG.mm_stasino} <> 'N'" & _
                             IIf(bUsaKeyMag, " AND {KEYMAG.km_rigaid} = 1", "").ToString & IIf(CLN__STD.NTSCStr(dttTmp.Rows(0).Item("tm_tipork")) = "B", " AND {MOVMAG.mm_stasino} <> 'D'", "").ToString


            ' The order-by parameter is given the same text as the selection formula.
            strQuerySelectOrderBy = strQuerySelect


            Return New CLE__CLDP With {.Ditta = strDittaCorrente, _
                                        .strPar1 = "BSVEBOLL", .strPar2 = strQuerySelect, .strPar3 = strQuerySelectOrderBy, _
                                        .strPar4 = strQueryGetDocMultipli, .strPar5 = strQueryGetDocUnico, _
                                        .strDescr = strDescr, .strTipo = strTipoDoc, .strParam = "Stampa documenti", _
                                        .ctlPar1 = oFormChiamante, _
                                        .ctlPar2 = dttVar, _
                                        .bPar5 = False, .bPar4 = False _
                                        }

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns True only when all three conditions hold. The call must be a delete (bDelete) or an
    ''' edit (bModIMP). The type must not be "T", "W" or ")". The header's reason code must be found
    ''' in TABCAUM with a non-blank tb_flimpiant. Note that the type is read from ds but the reason
    ''' code from dttET.
    ''' </summary>
    Public Overridable Function TestPreConsuntivaProgettoImpiantisti(ByRef ds As DataSet, ByVal bDelete As Boolean) As Boolean

        Dim dttOut As New DataTable

        Try
            If bDelete = False AndAlso bModIMP = False Then Return False 'non è una chiamata diretta e non è una modifica

            Select Case CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipork"))
                Case "T", "W", ")" 'in questi casi non rilevo progetto

                    Return False
                Case Else

            End Select

            ' Looks up the reason code read from dttET. A missing code, or a blank tb_flimpiant,
            ' means no project posting.
            oCldBoll.ValCodiceDb(CLN__STD.NTSCStr(dttET.Rows(0).Item("et_causale")), strDittaCorrente, "TABCAUM", "N", "", dttOut, "", "", "")
            If dttOut.Rows.Count = 0 OrElse String.IsNullOrWhiteSpace(CLN__STD.NTSCStr(dttOut.Rows(0).Item("tb_flimpiant"))) Then
                Return False
            End If


            Return True

        Catch ex As Exception
            ' After an exception is reported, the function ends without a Return and so yields
            ' False.
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
    Public Overridable Function ConsuntivaProgettoImpiantisti(ByRef ds As DataSet) As Boolean

        Try
            ' Runs the check with bDelete False, so posting happens only while bModIMP is set.
            If TestPreConsuntivaProgettoImpiantisti(ds, False) = False Then Return False

            Return oCldBoll.ConsuntivaProgettoImpiantisti(strDittaCorrente, ds)


        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns True only when every condition holds. The call must be a delete or an edit, and the
    ''' document must not be a proforma. It must pass IsDocumentoEmesso and VerificaDocTrasf, and
    ''' its type must not be "T", "W" or ")". A type "Z" document must also pass the checks below.
    ''' Finally, the reason code must exist with a blank tb_flimpiant, the opposite of what the
    ''' posting check requires.
    ''' </summary>
    Public Overridable Function TestPreFatturazioneProgettoImpiantisti(ByRef ds As DataSet, ByVal bDelete As Boolean) As Boolean

        Dim dttOut As New DataTable

        Try
            If bDelete = False AndAlso bModIMP = False Then Return False 'non è una chiamata diretta e non è una modifica'
            ' A proforma document sends an informational message to the caller before declining.
            If CLN__STD.NTSCStr(dttET.Rows(0).Item("et_proforma")) = "S" Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133504804187480410, "Il documento è di tipo 'Proforma', per cui non verranno rilevati i ricavi nel progetto collegati.")))
                Return False
            End If
            'VERIFICO CHE SIA UN DOCUMENTO EMESSO
            If Not (IsDocumentoEmesso(CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")), False) And VerificaDocTrasf(CLN__STD.NTSCInt(dttET.Rows(0).Item("et_magaz2")), CLN__STD.NTSCInt(dttET.Rows(0).Item("et_tipobf")))) Then
                Return False
            End If

            Select Case CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipork"))
                Case "T", "W", ")"

                    Return False

                ' Type "Z" qualifies only when its TABTPBF entry has tb_flresocl "S" and the
                ' FatturaConBollaMovInterna option is enabled.
                Case "Z"
                    oCldBoll.ValCodiceDb(CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipobf")), strDittaCorrente, "TABTPBF", "N", "", dttOut, "", "", "")
                    If CLN__STD.NTSCStr(dttOut.Rows(0).Item("tb_flresocl")) <> "S" Then
                        Return False
                    End If

                    If CBool(oCldBoll.GetSettingBus("BSIMGSPJ", "OPZIONI", ".", "FatturaConBollaMovInterna", "0", ".", "0")) = False Then
                        Return False
                    End If


                Case Else

            End Select

            oCldBoll.ValCodiceDb(CLN__STD.NTSCStr(dttET.Rows(0).Item("et_causale")), strDittaCorrente, "TABCAUM", "N", "", dttOut, "", "", "")
            ' Unlike the posting check, invoicing goes ahead only when tb_flimpiant is blank.
            If dttOut.Rows.Count = 0 OrElse Not String.IsNullOrWhiteSpace(CLN__STD.NTSCStr(dttOut.Rows(0).Item("tb_flimpiant"))) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            ' As in the posting check, an exception is reported and the function falls through to
            ' return False.
            CLN__STD.GestErr(ex, Me, "")
        End Try


    End Function


#End Region

End Class
