' Fills the header of a document held in oCleBoll from a contract renewal row plus values already
' stored on the class, then gets the footer by having oCleBoll calculate totals. SettaTestata
' writes into row 0 of oCleBoll.dttET and oCleBoll.dttETC, and dttStag is reused as a lookup
' buffer for several table reads. Some header values are set in two passes, so later steps can
' override earlier ones. SettaPiede only delegates to oCleBoll.CalcolaTotali. Both methods report
' failure in the same way: they either throw NTSException or raise a remote event and return
' False.
#Region "Imports"
Imports BASE
Imports System.Data.SqlClient
#End Region

Partial Public Class CLECSFACA
    Inherits CLE__BASN

#Region " Variables"

#End Region

    ''' <summary>
    ''' Expects dttET and dttETC to hold at least one row, and expects dtrRinnovi to carry every
    ''' column read below (nnc_*, nnr_*, tb_scopaga, an_codbanc). Returns True once both tables have
    ''' accepted their changes.
    ''' </summary>
    Public Overridable Function SettaTestata(ByVal dtrRinnovi As DataRow) As Boolean
        Dim dttStag As New DataTable
        Dim dstStag As DataSet = Nothing

        Try
            ' bMessage is False only while the first lookup runs; it is set True again below and
            ' in Finally.
            bMessage = False
            bDatiTipobfScorporo = False
            ' bDatiTipobfScorporo ends True only if document type nDatiTipobf is found in TABTPBF
            ' and its tb_scopaga-style flag tb_tscorpo is "S"; in every other case it stays False.
            If oCldFaca.ValCodiceDb(nDatiTipobf.ToString, strDittaCorrente, "TABTPBF", "N", _
                "", dttStag) Then
                If CLN__STD.NTSCStr(dttStag.Rows(0)("tb_tscorpo")) = "S" Then
                    bDatiTipobfScorporo = True
                End If
            End If
            dttStag.Clear()
            dttStag.Dispose()

            ' Most fields are copied from the renewal row or class fields; the second warehouse,
            ' second destination, price list 1 and both discounts are fixed values.
            oCleBoll.dttET.Rows(0)!et_conto = dtrRinnovi!nnc_conto
            oCleBoll.dttET.Rows(0)!et_tipobf = nDatiTipobf
            oCleBoll.dttET.Rows(0)!et_magaz = nDatiMagaz
            oCleBoll.dttET.Rows(0)!et_magaz2 = 0
            oCleBoll.dttET.Rows(0)!et_codese = nCodese
            ' Collection-expense flag is "S" when bSpeseIncasso is True, otherwise "N".
            oCleBoll.dttET.Rows(0)!et_flspinc = CLN__STD.NTSCStr(IIf(bSpeseIncasso, "S", "N"))
            oCleBoll.dttET.Rows(0)!et_codpaga = nCodpagaTmp
            oCleBoll.dttET.Rows(0)!et_datapag = strDatiDatdoc
            oCleBoll.dttET.Rows(0)!et_codagen = dtrRinnovi!nnr_codcage
            oCleBoll.dttET.Rows(0)!et_listino = 1
            oCleBoll.dttET.Rows(0)!et_scont1 = 0
            oCleBoll.dttET.Rows(0)!et_scont2 = 0
            oCleBoll.dttET.Rows(0)!et_scopag = dtrRinnovi!tb_scopaga
            oCleBoll.dttET.Rows(0)!et_controp = dtrRinnovi!nnc_controp
            oCleBoll.dttET.Rows(0)!et_coddest = dtrRinnovi!nnc_coddest
            oCleBoll.dttET.Rows(0)!et_coddest2 = 0
            oCleBoll.dttET.Rows(0)!et_codagen2 = dtrRinnovi!nnr_codcage2
            bMessage = True
            oCleBoll.dttET.Rows(0)!et_abi = lAbi
            oCleBoll.dttET.Rows(0)!et_cab = lCab
            oCleBoll.dttET.Rows(0)!et_banc1 = strBanc1
            oCleBoll.dttET.Rows(0)!et_banc2 = strBanc2

            ' SE E' DEFINITO UN CONTO FATTURAZIONE CON COND.PAGAMENTO DIVERSO DAL CLIENTE
            ' AGGIORNO IL CAMPO PAGAMENTO
            If CLN__STD.NTSCInt(oCleBoll.dttET.Rows(0)!et_contfatt) <> 0 Then
                ' Applies only when the header already has a nonzero billing account and the
                ' company option UsaCondPagContoFatt (default -1) is on. In that case the bank,
                ' payment and exercise codes from that account's ANAGRA record replace the values
                ' set above. If no record is found, the earlier values stay.
                If oCldFaca.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "Opzioni", ".", "UsaCondPagContoFatt", "-1", " ", "-1") Then
                    dttStag = New DataTable
                    oCldFaca.ValCodiceDb(CLN__STD.NTSCInt(oCleBoll.dttET.Rows(0)!et_contfatt).ToString, strDittaCorrente, "ANAGRA", "N", "", dttStag)
                    If dttStag.Rows.Count > 0 Then
                        oCleBoll.dttET.Rows(0)!et_abi = dttStag.Rows(0)!an_abi
                        oCleBoll.dttET.Rows(0)!et_cab = dttStag.Rows(0)!an_cab
                        oCleBoll.dttET.Rows(0)!et_banc1 = dttStag.Rows(0)!an_banc1
                        oCleBoll.dttET.Rows(0)!et_banc2 = dttStag.Rows(0)!an_banc2
                        oCleBoll.dttET.Rows(0)!et_codbanc = dttStag.Rows(0)!an_codbanc
                        oCleBoll.dttET.Rows(0)!et_codpaga = dttStag.Rows(0)!an_codpag
                        oCleBoll.dttET.Rows(0)!et_codese = dttStag.Rows(0)!an_codese
                    End If
                    dttStag.Clear()
                End If
            End If

            oCleBoll.dttET.Rows(0)!et_datdoc = strDatiDatdoc
            ' The start date is replaced with the document date only when it already holds a
            ' value; an empty start date stays empty.
            If CLN__STD.NTSCStr(oCleBoll.dttET.Rows(0)!et_dtiniz) <> "" Then
                oCleBoll.dttET.Rows(0)!et_dtiniz = strDatiDatdoc
            End If
            oCleBoll.dttET.Rows(0)!et_speinc = dSpeinc
            oCleBoll.dttET.Rows(0)!et_note = strNoted
            oCleBoll.dttET.Rows(0)!et_causale = nDatiCausale
            oCleBoll.dttET.Rows(0)!et_codcena = dtrRinnovi!nnc_codcena
            oCleBoll.dttET.Rows(0)!et_commeca = dtrRinnovi!nnc_commeca
            oCleBoll.dttET.Rows(0)!et_ultagg = Now

            oCleBoll.dttET.Rows(0)!et_codbanc = dtrRinnovi!an_codbanc

            oCleBoll.dttET.Rows(0)!et_opnome = oApp.User.Nome

            oCleBoll.dttET.Rows(0)!et_annotco = nAnnoTCO
            oCleBoll.dttET.Rows(0)!et_codstag = nCodstagTCO
            oCleBoll.dttET.Rows(0)!et_numcontr = dtrRinnovi!nnc_numcontr
            oCleBoll.dttET.Rows(0)!et_rinnid = dtrRinnovi!nnr_rinnid
            ' Both fields are reset to 0 and may be filled by the public-administration block
            ' below.
            oCleBoll.dttET.Rows(0)!et_codcli = 0
            oCleBoll.dttET.Rows(0)!et_coddivi = 0
            oCleBoll.dttET.Rows(0)!et_cup = dtrRinnovi!nnc_cup
            oCleBoll.dttET.Rows(0)!et_cig = dtrRinnovi!nnc_cig
            oCleBoll.dttET.Rows(0)!et_riferimpa = dtrRinnovi!nnc_riferimpa
            ' When bIgnoraVettoreCliente is set, both carrier fields are cleared.
            If bIgnoraVettoreCliente Then
                oCleBoll.dttET.Rows(0)!et_vettor = 0
                oCleBoll.dttET.Rows(0)!et_vettor2 = 0
            End If

            ' Propietà multiline pubblico - cliente
            If ModuliSupDittaDitt(strDittaCorrente) And 128 Then
                oCldFaca.GetTabpeca(strDittaCorrente, dstStag)
                If dstStag.Tables("TABPECA").Rows.Count > 0 Then
                    If CLN__STD.NTSCStr(dstStag.Tables("TABPECA").Rows(0)!tb_richcli) = "S" Then
                        oCleBoll.dttET.Rows(0)!et_codcli = oCleBoll.dttET.Rows(0)!et_conto
                    End If
                End If
                If dstStag.Tables("TABPECA").Rows.Count > 0 Then
                    If CLN__STD.NTSCStr(dstStag.Tables("TABPECA").Rows(0)!tb_richdivi) = "S" Then
                        ' VB And evaluates both operands, so the TABTPBF lookup runs even when the
                        ' document type is 0.
                        If CLN__STD.NTSCInt(oCleBoll.dttET.Rows(0)!et_tipobf) <> 0 And _
                            oCldFaca.ValCodiceDb(CLN__STD.NTSCStr(oCleBoll.dttET.Rows(0)!et_tipobf), strDittaCorrente, _
                            "TABTPBF", "N", "", dttStag) Then
                            oCleBoll.dttET.Rows(0)!et_coddivi = dttStag.Rows(0)!tb_coddivi
                        End If
                    End If
                End If
            End If

            ' AcceptChanges marks the written values as the rows' current original state rather
            ' than as pending edits.
            oCleBoll.dttET.AcceptChanges()

            ' Only the year is written to the second header table.
            oCleBoll.dttETC.Rows(0)!tm_anno = nDatiAnno
            oCleBoll.dttETC.AcceptChanges()

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        Finally
            ' Runs on both success and failure, so bMessage is True whenever the method exits.
            bMessage = True
        End Try
    End Function

    ''' <summary>
    ''' dtrRinnovi is not used; the result is whatever CalcolaTotali returns, or False after a
    ''' reported error.
    ''' </summary>
    Public Overridable Function SettaPiede(ByVal dtrRinnovi As DataRow) As Boolean
        Try
            Return oCleBoll.CalcolaTotali()
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

End Class
