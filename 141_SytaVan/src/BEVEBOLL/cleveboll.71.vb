' Builds and consumes the goods-on-approval (c/visione) balances for the document being edited.
' CreaSaldiCtoVisione picks the warehouse from the header's stock causals and loads the open
' balances into the SALDI table. It then subtracts what the document's lines already take from
' those balances and hooks the grid column events. InserisciDaCtoVisione unhooks those events and
' turns every balance row with a quantity to release into a document line, adding kit children and
' serial-number detail. InserisciDettaglioMatricoleDaContoVisione is called once per inserted line
' and relies on that line being the last row of dttEC.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_DB_SQL
Imports System.Math
Imports SytaVan.CLN_SR_RIF
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STR
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLN__CFG
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    'NOTE PER IMPLEMENTAZIONE C/VISIONE
    '---------------------------------------------------------------
    '22/10/2010 - richiede modifiche epnfa e menu (zoom) 
    '>>menu adeguato e caricata tabld
    '>>modificata epnfa e modificato spzom - c/lavoro

    '---------------------------------------------------------------------
    Public Overridable Function CreaSaldiCtoVisione(ByRef dsSaldi As DataSet) As Boolean
        '---------------------------------------------------------------------
        'PRENDO I DATI DELLE RIGHE DOVE SONO SPECIFICATI TIPORK, ANNO, SERIE E NUMERO
        'ALTRIMENTI SE IL DOCUMENTO FOSSE DEL RIGEL POTREBBERO ESSERCI PIU RIGHE
        'CON LA STESSA CHIVE 

        Dim nMagaz As Integer = 0
        Dim rPer As DataRow
        Dim dttTabucam As New DataTable
        Dim dtr As DataRow
        Dim rSaldi() As DataRow = Nothing
        Dim rSaldiS() As DataRow = Nothing
        Dim nn As Integer = 0

        Try
            rPer = dttET.Rows(0)

            ' Header type "T" is rejected here, before any lookup is done.
            If dttET.Rows(0)("et_tipork").ToString = "T" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129605732295898437, "Funzione non utilizzabile nei Carichi da produzione")))
                Return False
            End If

            'verifica se almeno una causale scarica il magazzino 
            oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0)("et_causale")).ToString _
                                  , strDittaCorrente, "TABCAUM", "N", "", dttTabucam, "", "", "")
            ' The main causal decides first: if its stock type is "U", the header's warehouse 1 is
            ' used, and a zero warehouse stops the operation.
            If dttTabucam.Rows(0)("tb_tipcaum").ToString = "U" Then
                nMagaz = NTSCInt(dttET.Rows(0)("et_magaz"))
                If nMagaz = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129605718270263672, _
                     "ATTENZIONE: Indicare prima in testata documento il magazzino 1 da cui scaricare il c/to visione. Operazione annullata")))
                    Return False
                End If
            End If

            ' The secondary causal of the header causal is tried only when the main causal picked
            ' no warehouse. A "U" result uses warehouse 2 (et_magaz2) instead of warehouse 1.
            If nMagaz = 0 And NTSCInt(dttTabucamTesta.Rows(0)("tb_causec")) <> 0 Then
                oCldBoll.ValCodiceDb(NTSCInt(dttTabucamTesta.Rows(0)("tb_causec")).ToString _
                    , strDittaCorrente, "TABCAUM", "N", "", dttTabucam, "", "", "")
                If dttTabucam.Rows(0)("tb_tipcaum").ToString = "U" Then
                    nMagaz = NTSCInt(dttET.Rows(0)("et_magaz2"))
                    If nMagaz = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129605718864892578, _
                         "ATTENZIONE: Indicare prima in testata documento il magazzino 2 da cui scaricare il c/to visione. Operazione annullata")))
                        Return False
                    End If
                End If
            End If

            ' This is reached with zero when neither causal has type "U", or when there is no
            ' secondary causal.
            If nMagaz = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129605717632509766, _
                        "ATTENZIONE: nessuna delle causali di magazzino di testata scaricano il c/to visione. Operazione annullata")))
                Return False
            End If

            'carica tutti i saldi come se si trattasse di c/lavoro 
            If Not oCldBoll.CreaSaldiCtoVisione(strDittaCorrente, rPer("et_tipork").ToString _
                , NTSCInt(rPer("et_anno")), rPer("et_serie").ToString, NTSCInt(rPer("et_numdoc")) _
                , nMagaz, NTSCInt(rPer("et_conto")), NTSCInt(rPer("et_coddest")), strCodArtCV, nFaseCV, dsSaldi _
                , oCleComm.ListaModelliCheSonoEvasiDaModello(strDittaCorrente, NTSCStr(rPer("et_modellidoc"))), bVis_Cto_Vis_Tutte_Destin) Then

                Return False

            End If


            'una volta caricati tutti i saldi di c/visione 
            'va eliminato qt mancante delle righe caricate in bolla originariamente 
            '(sulla testata non deve esserci riferimento al documento originale)

            rPer = Nothing

            ' For each document line that already refers to an approval line, taken from the
            ' chosen warehouse (as warehouse 1 or 2), the quantity already taken is removed from
            ' the matching balance. The full approval key is used, together with article and
            ' phase. Only the first matching balance row is reduced.
            If dsSaldi.Tables("SALDI").Rows.Count > 0 Then
                For Each dtr In dttEC.Rows
                    If NTSCInt(dtr("ec_cvnum")) <> 0 And (nMagaz = NTSCInt(dtr("ec_magaz")) Or nMagaz = NTSCInt(dtr("ec_magaz2"))) Then
                        rSaldi = dsSaldi.Tables("SALDI").Select("mm_codart = " & CStrSQL(NTSCStr(dtr("ec_codart"))) & _
                                                           " AND mm_fase = " & NTSCInt(dtr("ec_fase")) & _
                                                           " AND mm_cvtipo = " & CStrSQL(dtr("ec_cvtipo")) & _
                                                           " AND mm_cvanno = " & NTSCInt(dtr("ec_cvanno")) & _
                                                           " AND mm_cvserie = " & CStrSQL(dtr("ec_cvserie")) & _
                                                           " AND mm_cvnum = " & NTSCInt(dtr("ec_cvnum")) & _
                                                           " AND mm_cvriga = " & NTSCInt(dtr("ec_cvriga")))

                        If rSaldi.Length > 0 Then
                            ' Example: a residual of 10 and a line quantity of 4 leave 6. A line
                            ' of 10 leaves 0, and the row is then deleted below.
                            rSaldi(0)("mm_qtares") = NTSCDec(rSaldi(0)("mm_qtares")) - NTSCDec(dtr("ec_quant"))

                            ' With size management on, the 24 per-size residuals are reduced as
                            ' well. The size quantities come from the dttECTC row that has the
                            ' same document key and line number.
                            If bModTCO Then

                                'Fa inizio calcola qta dalle taglie
                                rSaldiS = dttECTC.Select("ec_tipork = " & CStrSQL(dtr("ec_tipork")) & " AND ec_anno = " & NTSCInt(dtr("ec_anno")) & _
                                " AND ec_serie = " & CStrSQL(dtr("ec_serie")) & " AND ec_numdoc = " & NTSCInt(dtr("ec_numdoc")) & " AND ec_riga = " & NTSCInt(dtr("ec_riga")))
                                If rSaldiS.Length > 0 Then
                                    For nn = 1 To 24 'scaricamento qta singole taglie
                                        rSaldi(0)("mm_qtares_" & nn.ToString("00")) = NTSCDec(rSaldi(0)("mm_qtares_" & nn.ToString("00"))) - NTSCDec(rSaldiS(0)("ec_quant" & nn.ToString("00")))
                                    Next
                                End If 'fine calcola qta dalle taglie
                            End If
                            ' The row is deleted only when the residual is exactly zero. Negative
                            ' or positive residuals stay in the table.
                            If NTSCDec(rSaldi(0)("mm_qtares")) = 0 Then rSaldi(0).Delete()
                        End If
                    End If
                Next
            End If

            ' AcceptChanges commits the reductions and physically removes the deleted rows. The
            ' table then starts clean for the user's edits.
            dsSaldi.AcceptChanges()

            ' The column handlers are attached only after the adjustments above, so those changes
            ' do not fire them. InserisciDaCtoVisione detaches them again before it inserts the
            ' lines.
            AddHandler dsSaldi.Tables("SALDI").ColumnChanging, AddressOf Me.BeforeColUpdate_SALDICV
            AddHandler dsSaldi.Tables("SALDI").ColumnChanged, AddressOf Me.AfterColUpdate_SALDICV

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            dttTabucam.Clear()
        End Try

    End Function


    '----------------------------------------------------------
    Public Overridable Function InserisciDaCtoVisione(ByRef dttSaldi As DataTable, ByRef dttMovmatr As DataTable) As Boolean
        '----------------------------------------------------------------
        'inserisce le righe dal contovisione alla bolla
        'viene attivata solo l'event per la quantita di c/visione cosi da 
        'rispettare la stessa proporzione delle taglie

        Dim rSaldo As DataRow
        Dim dttKit As DataTable

        Try

            ' The SALDI column handlers are removed so that the insertion code does not trigger
            ' them.
            RemoveHandler dttSaldi.ColumnChanging, AddressOf Me.BeforeColUpdate_SALDICV
            RemoveHandler dttSaldi.ColumnChanged, AddressOf Me.AfterColUpdate_SALDICV

            bSaltaAfterInsert = True
            bInInsertArticoDaZoom = True 'impedisce che venga mandato in base alla giacenza in magazzino
            bInImportRigheC_Lav = True

            Dim strSortRow As String
            strSortRow = "mm_codart, mm_fase"
            ' Lines are inserted by article and phase, or, when bOrdineCvisione is set, in the
            ' order of the approval documents and their lines.
            If bOrdineCvisione Then strSortRow = "mm_cvtipo, mm_cvanno, mm_cvserie, mm_cvnum, mm_cvriga"


            ' Select returns a snapshot array, so changes to dttSaldi during the loop do not
            ' affect which rows are visited.
            For Each rSaldi As DataRow In dttSaldi.Select("mm_quadaeva <> 0", strSortRow)

                ' A balance row whose line cannot be added is skipped, and so are its serials and
                ' kit children. Processing then moves on to the next row.
                If Not InserisciDaCtoVisione_AggiungiRiga(rSaldi, 1D) Then
                    GoTo Prossimo

                Else

                    '******************************************************************************************
                    'INSERISCE IL DETTAGLIO MATRICOLE DALLE MOVMATR AL MOVMATR 
                    '******************************************************************************************
                    If Not InserisciDettaglioMatricoleDaContoVisione(dttMovmatr) Then
                        GoTo Prossimo
                    End If

                    '{GESTIONE KIT - inizio }
                    If NTSCStr(rSaldi("mm_flkit")).Trim() <> "" Then
                        If NTSCDec(rSaldi("mm_qtares")) <> 0 Then

                            dttKit = oCldBoll.TrovaFigliKit(strDittaCorrente, NTSCStr(rSaldi("mm_cvtipo")), NTSCInt(rSaldi("mm_cvanno")), NTSCStr(rSaldi("mm_cvserie")), NTSCInt(rSaldi("mm_cvnum")), NTSCInt(rSaldi("mm_cvriga")))
                            ' The child lines are linked to the parent through mm_ktriga. The
                            ' parent's line number is taken from the last row of dttEC, which is
                            ' expected to be the line just added.
                            Dim n As Integer = NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1)("ec_riga"))

                            For Each oRiga As DataRow In dttKit.Rows
                                oRiga("mm_ktriga") = n

                                For nn As Integer = 1 To 24
                                    If NTSCInt(oRiga("mm_quadaeva_" & nn.ToString("00"))) <> 0 Then
                                        ' Each child size quantity is scaled by the share of the
                                        ' parent being released. Example: a size quantity of 4, a
                                        ' parent original quantity of 10 and a quantity to release
                                        ' of 5 give 4 / 10 * 5 = 2.
                                        oRiga("mm_quadaeva_" & nn.ToString("00")) = NTSCInt(oRiga("mm_quadaeva_" & nn.ToString("00"))) / NTSCDec(rSaldi("mm_qtaorig")) * NTSCDec(rSaldi("mm_quadaeva"))

                                    End If
                                Next

                                ' The child is added with the same ratio, here 5 / 10 = 0.5. The
                                ' result of this call is not checked, so a failed child does not
                                ' stop the loop.
                                InserisciDaCtoVisione_AggiungiRiga(oRiga, NTSCDec(rSaldi("mm_quadaeva")) / NTSCDec(rSaldi("mm_qtaorig")))

                            Next

                        End If
                    End If
                    '{GESTIONE KIT - fine }

                End If

