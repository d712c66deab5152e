' Imports one line from a customer commitment or order into the open document, and checks goods
' that spoil quickly ("deteriorabile") in an issued document. ScriviRigaNotaDaImpCli converts the
' quantity still to be assigned into packs and appends a body line to dttEC. It copies the source
' fields onto that line and links it back to the source order, then runs an overridable hook and
' RecordSalva; if either fails, the new line is removed. SpezzaDocArt62 totals line values by the
' article's perishable flag when the payment is not cash. For a new document that mixes both
' kinds, it can move the perishable lines and their linked CORPOTC and MOVMATR rows into
' dsNewDocArt62, then recalculate totals, payment and discount. User questions go out through
' ThrowRemoteEvent, and the answer is read from RetValue.
Imports System.Data.OleDb
Imports System.Xml.XPath
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.Utils
Imports System.Linq
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.Data.Filtering

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Returns True only when the line was added and RecordSalva accepted it. A conversion failure
    ''' returns False before any line exists. An exception goes to GestErr and the function then
    ''' returns its default False.
    ''' </summary>
    Public Overridable Function ScriviRigaNotaDaImpCli(ByVal dtrMo As DataRow, ByVal dtrGnno As DataRow) As Boolean
        Dim l_dQuantTest As Decimal = 0
        Dim l_dColliTest As Decimal = 0
        Dim l_sMsgWarning As String = ""
        Dim oArg As NTSEventArgs
        Dim l_nRigheIniz As Integer = Integer.MaxValue
        Try
            With dtrMo

                ' The quantity on the new line is the source row's quantity still to be assigned
                ' (xxo_qtadaass), not its original quantity.
                l_dQuantTest = NTSCDec(dtrMo.Item("xxo_qtadaass"))

                ' Converts that quantity from the source line's units into the pack count that is
                ' later written to ec_colli. Any warning is collected in l_sMsgWarning.
                If Not oCleComm.ConvQuantUM(Me.strDittaCorrente, dtrMo.Item("ec_codart").ToString, _
                                        dtrMo.Item("ec_ump").ToString, l_dQuantTest, _
                                        NTSCDec(dtrMo.Item("ec_misura1")), NTSCDec(dtrMo.Item("ec_misura2")), NTSCDec(dtrMo.Item("ec_misura3")), _
                                        dtrMo.Item("ec_unmis").ToString, l_dColliTest, l_sMsgWarning, _
                                        Me.NDecSuQtaDaUnMis(Me.strDittaCorrente, dtrMo.Item("ec_unmis").ToString)) Then
                    ' On failure the warning, if any, is shown and nothing is added to dttEC.
                    If l_sMsgWarning <> "" Then
                        oArg = New NTSEventArgs("", l_sMsgWarning)
                        ThrowRemoteEvent(oArg)
                    End If
                    Return False
                Else
                    ' A warning from a successful conversion is only shown, and the import goes
                    ' on.
                    If l_sMsgWarning <> "" Then
                        oArg = New NTSEventArgs("", l_sMsgWarning)
                        ThrowRemoteEvent(oArg)
                    End If
                End If

                'Collega materie alla riga
                bInImportRigheOrd = True
                ' Row count before the append. The Catch block compares against it to decide
                ' whether the appended line must be removed.
                l_nRigheIniz = dttEC.Rows.Count
                ' The new line is appended at the end of dttEC. Every later step addresses it as
                ' the last row, so nothing may add rows in between.
                Me.AggiungiRigaCorpo(False, NTSCStr((dtrMo.Item("ec_codart"))), NTSCInt((dtrMo.Item("ec_fase"))), , , NTSCInt((dtrMo.Item("ec_magaz"))))

                With dttEC.Rows(dttEC.Rows.Count - 1)
                    .Item("ec_descr") = dtrMo.Item("ec_descr")
                    .Item("ec_desint") = dtrMo.Item("ec_desint")
                    .Item("ec_controp") = dtrMo.Item("ec_controp")
                    .Item("ec_contocontr") = dtrMo.Item("ec_contocontr")
                    .Item("ec_codiva") = dtrMo.Item("ec_codiva")
                    .Item("ec_note") = dtrMo.Item("ec_note")
                    .Item("ec_stasino") = dtrMo.Item("ec_stasino")
                    .Item("ec_flkit") = dtrMo.Item("ec_flkit")
                    .Item("ec_ktriga") = NTSCInt(IIf((dtrMo.Item("ec_flkit").ToString = "A" Or dtrMo.Item("ec_flkit").ToString = "S"), dtrMo.Item("ec_riga"), dtrMo.Item("ec_ktriga")))

                    'lascio il collegamento tra impegni a ordini e righe di documenti?
                    .Item("ec_codtpro") = dtrMo.Item("ec_codtpro")

                    .Item("ec_commen") = dtrMo.Item("ec_commen")
                    .Item("ec_codcfam") = NTSCStr(dtrMo.Item("ec_codcfam"))
                    .Item("ec_commeca") = dtrMo.Item("ec_commeca")
                    .Item("ec_commeca2") = dtrMo.Item("ec_commeca2")
                    .Item("ec_subcommeca") = dtrMo.Item("ec_subcommeca")
                    .Item("ec_subcommeca2") = dtrMo.Item("ec_subcommeca2")
                    .Item("ec_codcena") = dtrMo.Item("ec_codcena")      'serve per la GLB quando posso spezzare la riga
                    .Item("ec_coddivi") = dtrMo.Item("ec_coddivi")
                    .Item("ec_lotto") = dtrMo.Item("ec_lotto")
                    .Item("ec_codclie") = dtrMo.Item("ec_codclie")
                    .Item("ec_flforf") = dtrMo.Item("ec_flforf")
                    .Item("ec_matric") = dtrMo.Item("ec_matric")

                    .Item("ec_verdb") = dtrMo.Item("ec_verdb")
                    .Item("ec_qtap") = dtrMo.Item("ec_qtap")

                    .Item("ec_przp") = dtrMo.Item("ec_przp")
                    .Item("ec_przpval") = dtrMo.Item("ec_przpval")
                    .Item("ec_przpiva") = dtrMo.Item("ec_przpiva")

                    .Item("ec_codlavo") = dtrMo.Item("ec_codlavo")
                    .Item("ec_ubicaz") = dtrMo.Item("ec_ubicaz")
                    .Item("ec_ubicaz2") = dtrMo.Item("ec_ubicaz2")
                    .Item("ec_datini") = dtrMo.Item("ec_datini")
                    .Item("ec_datfin") = dtrMo.Item("ec_datfin")
                    .Item("ec_misura1") = NTSCDec(dtrMo.Item("ec_misura1"))
                    .Item("ec_misura2") = NTSCDec(dtrMo.Item("ec_misura2"))
                    .Item("ec_misura3") = NTSCDec(dtrMo.Item("ec_misura3"))
                    .Item("ec_unmis") = NTSCStr(dtrMo.Item("ec_unmis"))

                    ' Packs come from the conversion above and the quantity from xxo_qtadaass, so
                    ' the line carries only what is still open on the source.
                    .Item("ec_colli") = l_dColliTest
                    .Item("ec_quant") = l_dQuantTest
                    .Item("ec_unmis") = dtrMo.Item("ec_unmis")

                    ' When fRicalcPrez is set, the price fields keep the values the new line
                    ' already holds instead of the source's. The discount and commission blocks
                    ' below follow the same rule with fRicalcScon and fRicalcProv.
                    If Not fRicalcPrez Then
                        .Item("ec_flprznet") = dtrMo.Item("ec_flprznet")
                        .Item("ec_umprz") = dtrMo.Item("ec_umprz")
                        .Item("ec_prezivav") = NTSCDec(dtrMo.Item("ec_prezivav"))
                        .Item("ec_preziva") = NTSCDec(dtrMo.Item("ec_preziva"))
                        .Item("ec_prezvalc") = NTSCDec(dtrMo.Item("ec_prezvalc"))
                        .Item("ec_prezzo") = NTSCDec(dtrMo.Item("ec_prezzo"))
                        'Modificato 28/02/2011: Il prezzo lordo deve essere copiato da quello del documento di importazione.
                        .Item("ec_prelist") = NTSCDec(dtrMo.Item("ec_prelist"))
                        .Item("ec_umprz") = dtrMo.Item("ec_umprz")
                    End If
                    If Not fRicalcScon Then
                        .Item("ec_scont1") = NTSCDec(dtrMo.Item("ec_scont1"))
                        .Item("ec_scont2") = NTSCDec(dtrMo.Item("ec_scont2"))
                        .Item("ec_scont3") = NTSCDec(dtrMo.Item("ec_scont3"))
                        .Item("ec_scont4") = NTSCDec(dtrMo.Item("ec_scont4"))
                        .Item("ec_scont5") = NTSCDec(dtrMo.Item("ec_scont5"))
                        .Item("ec_scont6") = NTSCDec(dtrMo.Item("ec_scont6"))
                        .Item("ec_scontp") = NTSCDec(dtrMo.Item("ec_scontp"))
                    End If
                    If Not fRicalcProv Then
                        .Item("ec_codagen") = dtrMo.Item("ec_codagen")
                        .Item("ec_codagen2") = dtrMo.Item("ec_codagen2")
                        .Item("ec_codagen3") = dtrMo.Item("ec_codagen3")
                        .Item("ec_codagen4") = dtrMo.Item("ec_codagen4")
                        .Item("ec_codagen5") = dtrMo.Item("ec_codagen5")
                        .Item("ec_flprov1val") = dtrMo.Item("ec_flprov1val")
                        .Item("ec_flprov2val") = dtrMo.Item("ec_flprov2val")
                        .Item("ec_flprov3val") = dtrMo.Item("ec_flprov3val")
                        .Item("ec_flprov4val") = dtrMo.Item("ec_flprov4val")
                        .Item("ec_flprov5val") = dtrMo.Item("ec_flprov5val")
                        .Item("ec_provv") = dtrMo.Item("ec_provv")
                        .Item("ec_provv2") = dtrMo.Item("ec_provv2")
                        .Item("ec_provv3") = dtrMo.Item("ec_provv3")
                        .Item("ec_provv4") = dtrMo.Item("ec_provv4")
                        .Item("ec_provv5") = dtrMo.Item("ec_provv5")
                        .Item("ec_ricimp") = dtrMo.Item("ec_ricimp")
                    End If

                    .Item("ec_flkit") = dtrMo.Item("ec_flkit")
                    .Item("ec_ktriga") = dtrMo.Item("ec_ktriga")

                    ' Links the line to the source order: type, year, series and number come from
                    ' the order header row dtrGnno, and the line number comes from the source
                    ' line.
                    .Item("ec_ortipo") = dtrGnno.Item("tipork")
                    .Item("ec_oranno") = dtrGnno.Item("anno")
                    .Item("ec_orserie") = dtrGnno.Item("serie")
                    .Item("ec_ornum") = dtrGnno.Item("numord")
                    .Item("ec_orriga") = dtrMo.Item("ec_riga")
                    ' The source's assign-and-close flag becomes the line's ec_salcon.
                    .Item("ec_salcon") = dtrMo.Item("xxo_flevasass")

                    ' Runs the customisation hook first and RecordSalva only if it passes. On
                    ' either refusal, the just-appended line is deleted so that dttEC is left as
                    ' before.
                    If ScriviRigaNotaDaImpCli_Pers(dttEC.Rows(dttEC.Rows.Count - 1), dtrMo) = False Then
                        Me.dttEC.Rows(Me.dttEC.Rows.Count - 1).Delete()
                        Return False
                    ElseIf Me.RecordSalva(dttEC.Rows.Count - 1) = False Then
                        Me.dttEC.Rows(Me.dttEC.Rows.Count - 1).Delete()
                        Return False
                    End If

                End With
            End With
            Return True
        Catch ex As Exception
            If dttEC.Rows.Count > l_nRigheIniz Then dttEC.Rows(dttEC.Rows.Count - 1).Delete()
            GestErr(ex, Me)
        Finally
            ' The import flag is cleared on every exit path, including the early returns.
            bInImportRigheOrd = False
        End Try

    End Function

    ''' <summary>
    ''' Extension point called with the new line and the source line before saving. Returning False
    ''' cancels the import of that line, and the default accepts it.
    ''' </summary>
    Public Overridable Function ScriviRigaNotaDaImpCli_Pers(ByRef dtrNew As DataRow, ByRef dtrOld As DataRow) As Boolean

        Try
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Return value depends on the case. Skipped checks return True for an existing document and
    ''' False for a new one. An existing mixed document returns whether the user chose to proceed. A
    ''' new mixed document returns True only after the split data is prepared, and False if the user
    ''' refuses.
    ''' </summary>
    Public Overridable Function SpezzaDocArt62() As Boolean

        Dim dttArtico As New DataTable
        Dim dImpDeteriorabile As Decimal = 0
        Dim dImpDeteriorabileProd As Decimal = 0
        Dim dImpNonDeteriorabilePers As Decimal = 0
        Dim sMsg As String = ""
        Dim sTrovaPaga As String = ""
        Dim sDeteriorabile As String
        Dim drEc As DataRow

        Try
            'Gestione art.62
            'Verifica che ci siano prodotti Deteriorabili
            If BORDINI OrElse bDocEmesso = False Then Return bNew = False

            ' Either payment code of type cash skips the check.
            If VerificaCodicePagamentoContanti(NTSCInt(dttET.Rows(0).Item("et_codpaga"))) = True Then Return bNew = False
            If VerificaCodicePagamentoContanti(NTSCInt(dttET.Rows(0).Item("et_codpaga2"))) = True Then Return bNew = False

            Dim dttAnagra As New DataTable
            ' Loads the customer record. Row 0 is read below, so the lookup is expected to return
            ' one row.
            Me.oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0).Item("et_conto")), strDittaCorrente, "ANAGRA", "N", sMsg, dttAnagra)

            'Se il cliente non ha un codice pagamento detteriorabile impostato lo skippa
            If NTSCInt(dttET.Rows(0).Item("et_codpaga")) = NTSCInt(dttAnagra.Rows(0).Item("an_codpagadet")) Then Return bNew = False
            ' A customer with no perishable payment code (0) is not checked.
            If NTSCInt(dttAnagra.Rows(0).Item("an_codpagadet")) = 0 Then Return bNew = False

            ' Classifies each line by its article's ar_deterior flag. "S" adds to
            ' dImpDeteriorabileProd, "N" adds to dImpDeteriorabile, and any other value adds to
            ' dImpNonDeteriorabilePers, which is not used further.
            For Each drEc In Me.dttEC.Rows
                ' An article that cannot be found stops the whole check with False.
                If Me.oCldBoll.ValCodiceDb(NTSCStr(drEc.Item("ec_codart")), strDittaCorrente, "ARTICO", "S", sMsg, dttArtico) = False Then Return False
                sDeteriorabile = NTSCStr(dttArtico.Rows(0).Item("ar_deterior"))


                Select Case sDeteriorabile
                    Case "S" 'Calcolo imponibile deteriorabile
                        dImpDeteriorabileProd = dImpDeteriorabileProd + NTSCDec(drEc.Item("ec_valore"))

                    Case "N" 'Calcolo imponibile Merce non deteriorabile
                        dImpDeteriorabile = dImpDeteriorabile + NTSCDec(drEc.Item("ec_valore"))


                    Case Else
                        dImpNonDeteriorabilePers = dImpNonDeteriorabilePers + NTSCDec(drEc.Item("ec_valore"))
                End Select
            Next


            ' If either total is zero the goods are not mixed. For example, lines worth 100 with
            ' "S" and none with "N" give 100 and 0, so only the payment code question below
            ' applies.
            If dImpDeteriorabileProd = 0 OrElse dImpDeteriorabile = 0 Then
                If dImpDeteriorabileProd <> 0 And dImpDeteriorabile = 0 Then

                    'se il codice pagamento della testata e' già quello di tipo deteriorabile è ok
                    If NTSCInt(dttET.Rows(0).Item("et_codpaga")) = NTSCInt(dttAnagra.Rows(0).Item("an_codpagadet")) Then
                    Else
                        'se è definito e non è quello di tipo deteriorabile, lo cambio
                        If NTSCInt(dttAnagra.Rows(0).Item("an_codpagadet")) <> 0 Then
                            ' Fetches the payment description into sTrovaPaga so that the question
                            ' can show code and description.
                            oCldBoll.ValCodiceDb(NTSCInt(dttAnagra.Rows(0).Item("an_codpagadet")).ToString, strDittaCorrente, "TABPAGA", "N", sTrovaPaga, Nothing)
                            Dim oArg3 As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132116447513904014, "Attenzione!" & vbCrLf & _
                            "Questo documento contiene prodotti alimentari deteriorabili," & vbCrLf & _
                            "ma il codice pagamento impostato non è di tipo 'contanti'" & vbCrLf & _
                            "e non è tra quelli definiti da usare per prodotti deteriorabili nell'anagrafica del cliente." & vbCrLf & _
                            "Sostituire il cod. pagamento attuale col codice: '|" & CStr(NTSCInt(dttAnagra.Rows(0).Item("an_codpagadet"))) & " - " & sTrovaPaga & "|'?"))
                            ThrowRemoteEvent(oArg3)
                            ' Only an explicit YES replaces the header payment code.
                            If oArg3.RetValue = "YES" Then
                                dttET.Rows(0).Item("et_codpaga") = NTSCInt(dttAnagra.Rows(0).Item("an_codpagadet"))
                            End If
                        End If
                    End If

                End If
                Return bNew = False
            End If

            ' A new document can be split. An existing one is only asked whether to continue and
            ' is never split here.
            If bNew Then
                Dim oArg2 As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130952584022259478, "Attenzione!" & vbCrLf & _
"Questo nuovo documento contiene prodotti alimentario deteriorabili (valore merce |" & dImpDeteriorabileProd.ToString(oApp.FormatImporti) & "|)" & vbCrLf & _
"insieme a prodotti alimentari non deteriorabili (valore merce |" & dImpDeteriorabile.ToString(oApp.FormatImporti) & "|)." & vbCrLf & _
"Spezzare il documento?"))
                ThrowRemoteEvent(oArg2)
                ' Any answer other than NO goes on to the split.
                If oArg2.RetValue = "NO" Then Return False
            Else
                Dim oArg2 As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130952584022259479, "Attenzione! Questo documento aperto contiene prodotti alimentario deteriorabili (valore merce |" & dImpDeteriorabileProd.ToString(oApp.FormatImporti) & "|)" & _
                "insieme a prodotti alimentari non deteriorabili (valore merce |" & dImpDeteriorabile.ToString(oApp.FormatImporti) & "|)." & vbCrLf & _
                "Procedere comunque?"))
                ThrowRemoteEvent(oArg2)

                Return oArg2.RetValue <> "NO"
            End If


            ' Holds the lines to be moved. The clones are later addressed by the names CORPO,
            ' CORPOTC and MOVMATR, so those must be the table names of the originals.
            dsNewDocArt62 = New DataSet

            dsNewDocArt62.Tables.Add(dttEC.Clone())
            If dttECTC IsNot Nothing Then dsNewDocArt62.Tables.Add(dttECTC.Clone())
            If dttMOVMATR IsNot Nothing Then dsNewDocArt62.Tables.Add(dttMOVMATR.Clone())

            ' Runs backwards because deleting a row that was added in this session removes it from
            ' the collection at once. Walking upwards keeps the remaining indexes valid.
            For i As Integer = dttEC.Rows.Count - 1 To 0 Step -1
                With dttEC.Rows(i)

                    If Me.oCldBoll.ValCodiceDb(NTSCStr(.Item("ec_codart")), strDittaCorrente, "ARTICO", "S", sMsg, dttArtico) = False Then Return False

                    If NTSCStr(dttArtico.Rows(0).Item("ar_deterior")) = "S" Then
                        ' Copies the perishable line by value into the split table before deleting
                        ' it here.
                        dsNewDocArt62.Tables("CORPO").Rows.Add(.ItemArray)

                        If dttECTC IsNot Nothing Then
                            ' Moves the rows linked to the same line number as well, so that no
                            ' orphan rows stay with the remaining document.
                            For Each dRowArr As DataRow In dttECTC.Select("ec_riga = " & NTSCInt(.Item("ec_riga")))
                                dsNewDocArt62.Tables("CORPOTC").Rows.Add(dRowArr.ItemArray)
                                dRowArr.Delete()
                            Next
                        End If

                        If dttMOVMATR IsNot Nothing Then
                            For Each drArr As DataRow In dttMOVMATR.Select("mma_riga = " & NTSCInt(.Item("ec_riga")))
                                dsNewDocArt62.Tables("MOVMATR").Rows.Add(drArr.ItemArray)
                                drArr.Delete()
                            Next
                        End If

                        .Delete()

                    End If

                End With
            Next

            ' Commits the deletions so that the moved rows disappear from the open document's
            ' tables.
            dttEC.AcceptChanges()
            If dttECTC IsNot Nothing Then dttECTC.AcceptChanges()
            If dttMOVMATR IsNot Nothing Then dttMOVMATR.AcceptChanges()

            ' Totals and the payment terms are recalculated for the non-perishable lines that
            ' remain.
            Me.CalcolaTotali()
            bCodicePagamentoRicalcolato = False
            CambiaFormaDiPagamento(False)

            'Gestione Abbuono residuo deteriorabile
            If NTSCDec(dttET.Rows(0).Item("et_abbuono")) <> 0 Then
                ' The discount is capped at the remaining total net of et_totomag, and any excess
                ' is kept in dDeteriorResiduoAbbuono. Example: discount 50, total 130, et_totomag
                ' 100 gives an excess of 20 and a discount of 30. A discount of 20 gives -10,
                ' which becomes 0, and the discount stays unchanged.
                dDeteriorResiduoAbbuono = NTSCDec(dttET.Rows(0).Item("et_abbuono")) - (NTSCDec(dttET.Rows(0).Item("et_totdoc")) - NTSCDec(dttET.Rows(0).Item("et_totomag")))
                If dDeteriorResiduoAbbuono < 0 Then
                    dDeteriorResiduoAbbuono = 0
                Else
                    dttET.Rows(0).Item("et_abbuono") = NTSCDec(dttET.Rows(0).Item("et_totdoc")) - NTSCDec(dttET.Rows(0).Item("et_totomag"))
                End If
            End If

            'Spezzare il Documento
            Return True

        Catch ex As Exception
            ' After logging, the function returns its default False.
            GestErr(ex, Me)
        End Try

    End Function

End Class
