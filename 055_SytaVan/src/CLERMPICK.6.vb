' Checks a code scanned during picking against the shared MOVPIC rows and fills the caller's
' DataRow with the article, quantity, detail values and management flags. A numeric code of up to
' nine characters, or a pending multi-unit table, is handled as a load unit (UdC). Its rows are
' matched against MOVPIC one per call, removed from the shared dttNextUdC table as they are used,
' and reported by remote events when the unit is blocked or its quantity is too large, or in
' strArtNoTrovati when nothing matches. Any other code goes through EAN128 parsing, the BARCODE
' table and the article master, and PreparaDati then completes the row. Warehouse settings are
' cached in dttMaga and can switch off location, serial and lot handling.
Imports System
Imports System.Data
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD


Partial Public Class CLERMPICK
    Inherits CLE__BASE

    '-----------------------------------------------------------------------------------------------
    Public Overridable Function VerificaArticolo(ByVal strArt As String, ByVal lMaga As Integer, _
                                    ByRef bUdC As Boolean, _
                                    ByRef dtrDati As DataRow, ByRef dttFase As DataTable, ByRef lFase As Integer, ByRef dttTco As DataTable) As Boolean
        Dim dttTipo As New DataTable
        Dim dttArt As New DataTable
        Dim dttBc As New DataTable
        Dim i As Integer
        Dim strWhere As String = ""
        Try
            ' Reset on every call and set again below only when the unit table in use is of type
            ' M.
            bDaMultiUdC = False

            bUdC = False
            ' AndAlso binds tighter than OrElse, so a pending multi-unit table sends the call here
            ' whatever strArt holds. Otherwise the code must be numeric and at most nine
            ' characters long.
            If IsNumeric(strArt) AndAlso strArt.Length <= 9 OrElse dttNextUdC.Rows.Count > 0 Then

                If dttNextUdC.Rows.Count = 0 Then
                    ' With nothing pending, the code is looked up as a unit. A type M result is
                    ' kept in dttNextUdC so that later calls serve its further rows, one row each.
                    oCldPick.ValUdC(Me.strDittaCorrente, strArt, 1, dttTipo)
                    If dttTipo.Rows.Count > 0 AndAlso CLN__STD.NTSCStr(dttTipo.Rows(0)("tp_tipo")) = "M" Then
                        dttNextUdC = dttTipo
                        bDaMultiUdC = True
                    End If
                Else
                    ' This is the same table object as dttNextUdC, so the Delete at the end of
                    ' this branch also shrinks the pending table. Once it is empty, the next call
                    ' looks up a fresh code.
                    dttTipo = dttNextUdC
                    bDaMultiUdC = True
                End If

                If dttTipo.Rows.Count > 0 Then
                    Dim rowU As DataRow = dttTipo.Rows(0)
                    ' First pass matches rows for the same article, fase and commessa, plus the
                    ' serial when one is set and the lot unless bCambioAutoLotto. Their quantity
                    ' must equal what is already checked plus the unit's quantity, in pick-row
                    ' order. Example: mp_quant 10, mp_quantriscr 6 and a unit of 4 match.
                    Dim rowM() As DataRow = dsShared.Tables("MOVPIC").Select("mp_codart = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(rowU("mp_codart"))) & _
                                            CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(rowU("mp_matric")).Trim <> "", "AND mp_matric = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(rowU("mp_matric"))), "")) & _
                                            CLN__STD.NTSCStr(IIf(bCambioAutoLotto, "", " AND mp_lotto = " & CLN__STD.NTSCInt(rowU("mp_lotto")))) & _
                                            " AND mp_fase = " & CLN__STD.NTSCInt(rowU("mp_fase")) & _
                                            " AND mp_commeca = " & CLN__STD.NTSCInt(rowU("mp_commeca")) & _
                                            " AND mp_quant = mp_quantriscr + " & CLN__STD.NTSCDec(rowU("mp_quant")), "mp_rigapick, mp_riga")
                    If rowM.Length = 0 Then
                        ' Second pass accepts rows that still have room after adding the unit.
                        ' Example: 10 against 6 + 3.
                        rowM = dsShared.Tables("MOVPIC").Select("mp_codart = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(rowU("mp_codart"))) & _
                                            CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(rowU("mp_matric")).Trim <> "", "AND mp_matric = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(rowU("mp_matric"))), "")) & _
                                            CLN__STD.NTSCStr(IIf(bCambioAutoLotto, "", " AND mp_lotto = " & CLN__STD.NTSCInt(rowU("mp_lotto")))) & _
                                            " AND mp_fase = " & CLN__STD.NTSCInt(rowU("mp_fase")) & _
                                            " AND mp_commeca = " & CLN__STD.NTSCInt(rowU("mp_commeca")) & _
                                            " AND mp_quant > mp_quantriscr + " & CLN__STD.NTSCDec(rowU("mp_quant")), "mp_rigapick, mp_riga")
                    End If
                    ' Only for type M units, a third pass accepts any row with some quantity left,
                    ' even when the unit is larger than that remainder.
                    If rowM.Length = 0 And _
                                CLN__STD.NTSCStr(dttTipo.Rows(0)("tp_tipo")) = "M" Then
                        rowM = dsShared.Tables("MOVPIC").Select("mp_codart = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(rowU("mp_codart"))) & _
                                            CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(rowU("mp_matric")).Trim <> "", "AND mp_matric = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(rowU("mp_matric"))), "")) & _
                                            CLN__STD.NTSCStr(IIf(bCambioAutoLotto, "", " AND mp_lotto = " & CLN__STD.NTSCInt(rowU("mp_lotto")))) & _
                                            " AND mp_fase = " & CLN__STD.NTSCInt(rowU("mp_fase")) & _
                                            " AND mp_commeca = " & CLN__STD.NTSCInt(rowU("mp_commeca")) & _
                                             " AND mp_quant > mp_quantriscr ", "mp_rigapick, mp_riga")
                    End If
                    If rowM.Length = 0 Then
                        ' The unmatched multi-unit row is described in strArtNoTrovati and
                        ' removed, so the next call moves on to the following row of the unit.
                        If CLN__STD.NTSCStr(dttTipo.Rows(0)("tp_tipo")) = "M" Then
                            strArtNoTrovati &= vbCrLf & CLN__STD.NTSCStr(rowU("mp_codart"))
                            If CLN__STD.NTSCStr(rowU("mp_codalflot")).Trim <> "" Then strArtNoTrovati &= oApp.Tr(Me, 129731849446419849, " Lotto: ") & CLN__STD.NTSCStr(rowU("mp_codalflot"))
                            If CLN__STD.NTSCInt(rowU("mp_fase")) > 0 Then strArtNoTrovati &= oApp.Tr(Me, 129731849686987869, " Fase: ") & CLN__STD.NTSCInt(rowU("mp_fase"))
                            If CLN__STD.NTSCStr(rowU("mp_matric")).Trim <> "" Then strArtNoTrovati &= oApp.Tr(Me, 129731849810552352, " Matricola: ") & CLN__STD.NTSCStr(rowU("mp_matric"))
                            If CLN__STD.NTSCInt(rowU("mp_commeca")) > 0 Then strArtNoTrovati &= oApp.Tr(Me, 129731850364327437, " Commessa: ") & CLN__STD.NTSCInt(rowU("mp_commeca"))
                            dttTipo.Rows(0).Delete()
                            dttTipo.AcceptChanges()
                        End If
                        Return False
                    ElseIf rowM.Length = 1 Then
                        ' Rows from the first two passes already satisfy this test, so only a
                        ' third-pass row can fail it.
                        If CLN__STD.NTSCDec(rowM(0)("mp_quant")) >= CLN__STD.NTSCDec(rowM(0)("mp_quantriscr")) + CLN__STD.NTSCDec(rowU("mp_quant")) Then
                            dtrDati("strArt") = CLN__STD.NTSCStr(rowU("mp_codart"))
                            dtrDati("dQta") = CLN__STD.NTSCDec(rowU("mp_quant"))
                            dtrDati("strTagl") = CLN__STD.NTSCStr(rowU("mp_tctaglia"))
                            dtrDati("lFase") = CLN__STD.NTSCInt(rowU("mp_fase"))
                            dtrDati("lComm") = CLN__STD.NTSCInt(rowU("mp_commeca"))
                            dtrDati("lLotto") = CLN__STD.NTSCInt(rowU("mp_lotto"))
                            dtrDati("strMatr") = CLN__STD.NTSCStr(rowU("mp_matric"))

                        Else
                            ' A blocked unit ends the whole multi-unit sequence, because
                            ' dttNextUdC is replaced by an empty table.
                            If CLN__STD.NTSCStr(dttTipo.Rows(0)("tp_blocc")) = "S" Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129816339231298834, "L'unità di carico risulta bloccata.")))
                                dttNextUdC = New DataTable
                                Return False
                            ElseIf CLN__STD.NTSCStr(dttTipo.Rows(0)("tp_tipo")) = "M" Then
                                ' Only the quantity still to be checked is taken, and the excess
                                ' is announced. Example: mp_quant 10, mp_quantriscr 6 and a unit
                                ' of 7 give dQta = 4, and the event reports (6 + 7) - 10 = 3.
                                dtrDati("strArt") = CLN__STD.NTSCStr(rowU("mp_codart"))
                                dtrDati("dQta") = CLN__STD.NTSCDec(rowM(0)("mp_quant")) - CLN__STD.NTSCDec(rowM(0)("mp_quantriscr"))
                                dtrDati("strTagl") = CLN__STD.NTSCStr(rowU("mp_tctaglia"))
                                dtrDati("lFase") = CLN__STD.NTSCInt(rowU("mp_fase"))
                                dtrDati("lComm") = CLN__STD.NTSCInt(rowU("mp_commeca"))
                                dtrDati("lLotto") = CLN__STD.NTSCInt(rowU("mp_lotto"))
                                dtrDati("strMatr") = CLN__STD.NTSCStr(rowU("mp_matric"))
                                dtrDati("UdC") = CLN__STD.NTSCStr(rowU("tp_idpall"))
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129816364690451158, "Quantità in eccesso rispetto a quella da riscontrare: ") & CLN__STD.NTSCStr(rowU("mp_codart")) & " - " & ((CLN__STD.NTSCDec(rowM(0)("mp_quantriscr")) + CLN__STD.NTSCDec(rowU("mp_quant"))) - CLN__STD.NTSCDec(rowM(0)("mp_quant")))))
                            Else
                                ' A unit that is not of type M and does not fit is rejected.
                                Return False
                            End If
                        End If
                    Else
                        ' With several candidate rows, the loop stops at the first one in pick-row
                        ' order that can absorb the whole unit quantity. If none can, these fields
                        ' of dtrDati are not set here.
                        For i = 0 To rowM.Length - 1
                            If CLN__STD.NTSCDec(rowM(i)("mp_quant")) >= CLN__STD.NTSCDec(rowM(i)("mp_quantriscr")) + CLN__STD.NTSCDec(rowU("mp_quant")) Then
                                dtrDati("strArt") = CLN__STD.NTSCStr(rowM(0)("mp_codart"))
                                dtrDati("dQta") = CLN__STD.NTSCDec(rowU("mp_quant"))
                                dtrDati("strTagl") = CLN__STD.NTSCStr(rowM(0)("mp_tctaglia"))
                                dtrDati("lFase") = CLN__STD.NTSCInt(rowM(0)("mp_fase"))
                                dtrDati("lComm") = CLN__STD.NTSCInt(rowM(0)("mp_commeca"))
                                dtrDati("lLotto") = CLN__STD.NTSCInt(rowM(0)("mp_lotto"))
                                dtrDati("strMatr") = CLN__STD.NTSCStr(rowM(0)("mp_matric"))
                                Exit For
                            End If
                        Next
                    End If


                    ' A failed article lookup returns before the unit row is deleted, so a pending
                    ' multi-unit row stays first in dttNextUdC.
                    If Not oCldPick.ValCodiceDb(CLN__STD.NTSCStr(rowU("mp_codart")), strDittaCorrente, "ARTICO", "S", "", dttArt, "", "", "") Then
                        Return False
                    End If

                    ' Articles managed by location are accepted only when bExtended is set.
                    If CLN__STD.NTSCStr(dttArt.Rows(0)("ar_gesubic")) = "S" And Not bExtended Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129296988853750000, "Gli articolo gestiti a ubicazioni sono movimentabili solo se è presente il modulo della Logistica Estesa")))
                        Return False
                    End If

                    dtrDati("strArt") = CLN__STD.NTSCStr(rowU("mp_codart"))
                    ' The management flags come from the article master, not from the unit row.
                    dtrDati("gesFase") = dttArt.Rows(0)("ar_gesfasi")
                    dtrDati("gesTagl") = dttArt.Rows(0)("ar_codtagl")
                    dtrDati("gesUbic") = dttArt.Rows(0)("ar_gesubic")
                    dtrDati("gesMatr") = dttArt.Rows(0)("ar_gestmatr")
                    dtrDati("gesComm") = dttArt.Rows(0)("ar_gescomm")
                    dtrDati("gesLotti") = dttArt.Rows(0)("ar_geslotti")
                    rowU = Nothing
                    ' Removes the processed unit row. AcceptChanges drops it for good, so Rows(0)
                    ' becomes the next row.
                    dttTipo.Rows(0).Delete()
                    dttTipo.AcceptChanges()

                    ' dttMaga is cached across calls and loaded for lMaga the first time it is
                    ' needed. A later call with a different lMaga does not reload it. On a failed
                    ' lookup it is set back to Nothing so that a later call retries.
                    If dttMaga Is Nothing Then
                        dttMaga = New DataTable
                        If Not oCldPick.ValCodiceDb(CLN__STD.NTSCStr(lMaga), strDittaCorrente, "TABMAGA", "N", "", dttMaga, "", "", "") Then
                            dttMaga = Nothing
                            Return False
                        End If
                    End If

                    ' A warehouse without location handling overrides the article's location flag.
                    If CLN__STD.NTSCStr(dttMaga.Rows(0)("tb_gestubi")) = "N" Then
                        dtrDati("gesUbic") = "N"
                    End If


                    bUdC = True
                    Return True
                End If
            End If
            ' Values taken from a barcode are cleared so that nothing left by an earlier scan is
            ' reused, such as dQuantDaBarcode, which is read at the end.
            nFaseArticoloDaBarcode = -1
            strUnMisDaBarcode = ""
            dColliDaBarcode = 0
            dQuantDaBarcode = 0
            strLottoXDaAnalotti = ""
            strEAN128Lotto = ""
            strEAN128Matric = ""
            strEAN128DtProd = ""
            strEAN128DtScad = ""

            Dim arttemp As String = ""
            'elaborazione codice EAN128
            If Me.TrovaArticoloEAN128(strArt, arttemp) Then
                If arttemp <> "" Then strArt = arttemp
            End If


            ' A BARCODE match maps the scanned code to its article, taglia and fase, and the
            ' barcode itself is kept in strBc.
            If oCldPick.ValCodiceDb(strArt, strDittaCorrente, "BARCODE", "S", "", dttBc, "", "", "") Then
                dtrDati("strBc") = strArt
                strArt = CLN__STD.NTSCStr(dttBc.Rows(0)("bc_codart"))
                dtrDati("strTagl") = CLN__STD.NTSCStr(dttBc.Rows(0)("bc_tagl"))
                dtrDati("lFase") = CLN__STD.NTSCInt(dttBc.Rows(0)("bc_fase"))
                If Not oCldPick.ValCodiceDb(strArt, strDittaCorrente, "ARTICO", "S", "", dttArt, "", "", "") Then
                    Return False
                End If
                Dim strUnMis As String = CLN__STD.NTSCStr(dttBc.Rows(0)("bc_unmis"))
                ' The quantity per scan depends on the barcode unit. The base unit gives 1, the
                ' second unit gives 1 / ar_conver (ar_conver 12 gives about 0.083) and the
                ' packaging unit gives ar_qtacon2. Any other unit leaves dQta unchanged.
                If strUnMis = CLN__STD.NTSCStr(dttArt.Rows(0)("ar_unmis")) Then
                    dtrDati("dQta") = 1
                ElseIf strUnMis = CLN__STD.NTSCStr(dttArt.Rows(0)("ar_unmis2")) Then
                    dtrDati("dQta") = 1 / CLN__STD.NTSCDec(dttArt.Rows(0)("ar_conver"))
                ElseIf strUnMis = CLN__STD.NTSCStr(dttArt.Rows(0)("ar_confez2")) Then
                    dtrDati("dQta") = CLN__STD.NTSCDec(dttArt.Rows(0)("ar_qtacon2"))
                End If
            Else
                ' When the code is not a barcode, it must be an article code itself.
                If Not oCldPick.ValCodiceDb(strArt, strDittaCorrente, "ARTICO", "S", "", dttArt, "", "", "") Then
                    Return False
                End If
            End If


            If CLN__STD.NTSCStr(dttArt.Rows(0)("ar_gesubic")) = "S" And Not bExtended Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129296989919687500, "Gli articolo gestiti a ubicazioni sono movimentabili solo se è presente il modulo della Logistica Estesa")))
                Return False
            End If


            ' The article must appear among the shared MOVPIC rows. Otherwise it is rejected
            ' without a message.
            Dim rowCt() As DataRow = dsShared.Tables("MOVPIC").Select("mp_codart = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(strArt)))
            If rowCt.Length = 0 Then
                Return False
            Else

                dtrDati("strArt") = strArt
                dtrDati("gesFase") = dttArt.Rows(0)("ar_gesfasi")
                dtrDati("gesTagl") = dttArt.Rows(0)("ar_codtagl")
                dtrDati("gesUbic") = dttArt.Rows(0)("ar_gesubic")
                dtrDati("gesMatr") = dttArt.Rows(0)("ar_gestmatr")
                dtrDati("gesComm") = dttArt.Rows(0)("ar_gescomm")
                dtrDati("gesLotti") = dttArt.Rows(0)("ar_geslotti")
                ' Commessa mode O is treated as not managed.
                If CLN__STD.NTSCStr(dtrDati("gesComm")) = "O" Then dtrDati("gesComm") = "N"

                If dttMaga Is Nothing Then
                    dttMaga = New DataTable
                    If Not oCldPick.ValCodiceDb(CLN__STD.NTSCStr(lMaga), strDittaCorrente, "TABMAGA", "N", "", dttMaga, "", "", "") Then
                        dttMaga = Nothing
                        Return False
                    End If
                End If

                If CLN__STD.NTSCStr(dttMaga.Rows(0)("tb_gestubi")) = "N" Then
                    dtrDati("gesUbic") = "N"
                End If
                ' A warehouse without serial handling turns serial management off, and articles
                ' that had it get the warehouse's default serial.
                If CLN__STD.NTSCStr(dttMaga.Rows(0)("tb_gestmat")) = "N" Then
                    If CLN__STD.NTSCStr(dtrDati("gesMatr")) = "S" Then
                        dtrDati("strMatr") = dttMaga.Rows(0)("tb_dmatric")
                    End If
                    dtrDati("gesMatr") = "N"
                End If
                ' Likewise, a warehouse without lot handling turns lots off, and lot-managed
                ' articles get the warehouse's default lot.
                If CLN__STD.NTSCStr(dttMaga.Rows(0)("tb_gestlot")) = "N" Then
                    If CLN__STD.NTSCStr(dtrDati("gesLotti")) = "S" Then
                        dtrDati("lLotto") = dttMaga.Rows(0)("tb_dlotto")
                    End If
                    dtrDati("gesLotti") = "N"
                End If

                ' PreparaDati completes the row for the article. A nonzero quantity read from the
                ' barcode then overrides whatever dQta holds.
                Me.PreparaDati(strArt, dtrDati, dttFase, lFase, dttTco)
                If dQuantDaBarcode <> 0 Then dtrDati("dQta") = dQuantDaBarcode

                Return True
            End If


        Catch ex As Exception
            ' GestErrorCallThrow decides whether the error is rethrown as NTSException. Otherwise
            ' it is reported by a remote event, pending changes in dsShared are rolled back and
            ' the function returns its default value, False.
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            dsShared.RejectChanges()

        End Try
    End Function

End Class