' This label is the common jump target that skips the rest of the current balance row.
Prossimo:
            Next

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        Finally
            bInInsertArticoDaZoom = False
            bSaltaAfterInsert = False
            bInImportRigheC_Lav = False
        End Try

    End Function


    '-------------------------------------------------------------------------------
    Public Overridable Function InserisciDettaglioMatricoleDaContoVisione(ByRef dttMovmatr As DataTable) As Boolean
        '-------------------------------------------------------------------------------
        Dim nRigaa As Integer = 0
        Dim nn As Integer = 0
        Dim rEC() As DataRow = Nothing
        Dim rMovmatrDest() As DataRow = Nothing
        Dim movmMAX() As DataRow = Nothing
        Try

            If dttMovmatr Is Nothing OrElse dttMovmatr.Rows.Count = 0 Then Return True

            For nn = 0 To dttMovmatr.Rows.Count - 1
                With dttMovmatr.Rows(nn)
                    ' A serial is handled only when its approval key (the xxx_ fields) matches the
                    ' last dttEC line's approval reference. Serials that belong to other approval
                    ' lines are ignored in this call.
                    rEC = dttEC.Select("ec_cvtipo = " & CStrSQL(NTSCStr(.Item("xxx_tipork"))) _
                                                      & " AND ec_cvanno = " & NTSCInt(.Item("xxx_anno")) _
                                                      & " AND ec_cvserie = " & CStrSQL(NTSCStr(.Item("xxx_serie"))) _
                                                      & " AND ec_cvnum = " & NTSCInt(.Item("xxx_numdoc")) _
                                                      & " AND ec_cvriga = " & NTSCInt(.Item("xxx_riga")) _
                                                      & " AND ec_riga = " & NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1)("ec_riga")))
                End With

                If rEC.Length > 0 Then
                    With rEC(0)

                        rMovmatrDest = dsShared.Tables("MOVMATR").Select("mma_tipork = " _
                                                & CStrSQL(NTSCStr(.Item("ec_tipork"))) _
                                                & " AND mma_anno = " & NTSCInt(.Item("ec_anno")) _
                                                & " AND mma_serie = " & CStrSQL(NTSCStr(.Item("ec_serie"))) _
                                                & " AND mma_numdoc = " & NTSCInt(.Item("ec_numdoc")) _
                                                & " AND mma_riga = " & NTSCInt(.Item("ec_riga")) _
                                                & " AND mma_matric = " & CStrSQL(NTSCStr(dttMovmatr.Rows(nn)("xxx_matric"))))

                        'verifica se esiste già la matricola
                        If rMovmatrDest.Length > 0 Then
                            rMovmatrDest(0)("mma_quant") = NTSCDec(dttMovmatr.Rows(nn)("xxx_quant"))
                        Else
                            nRigaa = 1
                            ' The new sub-line number is the highest mma_rigaa on the line plus
                            ' one, or 1 if the line has none. For example, existing 1, 2 and 3
                            ' give 4.
                            movmMAX = dsShared.Tables("MOVMATR").Select("mma_tipork = " _
                                                & CStrSQL(NTSCStr(.Item("ec_tipork"))) _
                                                & " AND mma_anno = " & NTSCInt(.Item("ec_anno")) _
                                                & " AND mma_serie = " & CStrSQL(NTSCStr(.Item("ec_serie"))) _
                                                & " AND mma_numdoc = " & NTSCInt(.Item("ec_numdoc")) _
                                                & " AND mma_riga = " & NTSCInt(.Item("ec_riga")), "mma_rigaa DESC")
                            If movmMAX.Length > 0 Then nRigaa = NTSCInt(movmMAX(0)("mma_rigaa")) + 1

                            'aggiunge riga su movmatr
                            dsShared.Tables("MOVMATR").Rows.Add(dsShared.Tables("MOVMATR").NewRow)

                            ' All fields refer to the row just added, which is the last row of
                            ' MOVMATR.
                            dsShared.Tables("MOVMATR").Rows(dsShared.Tables("MOVMATR").Rows.Count - 1)("codditt") = strDittaCorrente
                            dsShared.Tables("MOVMATR").Rows(dsShared.Tables("MOVMATR").Rows.Count - 1)("mma_tipork") = NTSCStr(.Item("ec_tipork"))
                            dsShared.Tables("MOVMATR").Rows(dsShared.Tables("MOVMATR").Rows.Count - 1)("mma_anno") = NTSCInt(.Item("ec_anno"))
                            dsShared.Tables("MOVMATR").Rows(dsShared.Tables("MOVMATR").Rows.Count - 1)("mma_serie") = NTSCStr(.Item("ec_serie"))
                            dsShared.Tables("MOVMATR").Rows(dsShared.Tables("MOVMATR").Rows.Count - 1)("mma_numdoc") = NTSCInt(.Item("ec_numdoc"))
                            dsShared.Tables("MOVMATR").Rows(dsShared.Tables("MOVMATR").Rows.Count - 1)("mma_riga") = NTSCInt(.Item("ec_riga"))
                            dsShared.Tables("MOVMATR").Rows(dsShared.Tables("MOVMATR").Rows.Count - 1)("mma_rigaa") = nRigaa
                            dsShared.Tables("MOVMATR").Rows(dsShared.Tables("MOVMATR").Rows.Count - 1)("mma_quant") = NTSCDec(dttMovmatr.Rows(nn)("xxx_quant"))
                            dsShared.Tables("MOVMATR").Rows(dsShared.Tables("MOVMATR").Rows.Count - 1)("mma_matric") = NTSCStr(dttMovmatr.Rows(nn)("xxx_matric"))
                            dsShared.Tables("MOVMATR").Rows(dsShared.Tables("MOVMATR").Rows.Count - 1)("mma_note") = System.DBNull.Value

                        End If

                        ' AcceptChanges leaves the updated or added row in the Unchanged state. It
                        ' is applied after every serial.
                        dsShared.Tables("MOVMATR").AcceptChanges()

                    End With
                End If
            Next

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try

    End Function


End Class
