' Builds a picking path for the shared MOVPIC table. GeneraPercorso works on a copy of the table:
' it splits partly counted rows, merges rows that RigheUguali matches, and gives each row still
' lacking a location one taken from the candidates oCldPick loads into dttLottoLifo, splitting a
' row across several locations when one cannot hold its whole quantity. RitornaProssimaRigaPallet
' supplies the pallet-row number for rows produced by a split. The reworked copy replaces MOVPIC
' in dsShared and is then handed to oCldPick.SostituisciMovPic, so MOVPIC must already be loaded
' in dsShared. TrovaArticoloEAN128 stands apart: it decodes an EAN128 barcode into an article code
' and keeps the other decoded values in instance fields.
Option Strict Off
Option Explicit On

Partial Public Class CLERMPICK
    Inherits CLE__BASE


    ''' <summary>
    ''' Returns True when the path is saved or generation is skipped, and False when a best-location
    ''' search fails. A custom override can supply the result instead. In non-throw error mode it
    ''' falls off the end and so returns False.
    ''' </summary>
    Public Overridable Function GeneraPercorso(ByVal strUdC As String, ByVal strWhere As String) As Boolean
        Dim dttUBICA As DataTable
        Dim dttLottoLifo As New DataTable
        Dim i As Integer
        Dim J As Integer
        Dim K As Integer
        Dim or_drw() As DataRow
        Dim ds_drw() As DataRow
        Dim ds_row As DataRow
        Dim or_row As DataRow
        Dim drwUBICA_M As DataRow
        Dim rowUBICA As DataRow
        Dim drwUBICA As DataRow
        Dim lstFiltriChiave As ArrayList
        Dim obj As Object
        Dim arrParametri() As Object
        Dim Colli As Decimal
        Dim Quant As Decimal
        Dim dttMaxArmAdd As New DataTable
        Dim dttTabTagl As New DataTable
        Dim row_rigapall As DataRow
        Dim I_RP As Integer
        Dim row_xx_add As DataRow
        Dim j_add As Integer
        Dim dr_add As DataRow
        Dim row_add As DataRow

        Try

            obj = Nothing

            ' The two arguments are packed into the key list so a custom class can take over. If
            ' the hook reports it handled the call, its value in obj is returned and none of the
            ' standard logic runs.
            ReDim arrParametri(1)
            arrParametri(0) = strUdC
            arrParametri(1) = strWhere

            lstFiltriChiave = New ArrayList(arrParametri)

            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, lstFiltriChiave, obj) = True Then
                Return CType(obj, Boolean)
            End If

            'se trasporto successivo
            If Not (bUltimoCarico = False AndAlso lMaga <> 0) Then
                ' Generation runs only when bUltimoCarico is False and lMaga is nonzero. Every
                ' other combination returns True and leaves MOVPIC untouched.
                Return True
            End If

            'se no ubic. stock e quantità riscontrata è zero.....
            '   ...... DEVE PROCEDERE CON COMUNQUE L'ASSEGNAZIONE DELL'UBICAZIONE
            '   ...... CHE VERRA' SUCCESSIVAMENTE CANCELLATA

            dttUBICA = dsShared.Tables("MOVPIC").Copy       'x importazione struttura del datatable

            For Each row_rigapall In dttUBICA.Rows
                ' Rows with no counted quantity lose their location. It is set to a single space,
                ' which trims to empty, so the row is searched again below.
                If CLN__STD.NTSCDec(row_rigapall("mp_quantriscr")) = 0 Then row_rigapall("mp_ubicaz") = " "
            Next

            ' Walks backwards, with the bounds fixed at loop start, so rows appended here are
            ' never revisited. Appended rows carry zero counted quantity, so they would not split
            ' again anyway.
            For J = dttUBICA.Rows.Count - 1 To 0 Step -1
                row_xx_add = dttUBICA.Rows(J)

                If CLN__STD.NTSCDec(row_xx_add("mp_quantriscr")) > 0 Then

                    ' Residual still to pick. For example, mp_quant 10 with 6 counted and mp_colli
                    ' 5 with 3 counted gives Quant 4 and Colli 2. With no residual the row is left
                    ' whole.
                    Quant = CLN__STD.NTSCDec(row_xx_add("mp_quant")) - CLN__STD.NTSCDec(row_xx_add("mp_quantriscr"))
                    Colli = CLN__STD.NTSCDec(row_xx_add("mp_colli")) - CLN__STD.NTSCDec(row_xx_add("mp_colliriscr"))

                    If Quant > 0 Then

                        dttUBICA.Rows.Add()

                        dr_add = dttUBICA.Rows(dttUBICA.Rows.Count - 1)
                        dr_add.ItemArray = dttUBICA.Rows(J).ItemArray

                        ' The aggregate in the filter selects the row holding the highest mp_riga.
                        ' The new row takes one more, or 1 when no row qualifies.
                        or_drw = dttUBICA.Select("MAX(mp_riga) = mp_riga")
                        If or_drw.Length > 0 Then
                            dr_add("mp_riga") = CLN__STD.NTSCInt(or_drw(0)("mp_riga")) + 1
                        Else
                            dr_add("mp_riga") = 1
                        End If

                        ' The original row keeps only the counted part (6 and 3 in the example).
                        ' The copy carries the residual (4 and 2) with zero counted quantity and a
                        ' blank location, so it will be searched.
                        row_xx_add("mp_quant") = row_xx_add("mp_quantriscr")
                        row_xx_add("mp_colli") = row_xx_add("mp_colliriscr")

                        dr_add("mp_quant") = Quant
                        dr_add("mp_colli") = Colli
                        dr_add("mp_quantriscr") = 0
                        dr_add("mp_colliriscr") = 0
                        dr_add("mp_ubicaz") = " "
                        'x rigapall differenti assegnare una nuova riga anche se l'ubic è la stessa del pallet di partenza.
                        dr_add("mp_rigapall") = RitornaProssimaRigaPallet(dttUBICA, CLN__STD.NTSCStr(dr_add("mp_idpall")))

                    End If
                End If
                row_xx_add = Nothing
            Next

            ' Commits the added rows so the merge pass below works on Unchanged rows.
            dttUBICA.AcceptChanges()

            ' Pairwise merge: each later row that RigheUguali matches to an earlier one is summed
            ' into it and marked Deleted. Deleted rows stay in the collection until AcceptChanges,
            ' so indexes stay valid. The RowState test keeps their fields from being read, since
            ' reading a deleted row's values throws.
            For I_RP = 0 To dttUBICA.Rows.Count - 1
                row_add = dttUBICA.Rows(I_RP)
                For J_add = I_RP + 1 To dttUBICA.Rows.Count - 1
                    drwUBICA = dttUBICA.Rows(J_add)
                    If row_add.RowState <> DataRowState.Deleted AndAlso drwUBICA.RowState <> DataRowState.Deleted AndAlso RigheUguali(row_add, drwUBICA, True) Then
                        row_add("mp_colliriscr") = CLN__STD.NTSCDec(row_add("mp_colliriscr")) + CLN__STD.NTSCDec(drwUBICA("mp_colliriscr"))
                        row_add("mp_quantriscr") = CLN__STD.NTSCDec(row_add("mp_quantriscr")) + CLN__STD.NTSCDec(drwUBICA("mp_quantriscr"))

                        row_add("mp_quant") = CLN__STD.NTSCDec(row_add("mp_quant")) + CLN__STD.NTSCDec(drwUBICA("mp_quant"))
                        row_add("mp_colli") = CLN__STD.NTSCDec(row_add("mp_colli")) + CLN__STD.NTSCDec(drwUBICA("mp_colli"))

                        drwUBICA.Delete()
                    End If

                Next
            Next
            ' Physically removes the rows merged away above.
            dttUBICA.AcceptChanges()


            '---------------XX_UBICA viene creato per quelle righe che non possono essere confermate ----------------
            For Each drwUBICA In dttUBICA.Rows
                ' xx_ubica is the working location. Only rows with a blank location and no counted
                ' quantity get an empty value and enter the search; all others keep mp_ubicaz.
                If CLN__STD.NTSCStr(drwUBICA("mp_ubicaz")).Trim = "" AndAlso CLN__STD.NTSCDec(drwUBICA("mp_quantriscr")) = 0 Then
                    drwUBICA("xx_ubica") = ""
                Else
                    drwUBICA("xx_ubica") = drwUBICA("mp_ubicaz")
                End If
            Next
            '----------------------------------------------------------------------------

            For j = 0 To dttUBICA.Rows.Count - 1	'primo GIRO
                ' The upper bound is fixed at loop start, so rows split off below are never taken
                ' as rowUBICA. Those rows already have a location.
                rowUBICA = dttUBICA.Rows(j)


                ' Rows already placed while an earlier row of the same article, lot and phase was
                ' being handled are skipped.
                If CLN__STD.NTSCStr(rowUBICA("xx_ubica")) = "" Then

                    ' Ricerca ubicazione migliore                                  ' E' stata determinata in carico oppure ci troviamo in ricerca ubicazione da prel/pick
                    If CLN__STD.NTSCStr(rowUBICA("mp_tctaglia")).Trim = "" Then
                        ' 1) PESCA UBICAZIONE SENZA TCO TAGLIA
                        If oCldPick.AssociaUbicazioneMigliore(strDittaCorrente, _
                                                              lMaga, _
                                                              CLN__STD.NTSCStr(rowUBICA("mp_codart")), _
                                                              CLN__STD.NTSCInt(rowUBICA("mp_lotto")), _
                                                              CLN__STD.NTSCInt(rowUBICA("mp_fase")), _
                                                              dttLottoLifo, _
                                                              CLN__STD.NTSCStr(rowUBICA("mp_mxtipork")), _
                                                              CLN__STD.NTSCInt(rowUBICA("mp_mxanno")), _
                                                              CLN__STD.NTSCStr(rowUBICA("mp_mxserie")), _
                                                              CLN__STD.NTSCInt(rowUBICA("mp_mxnumdoc"))) = False Then

                            ' A failed search aborts the whole path. dsShared still holds the
                            ' original MOVPIC and nothing is saved.
                            Return False  'modificato x affissare calistro critico
                        Else

                            '   scalo UbicAz Addebitate
                            ds_drw = dttUBICA.Select("mp_codart = " & CLN__STD.CStrSQL(rowUBICA("mp_codart")) & " AND mp_lotto = " & CLN__STD.NTSCInt(rowUBICA("mp_lotto")) & " AND mp_fase = " & CLN__STD.NTSCInt(rowUBICA("mp_fase")) & " AND xx_ubica <> ''")


                        End If
                    Else
                        ' 2) PESCA UBICAZIONE PER TCO
                        ' Si riferisce al TCO TAGLIA corrente
                        Dim strCode1 As String = CLN__STD.NTSCStr(rowUBICA("mp_tcindtagl"))
                        ' Reads the first row of dttTabTagl for the row's mp_tcindtagl. The loop
                        ' then finds which of tb_dest01 to tb_dest24 equals mp_tctaglia, e.g. a
                        ' match in tb_dest07 passes "07". With no match, i ends at 25 and "25" is
                        ' passed on.
                        oCldPick.ValCodiceDb(strCode1, strDittaCorrente, "TABTAGL", "N", "", dttTabTagl, "", "", "")
                        i = 1
                        Do
                            If CLN__STD.NTSCStr(dttTabTagl.Rows(0)("tb_dest" & i.ToString("00"))) = CLN__STD.NTSCStr(rowUBICA("mp_tctaglia")) Then Exit Do
                            i = i + 1
                        Loop Until i > 24

                        ' Same search as the plain branch, but restricted by the size index and
                        ' size code.
                        If oCldPick.AssociaUbicazioneMiglioreTCO(strDittaCorrente, _
                                                                 lMaga, _
                                                                 CLN__STD.NTSCStr(rowUBICA("mp_codart")), _
                                                                 CLN__STD.NTSCInt(rowUBICA("mp_lotto")), _
                                                                 CLN__STD.NTSCInt(rowUBICA("mp_fase")), _
                                                                 i.ToString("00"), _
                                                                 CLN__STD.NTSCStr(rowUBICA("mp_tctaglia")), _
                                                                 dttLottoLifo, _
                                                                 CLN__STD.NTSCStr(rowUBICA("mp_mxtipork")), _
                                                                 CLN__STD.NTSCInt(rowUBICA("mp_mxanno")), _
                                                                 CLN__STD.NTSCStr(rowUBICA("mp_mxserie")), _
                                                                 CLN__STD.NTSCInt(rowUBICA("mp_mxnumdoc"))) = False Then

                            ' As in the plain branch, a failed search aborts without saving.
                            Return False  'modificato x affissare calistro critico
                        Else

                            '   scalo UbicAz Addebitate
                            ds_drw = dttUBICA.Select("mp_codart = " & CLN__STD.CStrSQL(rowUBICA("mp_codart")) _
                                                                                        & " AND mp_lotto = " & CLN__STD.NTSCInt(rowUBICA("mp_lotto")) _
                                                                                        & " AND mp_fase = " & CLN__STD.NTSCInt(rowUBICA("mp_fase")) _
                                                                                        & " AND mp_tctaglia = " & CLN__STD.CStrSQL(rowUBICA("mp_tctaglia")) _
                                                                                        & " AND xx_ubica <> ''")
                        End If 'non trovato
                    End If     'tco tg

                    ' ds_drw holds the group's rows that already have a location. The quantity
                    ' counted at each of those locations is taken off lp_esist of the matching
                    ' candidate, so that stock is not handed out again.
                    For Each ds_row In ds_drw
                        For Each drwUBICA_M In dttLottoLifo.Select("lp_ubicaz = " & CLN__STD.CStrSQL(ds_row("mp_ubicaz")))
                            drwUBICA_M("lp_esist") = CLN__STD.NTSCDec(drwUBICA_M("lp_esist")) - CLN__STD.NTSCDec(ds_row("mp_quantriscr"))
                        Next
                    Next
                    ' Now selects the group's rows still lacking a location. In the size branch
                    ' they are also filtered by mp_tctaglia.
                    If CLN__STD.NTSCStr(rowUBICA("mp_tctaglia")).Trim = "" Then
                        ds_drw = dttUBICA.Select("mp_codart = " & CLN__STD.CStrSQL(rowUBICA("mp_codart")) _
                                                                                    & " AND mp_lotto = " & CLN__STD.NTSCInt(rowUBICA("mp_lotto")) _
                                                                                    & " AND mp_fase = " & CLN__STD.NTSCInt(rowUBICA("mp_fase")) _
                                                                                    & " AND xx_ubica = ''")   ' a cui è stata assegnata ubic in automatico - condizione con mp_ubicaz = '' si mette in test dello scaricatore.
                    Else
                        ds_drw = dttUBICA.Select("mp_codart = " & CLN__STD.CStrSQL(rowUBICA("mp_codart")) _
                                                                 & " AND mp_lotto = " & CLN__STD.NTSCInt(rowUBICA("mp_lotto")) _
                                                                 & " AND mp_fase = " & CLN__STD.NTSCInt(rowUBICA("mp_fase")) _
                                                                 & " AND mp_tctaglia = " & CLN__STD.CStrSQL(rowUBICA("mp_tctaglia")) _
                                                                 & " AND xx_ubica = ''")   ' a cui è stata assegnata ubic in automatico - condizione con mp_ubicaz = '' si mette in test dello scaricatore.
                    End If

                    ' Each unplaced row takes candidates in dttLottoLifo order. It moves on to the
                    ' next candidate only after exhausting the current one. A row that exhausts
                    ' every candidate stays without a location, holding its reduced quantity.
                    For Each row_add In ds_drw      'secondo giro

                        For Each or_row In dttLottoLifo.Rows
                            If CLN__STD.NTSCDec(or_row("lp_esist")) > 0 Then
                                ' The candidate covers the whole row: the row takes that location
                                ' and route, and the candidate's stock is reduced.
                                If CLN__STD.NTSCDec(or_row("lp_esist")) >= CLN__STD.NTSCDec(row_add("mp_quant")) Then

                                    row_add("xx_ubica") = or_row("lp_ubicaz")
                                    row_add("xx_proposta") = or_row("au_percorso")


                                    'x rigapall differenti assegnare una nuova riga anche se l'ubic è la stessa del pallet di partenza.
                                    or_row("lp_esist") = CLN__STD.NTSCDec(or_row("lp_esist")) - CLN__STD.NTSCDec(row_add("mp_quant"))
                                    ' Jumps to the Next of the row loop, skipping the remaining
                                    ' candidates for this row.
                                    GoTo _End
                                Else

                                    ' The candidate covers only part of the row. A copy of the row
                                    ' takes all of the candidate's stock, and the original keeps
                                    ' the remainder for the next candidate.
                                    dttUBICA.Rows.Add()
                                    dr_add = dttUBICA.Rows(dttUBICA.Rows.Count - 1)
                                    dr_add.ItemArray = row_add.ItemArray
                                    ' The new mp_riga starts one above the maximum MaxRigaMovPic
                                    ' returns for this pick and pick row. It is then raised past
                                    ' any value already used in dttUBICA, and is 1 when nothing is
                                    ' returned.
                                    oCldPick.MaxRigaMovPic(strDittaCorrente, CLN__STD.NTSCInt(row_add("mp_idpick")), CLN__STD.NTSCInt(row_add("mp_rigapick")), dttMaxArmAdd)

                                    If dttMaxArmAdd.Rows.Count > 0 Then
                                        K = CLN__STD.NTSCInt(dttMaxArmAdd.Rows(0)("xx_movpic")) + 1

                                        Do While dttUBICA.Select("mp_riga = " & K).Length > 0
                                            K = K + 1
                                        Loop
                                        dr_add("mp_riga") = K
                                    Else
                                        dr_add("mp_riga") = 1
                                    End If

                                    dr_add("xx_ubica") = or_row("lp_ubicaz")
                                    dr_add("xx_proposta") = or_row("au_percorso")

                                    ' Colli scale with quantity. This uses the copy's full
                                    ' quantity, so mp_quant must be overwritten afterwards.
                                    ' Example: quant 10, colli 5, stock 4 gives the copy 2 colli
                                    ' and quant 4.
                                    If CLN__STD.NTSCDec(dr_add("mp_colli")) <> 0 Then
                                        dr_add("mp_colli") = (CLN__STD.NTSCDec(dr_add("mp_colli")) * CLN__STD.NTSCDec(or_row("lp_esist"))) / CLN__STD.NTSCDec(dr_add("mp_quant"))
                                    Else
                                        dr_add("mp_colli") = 0
                                    End If

                                    dr_add("mp_quant") = or_row("lp_esist")

                                    ' The remainder keeps the rest of the colli. In the example
                                    ' this is 5*(10-4)/10 = 3, leaving quant 6.
                                    If CLN__STD.NTSCDec(row_add("mp_colli")) <> 0 Then
                                        row_add("mp_colli") = (CLN__STD.NTSCDec(row_add("mp_colli")) * (CLN__STD.NTSCDec(row_add("mp_quant")) - CLN__STD.NTSCDec(or_row("lp_esist")))) _
                                                              / CLN__STD.NTSCDec(row_add("mp_quant"))
                                    Else
                                        row_add("mp_colli") = 0
                                    End If

                                    row_add("mp_quant") = CLN__STD.NTSCDec(row_add("mp_quant")) - CLN__STD.NTSCDec(or_row("lp_esist"))
                                    ' The remainder gets a new pallet row number; the split-off
                                    ' copy keeps the original one.
                                    row_add("mp_rigapall") = RitornaProssimaRigaPallet(dttUBICA, CLN__STD.NTSCStr(row_add("mp_idpall")))

                                    ' This candidate is now fully used and is ignored by later
                                    ' rows.
                                    or_row("lp_esist") = 0

                                End If
                            End If

                        Next
_End:
                    Next

                    ' Once no candidate has stock left, the group's rows still unplaced fall back
                    ' to a default location. This is the stock location when bProponiUbicStock is
                    ' set, else xx_ubicm. The filter here does not include mp_tctaglia.
                    If dttLottoLifo.Select("lp_esist > 0").Length = 0 Then
                        or_drw = dttUBICA.Select("mp_codart = " & CLN__STD.CStrSQL(rowUBICA("mp_codart")) _
                                                                & " AND mp_lotto = " & CLN__STD.NTSCInt(rowUBICA("mp_lotto")) _
                                                                & " AND mp_fase = " & CLN__STD.NTSCInt(rowUBICA("mp_fase")) _
                                                                & " AND xx_ubica = ''")    'si é adesso pronta(è ubicata in automatico) nelma eventualmente da creare al volo nella conferma
                        For Each or_row In or_drw
                            'CR567- Gestione ubicaz.STOCK su qta eccedente - assegnazione automatica
                            If bProponiUbicStock Then                                                          'CR567
                                or_row("xx_ubica") = or_row("ar_ubicst")
                            Else
                                or_row("xx_ubica") = or_row("xx_ubicm")
                            End If                                                                             'CR567
                        Next
                    End If
                End If
                rowUBICA = Nothing
            Next        'primo GIRO

            ' A DataSet cannot hold two tables with the same name, so the old MOVPIC is removed
            ' before the renamed copy is added.
            dsShared.Tables.Remove("MOVPIC")

            dttUBICA.TableName = "MOVPIC"
            dsShared.Tables.Add(dttUBICA.Copy)

            ' Persists the rebuilt MOVPIC for the given unit and filter.
            oCldPick.SostituisciMovPic(strDittaCorrente, strUdC, strWhere, dsShared)      'ikon 5057

            Return True

        Catch ex As Exception
            ' GestErrorCallThrow picks between rethrowing as NTSException and reporting through a
            ' remote event. The same pattern closes every method here.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns one above the highest pallet row for strPallet, comparing the in-memory table with
    ''' the database.
    ''' </summary>
    Public Overridable Function RitornaProssimaRigaPallet(ByVal dttMovPic As DataTable, ByVal strPallet As String) As Integer
        Dim i_rp As Integer = 0

        Dim dttmax_rp As DataTable = Nothing
        Dim drw_rp() As DataRow
        Try
            ' Works on a committed copy so the caller's table and its row states are left
            ' untouched.
            dttmax_rp = dttMovPic.Copy
            dttmax_rp.AcceptChanges()
            ' Sorted descending, so the first match holds the local maximum. With no match it
            ' stays 0.
            drw_rp = dttmax_rp.Select("mp_idpall = " & CLN__STD.CStrSQL(strPallet), "mp_rigapall DESC")
            If drw_rp.Length > 0 Then i_rp = CLN__STD.NTSCInt(drw_rp(0)("mp_rigapall"))

            ' Reads xx_maxriga from the first row MaxRigaPall leaves in dttmax_rp. For example, a
            ' local maximum of 3 and a database maximum of 5 give 6.
            oCldPick.MaxRigaPall(strDittaCorrente, strPallet, dttmax_rp)
            If dttmax_rp.Rows.Count > 0 Then
                If CLN__STD.NTSCInt(dttmax_rp.Rows(0)("xx_maxriga")) > i_rp Then
                    i_rp = CLN__STD.NTSCInt(dttmax_rp.Rows(0)("xx_maxriga"))
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

        ' With no pallet rows anywhere the result is 1. In non-throw error mode it returns
        ' whatever maximum was found before the error, plus one.
        Return i_rp + 1
    End Function

    ''' <summary>
    ''' Returns False when the barcode cannot be transcoded. Otherwise it sets strCodartOut and the
    ''' barcode fields below, then returns True.
    ''' </summary>
    Public Overridable Function TrovaArticoloEAN128(ByVal strIn As String, ByRef strCodartOut As String) As Boolean
        Dim dtb As DataTable = Nothing
        Try
            ' In this mode the barcode comes from oApp.IS_BarcodeRead. That value is cleared after
            ' being taken, so it is used only once.
            If IsBis() Then
                Me.strEAN128Barcode = oApp.IS_BarcodeRead
                oApp.IS_BarcodeRead = ""
            End If
            ' The transcoding fills dtb with the decoded values. On failure the instance fields
            ' below keep their previous values.
            If Not CType(oCleComm, CLELBMENU).TrascodificaBarcodeEan128(strDittaCorrente, "BSRMRICM", strIn, Me.strEAN128Barcode, dtb) Then Return False
            ' Each value is pulled from dtb by name through TrovaArticoloEAN128_RitornaDato.
            ' Phase, colli and quantity are converted to numbers.
            strCodartOut = TrovaArticoloEAN128_RitornaDato(dtb, "Articolo")
            Me.nFaseArticoloDaBarcode = NTSCInt(TrovaArticoloEAN128_RitornaDato(dtb, "Fase"))
            Me.strUnMisDaBarcode = TrovaArticoloEAN128_RitornaDato(dtb, "UnitaMisura")
            Me.dColliDaBarcode = NTSCDec(TrovaArticoloEAN128_RitornaDato(dtb, "Colli"))
            Me.dQuantDaBarcode = NTSCDec(TrovaArticoloEAN128_RitornaDato(dtb, "Quantita"))
            Me.strEAN128Lotto = TrovaArticoloEAN128_RitornaDato(dtb, "Lotto")
            Me.strEAN128DtProd = TrovaArticoloEAN128_RitornaDato(dtb, "DataProduzione")             'IKON 8282
            Me.strEAN128DtScad = TrovaArticoloEAN128_RitornaDato(dtb, "DataScadenza")               'IKON 8282
            Me.strEAN128Matric = TrovaArticoloEAN128_RitornaDato(dtb, "Matricola")                  'IKON 8282
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

End Class
