' Rebuilds the body of the current document from the delivery notes that a deferred invoice was
' made from. Given the invoice header in dttFdin, it lists the linked delivery notes. It opens
' each one in turn and appends a reference row, then copies every warehouse row into dttEC, along
' with its cut-size quantities and serial numbers. Each new row goes through RecordSalva, and a
' rejected row is removed with its child rows. The flags bInImportRigheOrd, bInDuplicadoc and
' bEliminaMessaggioCambioDatiTest are forced on during the copy and reset in Finally, and totals
' are recalculated once at the end.
Imports SytaVan.CLDCOSDO
Imports DevExpress.XtraLayout
Imports SytaVan.CLD__BASE
Imports SytaVan.CLDARDIS
Imports SytaVan.CLDDDTDI
Imports SytaVan.CLDARMOD
Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU
#Region "Public Function"

    ''' <summary>
    ''' Importazione da Fatture Differite
    ''' </summary>
    ''' <param name="dttFdin"></param>
    ''' <returns></returns>
    Public Overridable Function ImportaCorpoFdin(ByRef dttFdin As DataTable) As Boolean
        ' Receives the list of delivery notes linked to the invoice; each row supplies tm_tipork,
        ' tm_anno, tm_serie, tm_numdoc and tm_datdoc for opening the note and building its
        ' reference line.
        Dim dttFtdiOriginali As New DataTable
        Dim dttFtdi As New DataTable
        ' Holds one opened delivery note at a time; its MOVMAG, MOVMAGTC and MOVMATR tables are
        ' the sources of the copied rows.
        Dim dtsFtdi As New DataSet
        Dim iCountRate As Integer = 0
        Dim iRighe As Integer = 0
        ' Keeps the new ec_riga of the most recent kit parent row, so that the component rows
        ' after it can point at the renumbered parent.
        Dim iRigaKit As Integer = 0
        ' Saves the caller's value of this flag because the row loop forces it to True; Finally
        ' puts this saved value back.
        Dim bElimMess As Boolean = bEliminaMessaggioCambioDatiTest

        Dim e As NTSEventArgs
        ' Set to True only by a YES answer and never reset to False within the call, so one YES
        ' also excludes 'B' rows of the delivery notes processed after it.
        Dim bEliminaNCAEmessa As Boolean = False

        Try
            ' An empty invoice header counts as success with nothing imported.
            If dttFdin.Rows.Count = 0 Then
                Return True
            End If
            ' Only the first row of dttFdin is read. Its type, year, series and number identify
            ' the invoice, and any failure of the lookup aborts the import.
            If oCldBoll.GetDDTFtDiff(strDittaCorrente, CLN__STD.NTSCStr(dttFdin.Rows(0)("tm_tipork")),
                                     CLN__STD.NTSCInt(dttFdin.Rows(0)("tm_anno")), CLN__STD.NTSCStr(dttFdin.Rows(0)("tm_serie")),
                                     CLN__STD.NTSCInt(dttFdin.Rows(0)("tm_numdoc")), dttFtdiOriginali) = False Then
                Return False
            End If
            ' An invoice with no linked delivery notes is a success that adds no rows.
            If dttFtdiOriginali.Rows.Count = 0 Then
                Return True
            End If
            ' The reference line added for each delivery note uses article code "D", so that
            ' article must exist before any row is added; otherwise the user is told and the
            ' import stops.
            If oCldBoll.ValCodiceDb("D", strDittaCorrente, "ARTICO", "S") = False Then
                e = New NTSEventArgs("", oApp.Tr(Me, 131872793944996583, "Per utilizzare questa funzione è necessario che nell'anagrafica articoli sia presente l'articolo 'D'"))
                ThrowRemoteEvent(e)
                Return False
            End If

            ' The agent codes are copied into the current header from the same dttFdin row on
            ' every pass, so they are identical for every delivery note.
            For Each rwFdit As DataRow In dttFtdiOriginali.Rows
                dttET.Rows(0)("et_codagen") = dttFdin.Rows(0)("tm_codagen")
                dttET.Rows(0)("et_codagen2") = dttFdin.Rows(0)("tm_codagen2")
                dttET.Rows(0)("et_codagen3") = dttFdin.Rows(0)("tm_codagen3")
                dttET.Rows(0)("et_codagen4") = dttFdin.Rows(0)("tm_codagen4")
                dttET.Rows(0)("et_codagen5") = dttFdin.Rows(0)("tm_codagen5")
                dttET.Rows(0)("et_codagen6") = dttFdin.Rows(0)("tm_codagen6")
                dttET.Rows(0)("et_codagen7") = dttFdin.Rows(0)("tm_codagen7")
                dttET.Rows(0)("et_codagen8") = dttFdin.Rows(0)("tm_codagen8")
                dttET.Rows(0)("et_codagen9") = dttFdin.Rows(0)("tm_codagen9")
                dttET.Rows(0)("et_codagen10") = dttFdin.Rows(0)("tm_codagen10")
                ' Each delivery note is loaded into a fresh DataSet, so no table from the previous
                ' note survives into this one.
                dtsFtdi.Clear()
                dtsFtdi = New DataSet
                ' If a delivery note cannot be opened, the import returns False; rows already
                ' added for earlier notes stay in dttEC.
                If Not oCldBoll.ApriDocumento(strDittaCorrente, False,
                        CLN__STD.NTSCStr(rwFdit("tm_tipork")), CLN__STD.NTSCInt(rwFdit("tm_anno")),
                        CLN__STD.NTSCStr(rwFdit("tm_serie")), CLN__STD.NTSCInt(rwFdit("tm_numdoc")), dtsFtdi,
                        bModTCO, False, 0) Then
                    Return False
                End If
                ' Adds the reference row, then overwrites its description with the note's number
                ' and series. For example, number 15 with series "B" gives "15/B", while a blank
                ' series gives just "15", followed by the date as dd/MM/yy.
                If Not AggiungiRigaCorpo(False, "D", 0, 0, 0, 0) Then Return False
                dttEC.Rows(dttEC.Rows.Count - 1)("ec_descr") = oApp.Tr(Me, 131872795443299778, "Rif. DDT Num. |" &
                               CLN__STD.NTSCInt(rwFdit("tm_numdoc")).ToString("0") & IIf(CLN__STD.NTSCStr(rwFdit("tm_serie")).Trim <> "", "/" & CLN__STD.NTSCStr(rwFdit("tm_serie")), "").ToString &
                                                               "| del |" & CLN__STD.NTSCDate(rwFdit("tm_datdoc")).ToString("dd/MM/yy") & "|")

                ' Only for a document of type "N": if any row of this note has mm_stasino 'B', a
                ' YES/NO question is raised through a remote event and the answer is read back
                ' from RetValue.
                If CLN__STD.NTSCStr(dttET.Rows(0)("et_tipork")) = "N" Then
                    If dtsFtdi.Tables("MOVMAG").Select("mm_stasino = 'B'").Length > 0 Then
                        e = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132116447513904014, "Attenzione!" & vbCrLf &
                                                                   "Ci sono righe valorizzate con stampa riga solo in bolla. Escluderle dalla Nota di Accredito Emessa?"))
                        ThrowRemoteEvent(e)
                        If e.RetValue = "YES" Then
                            bEliminaNCAEmessa = True
                        End If
                    End If
                End If

                ' The three flags are set on each row before AggiungiRigaCorpo is called for it;
                ' Finally is what clears them.
                For Each rwFtdi As DataRow In dtsFtdi.Tables("MOVMAG").Rows
                    bInImportRigheOrd = True
                    bInDuplicadoc = True
                    bEliminaMessaggioCambioDatiTest = True
                    ' The empty Then branch skips a 'B' row only when the user chose to exclude
                    ' such rows; every other row is copied.
                    If CLN__STD.NTSCStr(rwFtdi("mm_stasino")) = "B" AndAlso bEliminaNCAEmessa Then
                    Else
                        ' AggiungiRigaCorpo appends a row for the note's article and phase, and
                        ' every assignment below targets that last row of dttEC; a False here
                        ' aborts the whole import.
                        If AggiungiRigaCorpo(False, CLN__STD.NTSCStr(rwFtdi("mm_codart")), CLN__STD.NTSCInt(rwFtdi("mm_fase")), 0, 0, 0) = False Then Return False
                        ' Copies the row values one field at a time from the mm_ columns of the
                        ' delivery note to the ec_ columns of the new row.
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_descr") = rwFtdi("mm_descr")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_desint") = rwFtdi("mm_desint")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_note") = rwFtdi("mm_note")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_unmis") = rwFtdi("mm_unmis")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_misura1") = rwFtdi("mm_misura1")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_misura2") = rwFtdi("mm_misura2")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_misura3") = rwFtdi("mm_misura3")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_colli") = rwFtdi("mm_colli")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_quant") = rwFtdi("mm_quant")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codiva") = rwFtdi("mm_codiva")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_controp") = rwFtdi("mm_controp")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_prezvalc") = rwFtdi("mm_prezvalc")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_prezivav") = rwFtdi("mm_prezivav")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_preziva") = rwFtdi("mm_preziva")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_prezzo") = rwFtdi("mm_prezzo")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_prelist") = rwFtdi("mm_prelist")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_umprz") = rwFtdi("mm_umprz")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flprznet") = rwFtdi("mm_flprznet")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_scont1") = rwFtdi("mm_scont1")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_scont2") = rwFtdi("mm_scont2")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_scont3") = rwFtdi("mm_scont3")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_scont4") = rwFtdi("mm_scont4")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_scont5") = rwFtdi("mm_scont5")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_scont6") = rwFtdi("mm_scont6")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_scontp") = rwFtdi("mm_scontp")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_scontv") = rwFtdi("mm_scontv")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_stasino") = rwFtdi("mm_stasino")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codtpro") = rwFtdi("mm_codtpro")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codclie") = rwFtdi("mm_codclie")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flforf") = rwFtdi("mm_flforf")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_matric") = rwFtdi("mm_matric")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_ubicaz") = rwFtdi("mm_ubicaz")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_ubicaz2") = rwFtdi("mm_ubicaz2")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_datini") = rwFtdi("mm_datini")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_datfin") = rwFtdi("mm_datfin")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_lotto") = rwFtdi("mm_lotto")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_ubicaz") = rwFtdi("mm_ubicaz")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codcena") = rwFtdi("mm_codcena")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codcfam") = rwFtdi("mm_codcfam")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_commeca") = rwFtdi("mm_commeca")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_commeca2") = rwFtdi("mm_commeca2")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_subcommeca") = rwFtdi("mm_subcommeca")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_subcommeca2") = rwFtdi("mm_subcommeca2")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_coddivi") = rwFtdi("mm_coddivi")
                        ' A non-blank mm_flkit with mm_ktriga 0 marks a kit parent: its newly
                        ' assigned ec_riga is remembered. Both sides of And are always evaluated.
                        If CLN__STD.NTSCStr(rwFtdi("mm_flkit")) <> " " And CLN__STD.NTSCInt(rwFtdi("mm_ktriga")) = 0 Then
                            iRigaKit = CLN__STD.NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1)("ec_riga"))
                            dttEC.Rows(dttEC.Rows.Count - 1)("ec_ktriga") = rwFtdi("mm_ktriga")
                        End If
                        ' A kit component is redirected to the renumbered parent. For example, if
                        ' parent row 3 became ec_riga 7, components carrying mm_ktriga 3 get
                        ' ec_ktriga 7. This relies on components following their parent in MOVMAG
                        ' row order.
                        If CLN__STD.NTSCStr(rwFtdi("mm_flkit")) <> " " And CLN__STD.NTSCInt(rwFtdi("mm_ktriga")) <> 0 Then
                            dttEC.Rows(dttEC.Rows.Count - 1)("ec_ktriga") = iRigaKit
                        End If

                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flkit") = rwFtdi("mm_flkit")

                        ' Rows outside any kit keep their mm_ktriga unchanged.
                        If CLN__STD.NTSCStr(rwFtdi("mm_flkit")) = " " Then
                            dttEC.Rows(dttEC.Rows.Count - 1)("ec_ktriga") = rwFtdi("mm_ktriga")
                        End If

                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codnomc") = rwFtdi("mm_codnomc")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codrepr1") = rwFtdi("mm_codrepr1")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codrepr2") = rwFtdi("mm_codrepr2")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codrepr3") = rwFtdi("mm_codrepr3")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codrepr4") = rwFtdi("mm_codrepr4")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codrepr5") = rwFtdi("mm_codrepr5")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codrepr6") = rwFtdi("mm_codrepr6")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codrepr1out") = rwFtdi("mm_codrepr1out")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codrepr2out") = rwFtdi("mm_codrepr2out")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codrepr3out") = rwFtdi("mm_codrepr3out")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codrepr4out") = rwFtdi("mm_codrepr4out")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codrepr5out") = rwFtdi("mm_codrepr5out")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codrepr6out") = rwFtdi("mm_codrepr6out")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_tiporiga") = rwFtdi("mm_tiporiga")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flprzmod") = rwFtdi("mm_flprzmod")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flsc1mod") = rwFtdi("mm_flsc1mod")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flsc2mod") = rwFtdi("mm_flsc2mod")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flsc3mod") = rwFtdi("mm_flsc3mod")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flsc4mod") = rwFtdi("mm_flsc4mod")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flsc5mod") = rwFtdi("mm_flsc5mod")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flsc6mod") = rwFtdi("mm_flsc6mod")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flscvmod") = rwFtdi("mm_flscvmod")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flprov1mod") = rwFtdi("mm_flprov1mod")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flprov2mod") = rwFtdi("mm_flprov2mod")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flprov3mod") = rwFtdi("mm_flprov3mod")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flprov4mod") = rwFtdi("mm_flprov4mod")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flprov5mod") = rwFtdi("mm_flprov5mod")

                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_scpercdiff") = rwFtdi("mm_scpercdiff")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_prov1percdiff") = rwFtdi("mm_prov1percdiff")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_prov2percdiff") = rwFtdi("mm_prov2percdiff")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_prov3percdiff") = rwFtdi("mm_prov3percdiff")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_prov4percdiff") = rwFtdi("mm_prov4percdiff")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_prov5percdiff") = rwFtdi("mm_prov5percdiff")
                        ' ec_ricimp is filled from mm_flstat, so the column names differ on
                        ' purpose here.
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_ricimp") = rwFtdi("mm_flstat")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flprov1val") = rwFtdi("mm_flprov1val")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flprov2val") = rwFtdi("mm_flprov2val")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flprov3val") = rwFtdi("mm_flprov3val")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flprov4val") = rwFtdi("mm_flprov4val")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_flprov5val") = rwFtdi("mm_flprov5val")

                        ' These are the row-level agents and commissions of the delivery note row,
                        ' separate from the header agent codes set earlier from the invoice.
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codagen") = rwFtdi("mm_codagen")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codagen2") = rwFtdi("mm_codagen2")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codagen3") = rwFtdi("mm_codagen3")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codagen4") = rwFtdi("mm_codagen4")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_codagen5") = rwFtdi("mm_codagen5")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_provv") = rwFtdi("mm_provv")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_provv2") = rwFtdi("mm_provv2")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_provv3") = rwFtdi("mm_provv3")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_provv4") = rwFtdi("mm_provv4")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_provv5") = rwFtdi("mm_provv5")

                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_proorig") = rwFtdi("mm_proorig")

                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_percvst") = rwFtdi("mm_percvst")

                        'Tagli
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_tctaglia") = rwFtdi("mm_tctaglia")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_tcindtagl") = rwFtdi("mm_tcindtagl")

                        Dim rwsECTC As DataRow()
                        Dim rwsFtdiTc As DataRow()
                        ' Cut-size quantities are copied only when dttECTC exists and already
                        ' holds a row for the new ec_riga. The 24 columns are matched by a
                        ' two-digit suffix, so iRateo 5 copies mm_quant05 into ec_quant05.
                        If dttECTC IsNot Nothing Then
                            rwsECTC = dttECTC.Select("ec_riga = " & dttEC.Rows(dttEC.Rows.Count - 1)("ec_riga").ToString)
                            If rwsECTC.Length > 0 Then
                                rwsFtdiTc = dtsFtdi.Tables("MOVMAGTC").Select("mm_riga = " & rwFtdi("mm_riga").ToString)
                                If rwsFtdiTc.Length > 0 Then
                                    For iRateo As Integer = 1 To 24
                                        rwsECTC(0)("ec_quant" & iRateo.ToString("00")) = rwsFtdiTc(0)("mm_quant" & iRateo.ToString("00"))
                                    Next
                                End If
                            End If
                        End If

                        Dim rwsFtdiTga As DataRow()
                        Dim nNewRigaTga As Integer
                        Dim rwFtdiTga As DataRow
                        Dim rwsTgaPerRigaAgg As DataRow()
                        Dim rwMatrPerRigaAggiunta As DataRow

                        ' Serial numbers of the source row (matched on its original mm_riga) are
                        ' appended under the new row's document key and ec_riga.
                        If dttMOVMATR IsNot Nothing Then
                            iRighe = 0
                            ' Sorted by mma_rigaa descending, so the highest source serial line is
                            ' appended first and receives the lowest new number; the order is
                            ' reversed.
                            rwsFtdiTga = dtsFtdi.Tables("MOVMATR").Select("mma_riga = " & rwFtdi("mm_riga").ToString, "mma_rigaa DESC")
                            For iRigaTga As Integer = 0 To rwsFtdiTga.Length - 1
                                rwFtdiTga = rwsFtdiTga(iRigaTga)
                                ' The next mma_rigaa is the current maximum over the whole
                                ' dttMOVMATR plus one. For example, with a maximum of 4, two
                                ' serials get 5 and 6. On an empty table the count starts at 0, so
                                ' the first gets 1.
                                rwsTgaPerRigaAgg = dttMOVMATR.Select("", "mma_rigaa DESC")
                                If rwsTgaPerRigaAgg.Length > 0 Then
                                    iRighe = CLN__STD.NTSCInt(rwsTgaPerRigaAgg(0)("mma_rigaa"))
                                End If
                                iRighe += 1
                                dttMOVMATR.Rows.Add(dttMOVMATR.NewRow)
                                rwMatrPerRigaAggiunta = dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1)
                                rwMatrPerRigaAggiunta("codditt") = "."
                                rwMatrPerRigaAggiunta("codditt") = strDittaCorrente
                                rwMatrPerRigaAggiunta("mma_tipork") = dttEC.Rows(dttEC.Rows.Count - 1)("ec_tipork")
                                rwMatrPerRigaAggiunta("mma_anno") = dttEC.Rows(dttEC.Rows.Count - 1)("ec_anno")
                                rwMatrPerRigaAggiunta("mma_serie") = dttEC.Rows(dttEC.Rows.Count - 1)("ec_serie")
                                rwMatrPerRigaAggiunta("mma_numdoc") = dttEC.Rows(dttEC.Rows.Count - 1)("ec_numdoc")
                                rwMatrPerRigaAggiunta("mma_riga") = dttEC.Rows(dttEC.Rows.Count - 1)("ec_riga")
                                rwMatrPerRigaAggiunta("mma_rigaa") = iRighe
                                rwMatrPerRigaAggiunta("mma_matric") = rwFtdiTga("mma_matric")
                                rwMatrPerRigaAggiunta("mma_note") = rwFtdiTga("mma_note")
                                rwMatrPerRigaAggiunta("mma_quant") = rwFtdiTga("mma_quant")
                                ' AcceptChanges leaves the appended serial row in the Unchanged
                                ' state rather than Added.
                                dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1).AcceptChanges()
                            Next

                        End If

                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_disbasvers") = rwFtdi("mm_disbasvers")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_ciclo") = rwFtdi("mm_ciclo")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_ciclovers") = rwFtdi("mm_ciclovers")
                        dttEC.Rows(dttEC.Rows.Count - 1)("ec_revdis") = rwFtdi("mm_revdis")

                        ' If RecordSalva returns False, the new row and its children are removed
                        ' and the loop moves on to the next delivery note row instead of aborting.
                        If Not RecordSalva(dttEC.Rows(dttEC.Rows.Count - 1), False, Nothing) Then
                            If dttMOVMATR IsNot Nothing Then
                                ' Selects by the new row's ec_riga, which catches the serial rows
                                ' just appended for it.
                                Dim rwsMatrByConflittoDiVenditaPerStessaMatr As DataRow() = dttMOVMATR.Select("mma_riga = " & dttEC.Rows(dttEC.Rows.Count - 1)("ec_riga").ToString, "mma_rigaa")
                                Dim nMatrByRDB As Integer = 0
                                Dim rwMatrByConflittoDiVendita As DataRow


                                While nMatrByRDB < rwsMatrByConflittoDiVenditaPerStessaMatr.Length
                                    rwMatrByConflittoDiVendita = rwsMatrByConflittoDiVenditaPerStessaMatr(nMatrByRDB)
                                    rwMatrByConflittoDiVendita.Delete()
                                    nMatrByRDB += 1
                                End While
                            End If

                            ' The cut-size rows of the rejected row are removed the same way,
                            ' keyed on its ec_riga.
                            If dttECTC IsNot Nothing Then
                                Dim rwsECTCRiga As DataRow() = dttECTC.Select("ec_riga = " & dttEC.Rows(dttEC.Rows.Count - 1)("ec_riga").ToString)
                                Dim nTC As Integer = 0
                                Dim rwECTC As DataRow

                                While nTC < rwsECTCRiga.Length
                                    rwECTC = rwsECTCRiga(nTC)
                                    rwECTC.Delete()
                                    nTC += 1
                                End While
                            End If

                            ' The body row is deleted last because both lookups above read ec_riga
                            ' from the last row of dttEC; once deleted, that row can no longer
                            ' serve as their key.
                            dttEC.Rows(dttEC.Rows.Count - 1).Delete()
                        End If
                    End If
                Next
            Next
            ' When the setting equals 1, the row dates are recomputed from the invoice date and
            ' the current document date.
            If lDataCompAggiornaSempre = 1 Then
                CalcolaDateCompletenza_DeterminaNuoveDateDiRiga(CLN__STD.NTSCDate(dttFdin.Rows(0)("tm_datdoc")), CLN__STD.NTSCDate(dttET.Rows(0)("et_datdoc")))
            End If
            ' Totals are recalculated once, after every delivery note has been copied.
            CalcolaTotali()
            Return True
        Catch ex As Exception
            ' The error goes to GestErr, and the function then ends without a Return, so it yields
            ' False.
            CLN__STD.GestErr(ex, Me, "")
        Finally
            ' Runs on every exit. The import flags go back to False rather than to their previous
            ' values, while bEliminaMessaggioCambioDatiTest gets the value saved on entry.
            bInDuplicadoc = False
            bInImportRigheOrd = False
            bEliminaMessaggioCambioDatiTest = bElimMess
            ' Releases the rows of the working tables once the import is finished.
            dtsFtdi.Clear()
            dttFtdi.Clear()
            dttFtdiOriginali.Clear()
        End Try
    End Function

#End Region

End Class
