' When orders are imported into a document, these three overridable methods move data from the
' first row of the order header table dttTd into the document header row dttET.Rows(0), which they
' all read and change. The first copies header fields, and class-level flags decide which
' transport, bank, VAT and note fields pass over. The second compares the order's
' public-administration codes with the document's and can reject the order. The third adds the
' order's accessory charges to the document totals. Errors go to CLN__STD.GestErr; the functions
' then return False and the sub returns quietly.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports System.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__CLI
Imports System.Windows.Forms
Imports SytaVan.CLE__APP

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    Public Overridable Function ImportaOrdini_ImpostaAltriDatiDiTestata(ByVal dttTd As DataTable, ByVal dtrOrd As DataRow, ByVal bEreditaDatiChiamata As Boolean, _
                                                                         ByVal bForzatoCodEse As Boolean, ByVal bDaDropShipping As Boolean, _
                                                                         ByVal bIsNotaConsEmpty As Boolean, ByVal bIsNotaFatEmpty As Boolean) As Boolean
        Try
            With dttTd.Rows(0)
                dttET.Rows(0)!et_vettor2 = !td_vettor2
                dttET.Rows(0)!et_porto = !td_porto
                dttET.Rows(0)!et_annotco = !td_annotco
                dttET.Rows(0)!et_codstag = !td_codstag
                dttET.Rows(0)!et_codcfam = !td_codcfam
                dttET.Rows(0)!et_coddest2 = !td_coddest2
                dttET.Rows(0)!et_codagen2 = !td_codagen2
                dttET.Rows(0)!et_codagen3 = !td_codagen3
                dttET.Rows(0)!et_codagen4 = !td_codagen4
                dttET.Rows(0)!et_codagen5 = !td_codagen5
                ' Reference and notes are filled only while the document's value is blank, so the
                ' first imported order that has them wins and later orders never overwrite them.
                If NTSCStr(dttET.Rows(0)!et_riferim).Trim = "" Then dttET.Rows(0)!et_riferim = NTSCStr(!td_riferim)
                If NTSCStr(dttET.Rows(0)!et_note).Trim = "" Then dttET.Rows(0)!et_note = NTSCStr(!td_note)
                dttET.Rows(0)!et_commeca = !td_commeca
                dttET.Rows(0)!et_subcommeca = !td_subcommeca
                dttET.Rows(0)!et_codcena = !td_codcena
                dttET.Rows(0)!et_coddivi = !td_coddivi
                dttET.Rows(0)!et_codcli = !td_codcli

                ' With a flag value of -1, 1 or -2, the order's transport data replaces the
                ' document's; with any other value the document keeps its own.
                If (bEvadendoRiportaSempreDatiTrasp = -1 OrElse bEvadendoRiportaSempreDatiTrasp = 1) OrElse bEvadendoRiportaSempreDatiTrasp = -2 Then
                    dttET.Rows(0)!et_caustra = !td_caustra
                    dttET.Rows(0)!et_codaspe = !td_codaspe
                    dttET.Rows(0)!et_aspetto = !td_aspetto
                    dttET.Rows(0)!et_porto = !td_porto
                End If

                If Not bNonRiportareAbiCabBancaInEvasione Then
                    ' In this mode only ABI and CAB are copied, and only when the order's ABI is
                    ' nonzero; a zero ABI leaves the document's bank data unchanged.
                    If bInsertInEvasioneAbiCabIC AndAlso NTSCInt(!td_abi) <> 0 Then
                        dttET.Rows(0)!et_abi = !td_abi
                        dttET.Rows(0)!et_cab = !td_cab
                    ElseIf Not bInsertInEvasioneAbiCabIC Then
                        ' With bInsertInEvasioneAbiCabIC off, the full bank data (ABI, CAB, both
                        ' bank descriptions and bank code) is taken from the order, even when it
                        ' is empty.
                        dttET.Rows(0)!et_abi = !td_abi
                        dttET.Rows(0)!et_cab = !td_cab
                        dttET.Rows(0)!et_banc1 = NTSCStr(!td_banc1)
                        dttET.Rows(0)!et_banc2 = NTSCStr(!td_banc2)
                        dttET.Rows(0)!et_codbanc = !td_codbanc
                    End If
                End If

                dttET.Rows(0)!et_contfatt = !td_contfatt
                If bEreditaDatiChiamata Then dttET.Rows(0)!et_codchia = !td_codchia
                dttET.Rows(0)!et_codappa = !td_codappa
                dttET.Rows(0)!et_cup = !td_cup
                dttET.Rows(0)!et_cig = !td_cig
                dttET.Rows(0)!et_riferimpa = !td_riferimpa
                dttET.Rows(0)!et_datordpa = !td_datordpa

                ' The collection-charge VAT code is copied only when the global setting is off,
                ' the document has no exemption code (et_codese 0) and the caller has not forced
                ' one.
                If Not oApp.oGvar.IvaSpeseIncassoDaImponibMaggiore AndAlso NTSCInt(dttET.Rows(0)!et_codese) = 0 Then
                    If Not bForzatoCodEse Then dttET.Rows(0)!et_codivaspeinc = !td_codivaspeinc
                End If

                ' Notes come from the order header in the normal case, but from the tt_dsnote*
                ' columns of dtrOrd when the import comes from drop shipping. In both cases a note
                ' is written only if the caller reports the document's note as empty and the
                ' source text is not blank.
                If Not bDaDropShipping Then
                    If bIsNotaConsEmpty AndAlso !td_testonotacons.ToString.Trim <> "" Then
                        dttET.Rows(0)!et_testonotacons = !td_testonotacons
                        bIsNotaConsEmpty = False
                    End If
                    If bIsNotaFatEmpty AndAlso !td_testonotafat.ToString.Trim <> "" Then
                        dttET.Rows(0)!et_testonotafat = !td_testonotafat
                        bIsNotaFatEmpty = False
                    End If
                Else
                    If bIsNotaConsEmpty AndAlso dtrOrd!tt_dsnotecons.ToString.Trim <> "" Then
                        dttET.Rows(0)!et_testonotacons = dtrOrd!tt_dsnotecons
                        bIsNotaConsEmpty = False
                    End If
                    If bIsNotaFatEmpty AndAlso dtrOrd!tt_dsnotefatt.ToString.Trim <> "" Then
                        dttET.Rows(0)!et_testonotafat = dtrOrd!tt_dsnotefatt
                        bIsNotaFatEmpty = False
                    End If
                End If

                ' Only for document type "W" are the price-print type and price taken from dtrOrd,
                ' and only when they are non-null and non-blank.
                If dttET.Rows(0)!et_tipork.ToString = "W" Then
                    If Not dtrOrd!tt_tipoprzstp.Equals(DBNull.Value) AndAlso NTSCStr(dtrOrd!tt_tipoprzstp).Trim <> "" Then dttET.Rows(0)!et_tipoprzstp = dtrOrd!tt_tipoprzstp
                    If Not dtrOrd!tt_przstp.Equals(DBNull.Value) AndAlso NTSCStr(dtrOrd!tt_przstp).Trim <> "" Then dttET.Rows(0)!et_przstp = dtrOrd!tt_przstp
                End If
            End With

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    Public Overridable Function ImportaOrdini_ControlloCoewrenzaDatiPA(ByVal dttTd As DataTable, ByRef strMess As String, ByRef strHead As String) As Boolean
        Try
            With dttTd.Rows(0)
                If bControlloCoerenzaDatiPA_InEvas Then
                    ' The comparisons ignore case, so "ab1" against "AB1" adds no line. Each
                    ' mismatch adds one line, showing the order's value, to the ByRef strMess.
                    If NTSCStr(!td_cup).ToUpper <> NTSCStr(dttET.Rows(0)!et_cup).ToUpper Then
                        strMess += oApp.Tr(Me, 130471197067691756, "- Codice CUP |" & NTSCStr(!td_cup).ToString & "|" & vbCrLf)
                    End If
                    If NTSCStr(!td_cig).ToUpper <> NTSCStr(dttET.Rows(0)!et_cig).ToUpper Then
                        strMess += oApp.Tr(Me, 130471197083727410, "- Codice CIG |" & NTSCStr(!td_cig).ToString & "|" & vbCrLf)
                    End If
                    If NTSCStr(!td_riferimpa).ToUpper <> NTSCStr(dttET.Rows(0)!et_riferimpa).ToUpper Then
                        strMess += oApp.Tr(Me, 130471197224177130, "- Riferimento ordine P.A. |" & NTSCStr(!td_riferimpa).ToString & "|" & vbCrLf)
                    End If

                    ' With differences found and the message not suppressed, the caller gets the
                    ' joined header and lines through a remote event, and False. When
                    ' bNoMessaggioCambioDatiTestInEvasione is set, the differences are dropped and
                    ' the order is accepted.
                    If strMess <> "" AndAlso Not bNoMessaggioCambioDatiTestInEvasione Then
                        MyBase.ThrowRemoteEvent(New NTSEventArgs("", strHead & strMess & vbCrLf & oApp.Tr(Me, 130471198248351536, "La riga non verra acquisita")))
                        Return False
                    End If
                End If
            End With

            ' strMess is cleared on every accepted path, so the caller never gets leftover text.
            strMess = ""
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try
    End Function

    Public Overridable Sub ImportaOrdini_AccumulaSpeseAccessorie(ByVal dttTd As DataTable, ByVal bDaDropShipping As Boolean)
        Try
            With dttTd.Rows(0)
                ' Orders that OrdineGiaEvaso reports as already processed against dttEC, and
                ' drop-shipping imports, add no charges.
                If Not OrdineGiaEvaso(dttTd.Rows(0), dttEC) Then
                    If Not bDaDropShipping Then
                        ' Transport charges are added when the setting asks for it, or when the
                        ' document has exactly one line and that line is a descriptive article.
                        If bCumulaSpeseTraspInEvasOrdini OrElse (dttEC.Rows.Count = 1 AndAlso oCldDocu.bArticoloDescrittivo(NTSCStr(dttEC.Rows(0)!ec_codart), strDittaCorrente)) Then
                            dttET.Rows(0)!et_speaccv = NTSCDec(dttET.Rows(0)!et_speaccv) + NTSCDec(!td_speaccv)
                            ' The foreign-currency amount is always added. The base amount is
                            ' added too when there is no currency (et_valuta 0) or the currency
                            ' total is still zero. Example: et_valuta 0, et_speaccv 10, td_speaccv
                            ' 5 gives 15, and et_speacc also grows by td_speacc.
                            If NTSCInt(dttET.Rows(0)!et_valuta) = 0 Or NTSCDec(dttET.Rows(0)!et_speaccv) = 0 Then dttET.Rows(0)!et_speacc = NTSCDec(dttET.Rows(0)!et_speacc) + NTSCDec(!td_speacc)
                        End If
                        If bCumulaSpeseImbInEvasOrdini Then
                            dttET.Rows(0)!et_speimbv = NTSCDec(dttET.Rows(0)!et_speimbv) + NTSCDec(!td_speimbv)
                            If NTSCInt(dttET.Rows(0)!et_valuta) = 0 Or NTSCDec(dttET.Rows(0)!et_speimbv) = 0 Then dttET.Rows(0)!et_speimb = NTSCDec(dttET.Rows(0)!et_speimb) + NTSCDec(!td_speimb)
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ' Being a Sub, it gives no failure signal, so the caller carries on with whatever
            ' totals were already updated.
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

End Class ' CLEVEBOLL
