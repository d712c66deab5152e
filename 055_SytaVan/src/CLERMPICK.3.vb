' Turns a picking session into updated and, optionally, new warehouse documents. It first honours
' an optional custom override, then runs a fixed sequence of preparation steps, then processes
' each note linked to the session, whose id comes from dsShared's TESTPIC header. For a closed
' note with picked quantities, it merges and filters the picked rows, reopens the note through
' oCleBoll, rebuilds the note body from those rows with size, serial, kit and location handling,
' sets each line's order status and saves the note. Lines whose number changed are collected in
' rstAllinea and realigned through oCldPick after that save, and when strTipoDoc is not empty the
' note is reopened and duplicated into a new document whose year, series and number go back
' through the ByRef arguments. Only after the loop does EliminaPaccoPicking run with the negated
' session id and the status become "S"; any False along the way ends the method early.
Option Strict Off
Option Explicit On

Imports System
Imports System.Collections
Imports System.Data
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Partial Public Class CLERMPICK
	Inherits CLE__BASE
	'
	Public Overridable Overloads Function Completa(ByVal strTipoDoc As String, ByRef lAnno As Integer, ByRef strSerie As String, ByRef lNum As Integer) As Boolean
		'
		Dim oDs As New DataSet
    ' Holds the picked rows of the current note: first sorted by article and order line for
    ' merging, then reassigned to the cleaned copy sorted by the note's original line fields.
    Dim rsMOV() As DataRow
    Dim rsMOVTC() As DataRow
    Dim rst As DataRow
    Dim rs As DataRow
    ' Header data of the note, filled by TrovaEstremi; row 0 supplies both the tm_ document keys
    ' and the tp_ package and weight values.
    Dim rstEstr As New DataTable
    ' Picking movement rows of the note, filled by the same TrovaEstremi call as rstEstr.
    Dim rstMovPick As New DataTable
    ' Scratch table reused in turn for the note count, the cleaned picked rows, the warehouse and
    ' article-per-warehouse lookups, the package count and the copy of the note body.
    Dim rstTmp As New DataTable
    ' Group totals of the note's body lines taken before they are cleared; ValutaEvaso compares
    ' them with rst_mov_CLD.
    Dim rst_mov_sgcoLL As New DataTable
    ' Group totals of the rebuilt body lines, with the same grouping keys as rst_mov_sgcoLL.
    Dim rst_mov_CLD As New DataTable
    ' Extra data for one picked row from DatiAggiuntivi; only its first row is read, and it is
    ' refilled for each picked row.
    Dim rst_aggiuntivi As New DataTable
    ' Size table record (TABTAGL) whose 24 tb_destNN columns are searched for the picked size.
    Dim rstData_far_data_subcommeca As New DataTable
    Dim rstArticolo As New DataTable
    ' Copy of the note's body lines made before the detail tables are cleared, so the original
    ' quantities remain available for grouping.
    Dim rsMOVCommessa As DataTable
    ' Maps each picked row to the new line number it got in the rebuilt body; it is filled during
    ' the rebuild and read only after the save.
    Dim rstAllinea As New DataTable
    '
    Dim i_r As Integer, i_rMov As Integer, i_rMOVCommessa As Integer
    ' m1 serves both as an inner loop index and as the 1-based size slot found by the size
    ' searches.
    Dim M As Integer, m1 As Integer, i_c As Integer, nOrdinamento As Integer
    '
    Dim oGroupBy As New CLEGROUPBY
    ' strTipoOrd and nEvaso receive the status and quantity that ValutaEvaso returns for one body
    ' line.
    Dim strTipoOrd As String = ""
    Dim nEvaso As Decimal
    Dim flagRisc As Boolean
    '
    Dim oCol As ArrayList
    Dim res As Object
    ' Result of the kit lookups, first in rstAllinea and then in the rebuilt body.
    Dim DsRighePick() As DataRow
    ' Session id, read once from the TESTPIC header and used by every oCldPick call on the
    ' session.
    Dim r_idpick As Integer
    Dim r_rigapick As Integer
    ' Number of notes in the session, which is also the number of passes of the note loop.
    Dim mo_r As Integer
    '
		Try
			'
			res = Nothing
			'
			oCol = New ArrayList(New Object() {strTipoDoc, lAnno, strSerie, lNum})
			' A custom override can take over the whole method. Its changes to year, series and
			' number are copied back to the ByRef arguments, and its result is returned as the
			' outcome.
			If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, oCol, res) Then
				' The positions match the order used to fill oCol: 1 is the year, 2 the series and
				' 3 the number; position 0, the document type, is ByVal and is not copied back.
				lAnno = NTSCInt(oCol(1))
        strSerie = NTSCStr(oCol(2))
				lNum = NTSCInt(oCol(3))
				Return res
			End If
			'
			If Not SalvaMov() Then Return False
      ' These preparation steps run in a fixed order, and the first that fails ends the method
      ' with False before any note is touched.
      If Not SalvaTest() Then Return False
      '
      If Not EliminaPacchiVuoti() Then Return False
      '
      If Not MonoMultiProdotto() Then Return False
			'
			r_idpick = NTSCInt(dsShared.Tables("TESTPIC").Rows(0)("tp_idpick"))
			'
			If Not oCldPick.CheckRigheRiscontrate(strDittaCorrente, r_idpick) Then
        ' Completion needs at least one line that has been checked (riscontrata).
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129312784047187501, "Riscontrare almeno una riga!")))
        ' Leaving here returns False without closing the session, so the user can check lines and
        ' try again.
        Return False
      End If
			'
			'Inizio Ciclo Prelevamento pacchi
			'
			rstAllinea.Columns.Add("mp_idpick", GetType(Integer))
			' These columns, together with mp_idpick above, must stay in this order, because rows
			' are later added from an object array with values in the same positions.
			rstAllinea.Columns.Add("mp_rigapick", GetType(Integer))
			rstAllinea.Columns.Add("mp_riga", GetType(Integer))
			rstAllinea.Columns.Add("mp_mxriga", GetType(Integer))
			rstAllinea.Columns.Add("mm_riga", GetType(Integer))
		  '
		  If Not oCldPick.MaxRigaTestPic(strDittaCorrente, r_idpick, rstTmp) Then Return False
		  ' Each note linked to the session is read in turn by its 1-based index, i_c + 1.
		  mo_r = NTSCInt(rstTmp.Rows(0)("xx_testpic"))
		  '
		  For i_c = 0 To mo_r - 1
        ' The session line is read again on each pass and is later passed to CancellaRighePalletA0
        ' for this note.
        r_rigapick = NTSCInt(dsShared.Tables("TESTPIC").Rows(0)("tp_rigapick"))
				' Cleared for each note, so realignment only covers lines of the note being
				' processed.
				rstAllinea.Rows.Clear()
        '
        If Not oCldPick.TrovaEstremi(strDittaCorrente, r_idpick, i_c + 1, rstEstr, rstMovPick, "C") Then Return False
				'
        If rstEstr.Rows.Count Then
          '
          If NTSCStr(rstEstr.Rows(0)("tp_flchiusa")) = "S" Then
            '
            rsMOV = rstMovPick.Select("", "mp_codart, mp_fase, mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga")
            ' The sort brings rows with the same article, phase and order line together. Each
            ' later row that RigheUguali matches is added into the earlier one and then deleted.
            ' Deleted rows stay in rsMOV, so every later pass must check RowState.
            For M = 0 To rsMOV.Length - 1
              ' Every later row is compared with row M. For example, with sorted rows A (2), A (3)
              ' and B (1), where the two A rows match, row 0 ends with 5 and row 1 is deleted.
              For m1 = M + 1 To rsMOV.Length - 1
                If RigheUguali(rsMOV(M), rsMOV(m1), False) Then
                  rsMOV(M)("mp_colliriscr") = NTSCDec(rsMOV(M)("mp_colliriscr")) + NTSCDec(rsMOV(m1)("mp_colliriscr"))
                  rsMOV(M)("mp_quantriscr") = NTSCDec(rsMOV(M)("mp_quantriscr")) + NTSCDec(rsMOV(m1)("mp_quantriscr"))
                  rsMOV(m1).Delete()
                End If
              Next
            Next
            '
            For M = 0 To rsMOV.Length - 1
              ' After merging, rows left with a zero checked quantity are dropped, and any
              ' surviving row marks that something was picked.
              If Not (rsMOV(M).RowState = DataRowState.Deleted) Then
                If NTSCDec(rsMOV(M)("mp_quantriscr")) = 0 Then
                  rsMOV(M).Delete()
                Else
                  flagRisc = True
                End If
              End If
            Next
            '
            rstTmp = rstMovPick.Clone
            ' Clone gives the columns without rows, so only surviving rows are copied by
            ' ItemArray, and the deleted rows of rstMovPick are left behind.
            For M = 0 To rsMOV.Length - 1
              If Not (rsMOV(M).RowState = DataRowState.Deleted) Then
                rstTmp.Rows.Add()
                rstTmp.Rows(rstTmp.Rows.Count - 1).ItemArray = rsMOV(M).ItemArray
              End If
            Next
            '
            rsMOV = rstTmp.Select("", "mp_mxriga, mp_mxnumdoc, mp_mxserie, mp_mxanno, mp_mxtipork")
            '
            rst = rstEstr.Rows(0)
            ' flagRisc is set by any nonzero picked row, and it is not reset for each note. A note
            ' with nothing picked is cancelled and skipped, so realignment, the pallet cleanup and
            ' document generation are not run for it.
            If Not flagRisc Or (rsMOV.Length = 0) Then
              '
              ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129312784047187500, "Non sono stati prelevati materiali per la nota di prelievo:" & vbNewLine & _
                                     "Anno: |" & CStr(NTSCInt(rst("tm_anno"))) & "| Serie: |" & NTSCStr(rst("tm_serie")) & "| Num: |" & NTSCInt(rst("tm_numdoc")) & "|" & vbNewLine & _
                                     "La nota di prelievo non sarà aggiornata.")))
              '
              oCldPick.AnnullaPicking(rstEstr.Rows(0))
              Continue For
              '
            Else
              '
              DirectCast(oCleBoll, CLEMGDOCU).bInApriDocSilent = True
              ' The note document itself, identified by its tm_ keys, is opened into oCleBoll,
              ' which then holds its header and body for the rebuild.
              If Not oCleBoll.ApriDoc(strDittaCorrente, False, NTSCStr(rst("tm_tipork")), NTSCInt(rst("tm_anno")), NTSCStr(rst("tm_serie")), NTSCInt(rst("tm_numdoc")), oDs) Then Return False
              ' rst is released here and is reused later for the document header row.
              rst = Nothing
              '
              ' Gestione Righe TESTATA Documento
              rstEstr.TableName = "ESTREMI"
              ' Clone gives only the structure, so the note header row is imported separately into
              ' the ESTREMI table of the document object.
              DirectCast(oCleBoll, CLEMGDOCU).dsShared.Tables.Add(rstEstr.Clone)
              DirectCast(oCleBoll, CLEMGDOCU).dsShared.Tables("ESTREMI").ImportRow(rstEstr.Rows(0))
              ' A one-column DITTA table carrying the current company code is added beside
              ' ESTREMI.
              DirectCast(oCleBoll, CLEMGDOCU).dsShared.Tables.Add("DITTA")
              DirectCast(oCleBoll, CLEMGDOCU).dsShared.Tables("DITTA").Columns.Add("xx_ditta")
              DirectCast(oCleBoll, CLEMGDOCU).dsShared.Tables("DITTA").Rows.Add(New Object() {strDittaCorrente})
              ' Gestione Righe MOVPIC Documento
              rstMovPick.TableName = "MOVPIC"
              ' All the note's picking rows are imported into a MOVPIC table of the document
              ' object.
              DirectCast(oCleBoll, CLEMGDOCU).dsShared.Tables.Add(rstMovPick.Clone)
              For i_rMov = 0 To rstMovPick.Rows.Count - 1
                DirectCast(oCleBoll, CLEMGDOCU).dsShared.Tables("MOVPIC").ImportRow(rstMovPick.Rows(i_rMov))
              Next
              '
              If DirectCast(oCleBoll, CLEMGDOCU).dsShared.Tables("TESTA").Rows.Count = 0 Then Return False
              '
              oCleBoll.ResetVar()
              ' These flags are set on the object that already holds the opened note, right after
              ' ResetVar, and before the body is rebuilt and saved.
              DirectCast(oCleBoll, CLEMGDOCU).bHasChangesET = True
              DirectCast(oCleBoll, CLEMGDOCU).bInCreaDocDaGnor = True
              DirectCast(oCleBoll, CLEMGDOCU).bInDuplicadoc = True
              DirectCast(oCleBoll, CLEMGDOCU).bSaltaAfterInsert = True
              '
              rsMOVCommessa = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Clone
              For i_rMOVCommessa = 0 To DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1
                rsMOVCommessa.ImportRow(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(i_rMOVCommessa))
              Next
              '
              If DirectCast(oCleBoll, CLEMGDOCU).dttEC IsNot Nothing Then DirectCast(oCleBoll, CLEMGDOCU).dttEC.Clear()
              ' The body and all its detail tables are emptied, with dttEC cleared just above, so
              ' the saved note holds only lines rebuilt from picked rows.
              If DirectCast(oCleBoll, CLEMGDOCU).dttECIMP IsNot Nothing Then DirectCast(oCleBoll, CLEMGDOCU).dttECIMP.Clear()
              If DirectCast(oCleBoll, CLEMGDOCU).dttECIMPTC IsNot Nothing Then DirectCast(oCleBoll, CLEMGDOCU).dttECIMPTC.Clear()
              If DirectCast(oCleBoll, CLEMGDOCU).dttECTC IsNot Nothing Then DirectCast(oCleBoll, CLEMGDOCU).dttECTC.Clear()
              If DirectCast(oCleBoll, CLEMGDOCU).dttMOVMATR IsNot Nothing Then DirectCast(oCleBoll, CLEMGDOCU).dttMOVMATR.Clear()
              If DirectCast(oCleBoll, CLEMGDOCU).dttMOVCONA IsNot Nothing Then DirectCast(oCleBoll, CLEMGDOCU).dttMOVCONA.Clear()
              If DirectCast(oCleBoll, CLEMGDOCU).dttMOVCLA IsNot Nothing Then DirectCast(oCleBoll, CLEMGDOCU).dttMOVCLA.Clear()
              If DirectCast(oCleBoll, CLEMGDOCU).dttLAVCENT IsNot Nothing Then DirectCast(oCleBoll, CLEMGDOCU).dttLAVCENT.Clear()
              '
              For i_r = 0 To rsMOV.Length - 1
                '
                If Not (rsMOV(i_r).RowState = DataRowState.Deleted) Then
                  ' Zero-quantity rows were already deleted, so this guard repeats the earlier
                  ' filter on the cleaned copy.
                  If NTSCDec(rsMOV(i_r)("mp_quantriscr")) <> 0 Then
                    '
                    If Not oCldPick.DatiAggiuntivi(strDittaCorrente, rsMOV(i_r), rst_aggiuntivi) Then Return False
                    '
                    If NTSCStr(rsMOV(i_r)("mp_tctaglia")).Trim <> "" Then
                      ' Reset so that EsisteRigaTCO starts without a row from an earlier pass.
                      rsMOVTC = Nothing
                      ' When a size row already exists for this item, the quantity is added both
                      ' to the main row's total and to the slot on its size row, and no new line
                      ' is created.
                      If EsisteRigaTCO(rsMOV(i_r), DirectCast(oCleBoll, CLEMGDOCU).dttEC, rsMOVTC) Then
                        ' The size index of the picked row selects the TABTAGL record whose size
                        ' names are matched in the loop below.
                        DirectCast(oCldPick, CLD__BASE).ValCodiceDb(NTSCStr(rsMOV(i_r)("mp_tcindtagl")), strDittaCorrente, "TABTAGL", "N", "", rstData_far_data_subcommeca, "", "", "")
                        '
                        For m1 = 1 To 24
                          ' m1 becomes the 1-based size slot whose tb_destNN text equals the
                          ' picked size. For example, a match on tb_dest07 gives m1 = 7, and the
                          ' quantity goes into ec_quant07.
                          If NTSCStr(rstData_far_data_subcommeca.Rows(0)("tb_dest" & m1.ToString("00"))) = NTSCStr(rsMOV(i_r)("mp_tctaglia")) Then Exit For
                        Next
                        '
                        rsMOVTC(0)("ec_quant") = NTSCDec(rsMOVTC(0)("ec_quant")) + NTSCDec(rsMOV(i_r)("mp_quantriscr"))
                        ' The size row is found again by the main row's ec_riga, because rsMOVTC
                        ' held the main row until this point.
                        rsMOVTC = DirectCast(oCleBoll, CLEMGDOCU).dttECTC.Select("ec_riga = " & NTSCInt(rsMOVTC(0)("ec_riga")))
                        rsMOVTC(0)("ec_quant" & m1.ToString("00")) = NTSCDec(rsMOVTC(0)("ec_quant" & m1.ToString("00"))) + NTSCDec(rsMOV(i_r)("mp_quantriscr"))
                        Continue For
                      End If
                    End If
                    '
                    DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Add()
                    ' The new line is always the last row of dttEC; the serial and size sections
                    ' below rely on reading it as the last row.
                    rs = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)
                    '
                    rs("codditt") = "."
                    rs("codditt") = strDittaCorrente
                    rs("ec_magaz") = rst_aggiuntivi.Rows(0)("mm_magaz")
                    rs("ec_magaz2") = rst_aggiuntivi.Rows(0)("mm_magaz2")
                    rs("ec_causale") = rst_aggiuntivi.Rows(0)("mm_causale")
                    rs("ec_causale2") = rst_aggiuntivi.Rows(0)("mm_causale2")
                    rs("ec_codart") = rst_aggiuntivi.Rows(0)("mm_codart")
                    rs("ec_fase") = rst_aggiuntivi.Rows(0)("mm_fase")
                    rs("ec_descr") = rst_aggiuntivi.Rows(0)("mm_descr")
                    rs("ec_desint") = rst_aggiuntivi.Rows(0)("mm_desint")
                    rs("ec_controp") = rst_aggiuntivi.Rows(0)("mm_controp")
                    rs("ec_contocontr") = rst_aggiuntivi.Rows(0)("mm_contocontr")
                    rs("ec_unmis") = rst_aggiuntivi.Rows(0)("mm_unmis")
                    ' Packages and quantity are the checked ones from picking, not the values on
                    ' the original note line.
                    rs("ec_colli") = rsMOV(i_r)("mp_colliriscr")
                    rs("ec_quant") = rsMOV(i_r)("mp_quantriscr")
                    rs("ec_prezzo") = rst_aggiuntivi.Rows(0)("mm_prezzo")
                    rs("ec_scont1") = rst_aggiuntivi.Rows(0)("mm_scont1")
                    rs("ec_scont2") = rst_aggiuntivi.Rows(0)("mm_scont2")
                    rs("ec_scont3") = rst_aggiuntivi.Rows(0)("mm_scont3")
                    rs("ec_codiva") = rst_aggiuntivi.Rows(0)("mm_codiva")
                    rs("ec_preziva") = rst_aggiuntivi.Rows(0)("mm_preziva")
                    rs("ec_prezvalc") = rst_aggiuntivi.Rows(0)("mm_prezvalc")
                    rs("ec_provv") = rst_aggiuntivi.Rows(0)("mm_provv")
                    rs("ec_commen") = rst_aggiuntivi.Rows(0)("mm_commen")
                    rs("ec_flelab") = rst_aggiuntivi.Rows(0)("mm_flelab")
                    rs("ec_flcom") = rst_aggiuntivi.Rows(0)("mm_flcom")
                    ' The statistical flag of the source line feeds ec_ricimp, and it is assigned
                    ' again further down.
                    rs("ec_ricimp") = rst_aggiuntivi.Rows(0)("mm_flstat")
                    rs("ec_ortipo") = rst_aggiuntivi.Rows(0)("mm_ortipo")
                    rs("ec_oranno") = rst_aggiuntivi.Rows(0)("mm_oranno")
                    rs("ec_orserie") = rst_aggiuntivi.Rows(0)("mm_orserie")
                    rs("ec_ornum") = rst_aggiuntivi.Rows(0)("mm_ornum")
                    rs("ec_orriga") = rst_aggiuntivi.Rows(0)("mm_orriga")
                    rs("ec_salcon") = rst_aggiuntivi.Rows(0)("mm_salcon")
                    rs("ec_stasino") = rst_aggiuntivi.Rows(0)("mm_stasino")
                    rs("ec_prelist") = rst_aggiuntivi.Rows(0)("mm_prelist")
                    rs("ec_provv2") = rst_aggiuntivi.Rows(0)("mm_provv2")
                    rs("ec_codcfam") = rst_aggiuntivi.Rows(0)("mm_codcfam")
                    ' Commessa, lot and note are taken from the picked row, so a row picked
                    ' against a different lot keeps its own lot on the line.
                    rs("ec_commeca") = rsMOV(i_r)("mp_commeca")
                    rs("ec_subcommeca") = rst_aggiuntivi.Rows(0)("mm_subcommeca")
                    rs("ec_valore") = rst_aggiuntivi.Rows(0)("mm_valore")
                    rs("ec_lotto") = rsMOV(i_r)("mp_lotto")
                    rs("ec_codcena") = rst_aggiuntivi.Rows(0)("mm_codcena")
                    rs("ec_codvuo") = rst_aggiuntivi.Rows(0)("mm_codvuo")
                    rs("ec_vprovv") = rst_aggiuntivi.Rows(0)("mm_vprovv")
                    rs("ec_vprovv2") = rst_aggiuntivi.Rows(0)("mm_vprovv2")
                    rs("ec_ump") = rst_aggiuntivi.Rows(0)("mm_ump")
                    rs("ec_note") = rsMOV(i_r)("mp_note")
                    rs("ec_misura1") = rst_aggiuntivi.Rows(0)("mm_misura1")
                    rs("ec_misura2") = rst_aggiuntivi.Rows(0)("mm_misura2")
                    rs("ec_misura3") = rst_aggiuntivi.Rows(0)("mm_misura3")
                    rs("ec_ultagg") = Now
                    rs("ec_perqta") = rst_aggiuntivi.Rows(0)("mm_perqta")
                    '
                    DirectCast(oCldPick, CLD__BASE).ValCodiceDb(NTSCStr(rsMOV(i_r)("mp_codart")), strDittaCorrente, "ARTICO", "S", "", rstArticolo, "", "", "")
                    '
                    If NTSCStr(rstArticolo.Rows(0)("ar_gesubic")) = "S" Then
                      ' The location is padded to 12 with '-' and then trimmed of '-' and spaces
                      ' to check whether it has any real content. For example, "A1" is stored as
                      ' "A1----------" and "------" counts as empty. The fallbacks, in order, are
                      ' the warehouse default, then the article-per-warehouse location, then the
                      ' article location.
                      If (NTSCStr(rsMOV(i_r)("mp_ubicaz")).PadRight(12, "-"c)).Trim(New Char() {"-"c}).Trim <> "" Then
                        rs("ec_ubicaz") = NTSCStr(rsMOV(i_r)("mp_ubicaz")).PadRight(12, "-"c)
                      Else
                        ' The warehouse record is read by the line's warehouse code to get its
                        ' default location tb_dubicaz.
                        DirectCast(oCldPick, CLD__BASE).ValCodiceDb(NTSCStr(rs("ec_magaz")), strDittaCorrente, "TABMAGA", "N", "", rstTmp, "", "", "")
                        If NTSCStr(rstTmp.Rows(0)("tb_dubicaz")).Trim <> "" Then
                          rs("ec_ubicaz") = NTSCStr(rstTmp.Rows(0)("tb_dubicaz")).PadRight(12, "-"c)
                        Else
                          DirectCast(oCldPick, CLD__BASE).ValCodiceDb(NTSCStr(rs("ec_magaz")), strDittaCorrente, "ARTMAGA", "N", "", rstTmp, NTSCStr(rs("ec_codart")), NTSCStr(rs("ec_fase")), "")
                          ' ARTMAGA can return no row for this article, phase and warehouse; both
                          ' that case and an empty am_ubicaz fall back to the article's own
                          ' location.
                          If rstTmp.Rows.Count Then
                            If NTSCStr(rstTmp.Rows(0)("am_ubicaz")).Trim <> "" Then
                              rs("ec_ubicaz") = NTSCStr(rstTmp.Rows(0)("am_ubicaz")).PadRight(12, "-"c)
                            Else
                              rs("ec_ubicaz") = NTSCStr(rstArticolo.Rows(0)("ar_ubicaz")).PadRight(12, "-"c)
                            End If
                          Else
                            rs("ec_ubicaz") = NTSCStr(rstArticolo.Rows(0)("ar_ubicaz")).PadRight(12, "-"c)
                          End If
                        End If
                      End If
                    Else
                      ' Articles that do not manage locations get a single space.
                      rs("ec_ubicaz") = " "
                    End If
                    '                  
                    If NTSCInt(rst_aggiuntivi.Rows(0)("mm_ktriga")) Then
                      DsRighePick = rstAllinea.Select("mp_mxriga = " & NTSCInt(rst_aggiuntivi.Rows(0)("mm_ktriga")))
                      If DsRighePick.Length > 0 Then
                        rs("ec_flkit") = rst_aggiuntivi.Rows(0)("mm_flkit")
                        rs("ec_ktriga") = DsRighePick(0)("mm_riga")
                      Else
                        ' When the parent was not renumbered, it is looked up by its original
                        ' number in the rebuilt body, and the kit fields are set only if that line
                        ' is flagged "A" or "S"; otherwise they keep the row defaults.
                        DsRighePick = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Select("ec_riga = " & NTSCInt(rst_aggiuntivi.Rows(0)("mm_ktriga")))
                        If DsRighePick.Length > 0 Then
                          If NTSCStr(DsRighePick(0)("ec_flkit")) = "A" OrElse NTSCStr(DsRighePick(0)("ec_flkit")) = "S" Then
                            rs("ec_flkit") = rst_aggiuntivi.Rows(0)("mm_flkit")
                            rs("ec_ktriga") = rst_aggiuntivi.Rows(0)("mm_ktriga")
                          End If
                        End If
                      End If
                    Else
                      ' A zero mm_ktriga means the line has no parent, so only the kit flag is
                      ' copied and the parent reference is zero.
                      rs("ec_flkit") = rst_aggiuntivi.Rows(0)("mm_flkit")
                      rs("ec_ktriga") = 0
                    End If
                    '
                    rs("ec_valorev") = rst_aggiuntivi.Rows(0)("mm_valorev")
                    rs("ec_codtpro") = rst_aggiuntivi.Rows(0)("mm_codtpro")
                    rs("ec_flprznet") = rst_aggiuntivi.Rows(0)("mm_flprznet")
                    rs("ec_datini") = rst_aggiuntivi.Rows(0)("mm_datini")
                    rs("ec_datfin") = rst_aggiuntivi.Rows(0)("mm_datfin")
                    ' Several fields set above are assigned again here. These later values are the
                    ' ones kept, and ec_ultagg becomes a short date string.
                    rs("ec_prezivav") = NTSCDec(rst_aggiuntivi.Rows(0)("mm_prezivav"))
                    rs("ec_preziva") = NTSCDec(rst_aggiuntivi.Rows(0)("mm_preziva"))
                    rs("ec_prezzo") = rst_aggiuntivi.Rows(0)("mm_prezzo")
                    rs("ec_prelist") = NTSCDec(rst_aggiuntivi.Rows(0)("mm_prelist"))
                    rs("ec_scont1") = NTSCDec(rst_aggiuntivi.Rows(0)("mm_scont1"))
                    rs("ec_scont2") = NTSCDec(rst_aggiuntivi.Rows(0)("mm_scont2"))
                    rs("ec_scont3") = NTSCDec(rst_aggiuntivi.Rows(0)("mm_scont3"))
                    rs("ec_scont4") = NTSCDec(rst_aggiuntivi.Rows(0)("mm_scont4"))
                    rs("ec_scont5") = NTSCDec(rst_aggiuntivi.Rows(0)("mm_scont5"))
                    rs("ec_scont6") = NTSCDec(rst_aggiuntivi.Rows(0)("mm_scont6"))
                    rs("ec_ricimp") = rst_aggiuntivi.Rows(0)("mm_flstat")
                    rs("ec_provv") = rst_aggiuntivi.Rows(0)("mm_provv")
                    rs("ec_provv2") = rst_aggiuntivi.Rows(0)("mm_provv2")
                    rs("ec_ultagg") = Now.ToShortDateString
                    ' Size and size index are kept on the line, and the size section below reads
                    ' them from the picked row.
                    rs("ec_tctaglia") = rsMOV(i_r)("mp_tctaglia")
                    rs("ec_tcindtagl") = rsMOV(i_r)("mp_tcindtagl")
                    rs("ec_pmtaskid") = NTSCDec(rst_aggiuntivi.Rows(0)("mm_pmtaskid"))
                    rs("xxo_orultagg") = rst_aggiuntivi.Rows(0)("mo_ultagg")
                    '
                    If Not Completa_DatiRiga_Pers(rsMOV(i_r)) Then Return False
                    '
                    If NTSCInt(rs("ec_riga")) <> NTSCInt(rsMOV(i_r)("mp_mxriga")) Then
                      rstAllinea.Rows.Add(New Object() {NTSCInt(rsMOV(i_r)("mp_idpick")), _
                                                      NTSCInt(rsMOV(i_r)("mp_rigapick")), _
                                                      NTSCInt(rsMOV(i_r)("mp_riga")), _
                                                      NTSCInt(rsMOV(i_r)("mp_mxriga")), _
                                                      NTSCInt(rs("ec_riga"))})
                    End If
                    ' rs is released so it can be reused for the serial row.
                    rs = Nothing
                    '
                    If NTSCStr(rsMOV(i_r)("mp_matric")).Trim <> "" Then
                      ' A serial number gives exactly one serial row per note line, with the whole
                      ' picked quantity on sub-row 1.
                      DirectCast(oCleBoll, CLEMGDOCU).dttMOVMATR.Rows.Add()
                      ' The serial row takes its document keys and line number from the last dttEC
                      ' row, which is the line just added.
                      rs = DirectCast(oCleBoll, CLEMGDOCU).dttMOVMATR.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttMOVMATR.Rows.Count - 1)
                      rs("codditt") = strDittaCorrente
                      rs("mma_tipork") = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)("ec_tipork")
                      rs("mma_serie") = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)("ec_serie")
                      rs("mma_numdoc") = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)("ec_numdoc")
                      rs("mma_anno") = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)("ec_anno")
                      rs("mma_riga") = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)("ec_riga")
                      rs("mma_rigaa") = 1
                      rs("mma_quant") = rsMOV(i_r)("mp_quantriscr")
                      rs("mma_matric") = rsMOV(i_r)("mp_matric")
                      rs("mma_note") = ""
                      rs = Nothing
                    End If
                    '
                    If NTSCStr(rsMOV(i_r)("mp_tctaglia")).Trim <> "" Then
                      ' The same slot search as in the merge branch finds the size slot for the
                      ' line just added.
                      DirectCast(oCldPick, CLD__BASE).ValCodiceDb(NTSCStr(rsMOV(i_r)("mp_tcindtagl")), strDittaCorrente, "TABTAGL", "N", "", rstData_far_data_subcommeca, "", "", "")
                      '
                      For m1 = 1 To 24
                        If NTSCStr(rstData_far_data_subcommeca.Rows(0)("tb_dest" & m1.ToString("00"))) = NTSCStr(rsMOV(i_r)("mp_tctaglia")) Then Exit For
                      Next
                      ' A size row for the row just added is created on first use. If one exists,
                      ' the slot quantity is overwritten, not added to.
                      rsMOVTC = DirectCast(oCleBoll, CLEMGDOCU).dttECTC.Select("ec_riga = " & NTSCInt(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)("ec_riga")))
                      If rsMOVTC.Length = 0 Then
                        ' The new size row receives the keys of the line just added, so its
                        ' ec_riga links it to that line.
                        DirectCast(oCleBoll, CLEMGDOCU).dttECTC.Rows.Add()
                        rst = DirectCast(oCleBoll, CLEMGDOCU).dttECTC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttECTC.Rows.Count - 1)
                      Else
                        rst = rsMOVTC(0)
                      End If
                      '
                      rst("codditt") = strDittaCorrente
                      rst("ec_tipork") = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)("ec_tipork")
                      rst("ec_serie") = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)("ec_serie")
                      rst("ec_numdoc") = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)("ec_numdoc")
                      rst("ec_anno") = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)("ec_anno")
                      rst("ec_riga") = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)("ec_riga")
                      rst("ec_quant" & m1.ToString("00")) = rsMOV(i_r)("mp_quantriscr")
                      rst = Nothing
                    End If
                    '
                  End If
                End If
                '
              Next i_r
              '
    					If Not oGroupBy.NTSGroupBy(rsMOVCommessa, rst_mov_sgcoLL, _
                                        "ec_codart, ec_fase, ec_oranno, ec_ortipo, ec_ornum, ec_orserie, ec_orriga, SUM(ec_quant) AS xx_quant, SUM(ec_qtadisimp) AS xx_qtadisimp", _
                                        "", _
                                        "ec_codart, ec_fase, ec_oranno, ec_ortipo, ec_ornum, ec_orserie, ec_orriga") Then Return False
              '
    					If Not oGroupBy.NTSGroupBy(DirectCast(oCleBoll, CLEMGDOCU).dttEC, rst_mov_CLD, _
                                        "ec_codart, ec_fase, ec_oranno, ec_ortipo, ec_ornum, ec_orserie, ec_orriga, SUM(ec_quant) AS xx_quant", _
                                        "", _
                                        "ec_codart, ec_fase, ec_oranno, ec_ortipo, ec_ornum, ec_orserie, ec_orriga") Then Return False
              '
              If DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count Then
                ' The last row has no next row to compare with, so it is always evaluated. Here
                ' ec_qtadisimp is also written, which the backward loop below leaves unchanged.
                If NTSCInt(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)("ec_ornum")) <> 0 Then
                  ' ValutaEvaso compares the original and rebuilt group totals for the line's
                  ' order reference and returns the status and quantity to store.
                  If Not ValutaEvaso(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1), _
                                    rst_mov_sgcoLL, _
                                    rst_mov_CLD, _
                                    strTipoOrd, nEvaso) Then Return False
                  DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)("ec_salcon") = strTipoOrd
                  DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)("ec_qtadisimp") = nEvaso
                End If
                '
                For nOrdinamento = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 2 To 0 Step -1
                  If NTSCInt(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(nOrdinamento)("ec_ornum")) Then
                    If Not StessaRiga(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(nOrdinamento), DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(nOrdinamento + 1)) Then
                      If Not ValutaEvaso(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(nOrdinamento), rst_mov_sgcoLL, rst_mov_CLD, strTipoOrd, nEvaso) Then Return False
                      DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(nOrdinamento)("ec_salcon") = strTipoOrd
                    Else
                      DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(nOrdinamento)("ec_salcon") = "C"
                    End If
                  End If
                Next
              End If
              '
    					For Each rs In DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows
                ' Each body line is passed to SettaValoriRiga only after all statuses are set.
                oCleBoll.SettaValoriRiga(rs)
    					Next
              '
              rst = DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0)
              ' The package count replaces the total packages only when the option is on and the
              ' session has a single note. With several notes, the session's package count would
              ' not belong to one note alone.
              If bUsaNumeroPacchiComeColli And mo_r = 1 Then
                ' If NumeroPacchi fails, the session's own package total is used instead.
                If oCldPick.NumeroPacchi(strDittaCorrente, r_idpick, rstTmp) Then
                  rst("et_totcoll") = rstTmp.Rows(0)("xx_numpacchi")
                Else
                  rst("et_totcoll") = rstEstr.Rows(0)("tp_totcoll")
                End If
              Else
                rst("et_totcoll") = rstEstr.Rows(0)("tp_totcoll")
              End If
              ' Net and gross weight and appearance always come from the session header, and the
              ' document is marked as checked with "S".
              rst("et_pesonetto") = rstEstr.Rows(0)("tp_pesonetto")
              rst("et_peso") = rstEstr.Rows(0)("tp_peso")
              rst("et_aspetto") = rstEstr.Rows(0)("tp_aspetto")
              rst("et_vistato") = "S"
              rst = Nothing
              '
              If Not oCleBoll.SalvaDocumento("U") Then Return False
              '
            End If
            '
          Else
            '
            oCldPick.AnnullaPicking(rstEstr.Rows(0))
            '
          End If
          '
          If rstAllinea.Rows.Count > 0 Then
            ' Realignment runs only after the save, when the new row numbers are final.
            For i_r = 0 To rstAllinea.Rows.Count - 1
              ' Each entry passes the picking row's keys and the line number it got in the saved
              ' note.
              oCldPick.AllineaRigheConDocumento(strDittaCorrente, NTSCInt(rstAllinea.Rows(i_r)("mp_idpick")), NTSCInt(rstAllinea.Rows(i_r)("mp_rigapick")), NTSCInt(rstAllinea.Rows(i_r)("mp_riga")), NTSCInt(rstAllinea.Rows(i_r)("mm_riga")))
            Next
          End If
          '
          oCldPick.CancellaRighePalletA0(strDittaCorrente, r_idpick, r_rigapick)
          '
          If strTipoDoc <> "" Then
						'
						DirectCast(oCleBoll, CLEMGDOCU).bInApriDocSilent = True
						' This runs for any note with data, whether it was closed or cancelled;
						' the note is reopened from rstEstr because rst was released earlier.
						If Not oCleBoll.ApriDoc(strDittaCorrente, False, NTSCStr(rstEstr.Rows(0)("tm_tipork")), NTSCInt(rstEstr.Rows(0)("tm_anno")), NTSCStr(rstEstr.Rows(0)("tm_serie")), NTSCInt(rstEstr.Rows(0)("tm_numdoc")), oDs) Then Return False
						DirectCast(oCleBoll, CLEMGDOCU).bHasChangesET = True
						DirectCast(oCleBoll, CLEMGDOCU).bInCreaDocDaGnor = True
						DirectCast(oCleBoll, CLEMGDOCU).bInDuplicadoc = True
						' The same flags as for the rebuild are set again on the reopened note
						' before duplicating it.
						DirectCast(oCleBoll, CLEMGDOCU).bSaltaAfterInsert = True
						' This copy of the note body is taken before DuplicaDoc; the loop below
						' reads it by position, so row i of the new document must match row i of
						' the note, and a new document with more rows than the note would index
						' past this copy.
						rstTmp = oDs.Tables("CORPO").Copy
						'
						Select Case strTipoDoc
              ' Other values of strTipoDoc keep the series that was passed in.
              Case "A" : strSerie = strSerieFattura
              ' The series fields used here are read on the class and are not set in this method.
              Case "B" : strSerie = strSerieDDT
              Case "C" : strSerie = strSerieCorrispettivo
            End Select
						'
            lAnno = Now.Year
            ' The number comes from the numbering for the current year and the chosen series, and
            ' it is written back to the ByRef arguments for the caller.
            lNum = DirectCast(oCldPick, CLD__BASE).LegNuma(strDittaCorrente, strTipoDoc, strSerie, lAnno, True)
            '
            If Not oCleBoll.DuplicaDoc(strTipoDoc, lAnno, strSerie, lNum, 0, 0) Then Return False
            '
            If Not CBool(DirectCast(oCldPick, CLD__BASE).GetSettingBus("BSRMPICK", "OPZIONI", ".", "CreaDocUsaDataNP", "0", ".", "0")) Then
              ' When the CreaDocUsaDataNP setting is off (default "0"), the new document is dated
              ' today, and a start date earlier than today moves up to today; a later start date
              ' is kept.
              If NTSCDate(DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_datdoc")).ToShortDateString <> Now.ToShortDateString Then
                DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_datdoc") = Now.ToShortDateString
              End If
              If NTSCDate(DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_dtiniz")).Date < Now.Date Then
                DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0)("et_dtiniz") = Now.ToShortDateString
              End If
            End If
						'
            'riporto le informazioni della testata dello storico di prelievo
						For i_r = 0 To DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1
							' Each new line takes order reference, status and residual quantities
							' from the same position in the note copy, plus a back reference to
							' the note itself.
							rs = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(i_r)
              rs("ec_ortipo") = rstTmp.Rows(i_r)("ec_ortipo")
              rs("ec_oranno") = rstTmp.Rows(i_r)("ec_oranno")
              rs("ec_orserie") = rstTmp.Rows(i_r)("ec_orserie")
              rs("ec_ornum") = rstTmp.Rows(i_r)("ec_ornum")
              rs("ec_orriga") = rstTmp.Rows(i_r)("ec_orriga")
              rs("ec_salcon") = rstTmp.Rows(i_r)("ec_salcon")
              rs("ec_qtadisimp") = rstTmp.Rows(i_r)("ec_qtadisimp")
              rs("ec_coldisimp") = rstTmp.Rows(i_r)("ec_coldisimp")
              rs("ec_valdisimp") = rstTmp.Rows(i_r)("ec_valdisimp")
              '
              rs("ec_nptipo") = NTSCStr(rstEstr.Rows(0)("tm_tipork"))
              rs("ec_npanno") = NTSCInt(rstEstr.Rows(0)("tm_anno"))
              rs("ec_npserie") = NTSCStr(rstEstr.Rows(0)("tm_serie"))
              rs("ec_npnum") = NTSCInt(rstEstr.Rows(0)("tm_numdoc"))
              ' The note line reference equals the new line's own number, which holds only while
              ' the positions of the two documents match.
              rs("ec_npriga") = rs("ec_riga")
              ' The residuals toward the note are set to zero and the status to "S".
              rs("ec_npqtadis") = 0
              rs("ec_npcoldis") = 0
              rs("ec_npvaldis") = 0
              rs("ec_npsalcon") = "S"
              rs("xxo_npultagg") = rstTmp.Rows(i_r)("ec_ultagg")
              rs = Nothing
            Next
            '
            If bRiportaPesoColliNota Then
              ' With this option on, packages and weights are not recomputed on save, so the
              ' header values taken over from the note stay unchanged.
              DirectCast(oCleBoll, CLEMGDOCU).bCalcolaColli = False
              DirectCast(oCleBoll, CLEMGDOCU).bCalcolaPesoLordo = False
              DirectCast(oCleBoll, CLEMGDOCU).bCalcolaPesoNetto = False
            End If
            ' The duplicate is saved with mode "N", while the rebuilt note was saved above with
            ' "U".
            If Not oCleBoll.SalvaDocumento("N") Then Return False
            '
          End If
          '
        End If
      Next
		  '
		  If Not oCldPick.EliminaPaccoPicking(strDittaCorrente, -NTSCInt(dsShared.Tables("TESTPIC").Rows(0)("tp_idpick"))) Then Return False
      ' Closing the session with status "S" is the last step, so a failure anywhere earlier leaves
      ' the session open.
      If Not oCldPick.SetStatus(strDittaCorrente, NTSCInt(dsShared.Tables("TESTPIC").Rows(0)("tp_idpick")), oApp.User.Nome, "S") Then Return False
		  '
			Return True
			'
		Catch ex As Exception
			' GestErrorCallThrow decides whether the error is rethrown to the caller as an
			' NTSException.
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			End If
			' When the error is not rethrown, it is raised as an event and the function falls
			' through to return False.
			ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
		'
	End Function
	'
End Class
