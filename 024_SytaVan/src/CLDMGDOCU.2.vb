' Adjusts the stock totals in three summary tables (artprotc, artproxtc, lotcprotc) from the lines
' of one warehouse document, identified by company, type, year, series and number. The single
' method runs three passes in a fixed order. The first handles on-hand quantities through keymag.
' The second handles ordered and committed quantities through the keyord rows that each movmag
' line references. The third handles reserved quantities through the referenced keyprb rows. Each
' pass reads 24 numbered quantities per row, builds one SET clause from the non-zero ones and
' applies it to all three tables, each with its own key set, and a Boolean flag flips every sign.
Imports System.Data.Common

Partial Public Class CLDMGDOCU
    Inherits CLD__BASE

#Region "Methods"

    ''' <summary>
    ''' Returns True only when all three passes finish; any failure is rethrown as NTSException, so
    ''' the function never returns False. Every query inner-joins movmagtc, so document lines with
    ''' no movmagtc row are ignored in all three passes. With bStorna True every delta is the
    ''' opposite of a False call, so a False call followed by a True call leaves the totals where
    ''' they started, as long as the source rows have not changed in between. All reads and writes
    ''' go through the caller's dbConn.
    ''' </summary>
    Public Overridable Function AggArtproTC_AggDaMovmag(ByVal strDitta As String, ByVal strTipork As String, _
                                                        ByVal nAnno As Integer, ByVal strSerie As String, _
                                                        ByVal lNumdoc As Integer, ByVal bStorna As Boolean, _
                                                        ByRef dbConn As DbConnection) As Boolean
        Dim MyErr As Exception
        ' Declared outside the Try and overwritten before each query and each UPDATE, so the catch
        ' handler can pass the last statement built to GestError.
        Dim sSQL As String = ""
        Dim TRS As DataTable = New DataTable
        Dim ndx As Integer = 0

        ' Used only by the on-hand pass: " + " adds the computed quantities to apt_esistNN, and "
        ' - " (when reversing) subtracts them. The order, commit and reservation passes use their
        ' own inverted IIf instead.
        Dim strSegno As String = " + "
        Dim strNewFields As String = ""
        ' One row variable per pass: myRowSel for on-hand, myRow for order and commit, myRowPren
        ' for reservations.
        Dim myRowSel, myRow, myRowPren As DataRow

        Try
            If bStorna Then
                strSegno = " - "
            End If

            '#FDM
            'Aggiornamento di artprotc, artproxtc e lotcprotc

            '*************************
            '1- Aggiornamenti da documenti con MOVMAGTC associati (con lotti e caldaie)
            '*************************

            '------
            ' Effettuo l'update delle quantita disponibili
            '------

            sSQL = "SELECT km_codart, km_magaz, km_fase, km_commecap, km_lottop, km_ubicaz, " & _
                    " (mm_quant01 * tb_esist) As Esist01," & _
                    " (mm_quant02 * tb_esist) As Esist02," & _
                    " (mm_quant03 * tb_esist) As Esist03," & _
                    " (mm_quant04 * tb_esist) As Esist04," & _
                    " (mm_quant05 * tb_esist) As Esist05," & _
                    " (mm_quant06 * tb_esist) As Esist06," & _
                    " (mm_quant07 * tb_esist) As Esist07," & _
                    " (mm_quant08 * tb_esist) As Esist08," & _
                    " (mm_quant09 * tb_esist) As Esist09," & _
                    " (mm_quant10 * tb_esist) As Esist10," & _
                    " (mm_quant11 * tb_esist) As Esist11," & _
                    " (mm_quant12 * tb_esist) As Esist12," & _
                    " (mm_quant13 * tb_esist) As Esist13," & _
                    " (mm_quant14 * tb_esist) As Esist14," & _
                    " (mm_quant15 * tb_esist) As Esist15," & _
                    " (mm_quant16 * tb_esist) As Esist16," & _
                    " (mm_quant17 * tb_esist) As Esist17," & _
                    " (mm_quant18 * tb_esist) As Esist18," & _
                    " (mm_quant19 * tb_esist) As Esist19," & _
                    " (mm_quant20 * tb_esist) As Esist20," & _
                    " (mm_quant21 * tb_esist) As Esist21," & _
                    " (mm_quant22 * tb_esist) As Esist22," & _
                    " (mm_quant23 * tb_esist) As Esist23," & _
                    " (mm_quant24 * tb_esist) As Esist24" & _
                    " FROM ((movmag INNER JOIN keymag ON movmag.codditt = keymag.codditt AND movmag.mm_tipork = keymag.km_tipork" & _
                    " AND movmag.mm_anno = keymag.km_anno AND movmag.mm_serie = keymag.km_serie" & _
                    " AND movmag.mm_numdoc = keymag.km_numdoc AND movmag.mm_riga = keymag.km_riga)" & _
                    " INNER JOIN movmagtc ON movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork" & _
                    " AND movmag.mm_anno = movmagtc.mm_anno AND movmag.mm_serie = movmagtc.mm_serie" & _
                    " AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga)" & _
                    " INNER JOIN tabcaum ON tabcaum.tb_codcaum = keymag.km_causale" & _
                    " WHERE keymag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND keymag.km_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                    " AND keymag.km_anno = " & nAnno & _
                    " AND keymag.km_serie = " & CLN__STD.CStrSQL(strSerie) & _
                    " AND keymag.km_numdoc = " & lNumdoc

            ' Each result row is one movmag line of the document, joined to its keymag row, its
            ' movmagtc row and the tabcaum causal named by km_causale. EsistNN is the line
            ' quantity mm_quantNN multiplied by that causal's tb_esist, so the causal scales the
            ' movement and sets its direction. For example, mm_quant03 = 5 with tb_esist = -1
            ' gives Esist03 = -5.
            TRS = Me.OpenRecordset(sSQL, , dbConn:=dbConn)

            ' Each row produces its own set of UPDATEs. Two lines for the same article, warehouse
            ' and phase therefore hit the same summary rows twice, and their deltas add up.
            For Each myRowSel In TRS.Rows

                ' Reset for each row so that column assignments from the previous row do not leak
                ' into this row's UPDATE.
                strNewFields = ""
                ndx = 1

                ' Right("0" & ndx, 2) builds the two-digit suffix: ndx = 3 gives "03", and ndx =
                ' 12 gives "012", trimmed to "12". The suffix matches the Esist01..Esist24 aliases
                ' and the apt_esist01..apt_esist24 columns.
                Do While ndx <= 24
                    '#FDM - ControlloAllineamento
                    If CLN__STD.NTSCDec(CType(myRowSel("Esist" & Microsoft.VisualBasic.Right("0" & ndx, 2)), _
                                        Object).ToString) <> 0 Then
                        ' Only non-zero slots get an assignment, so columns with nothing to move
                        ' are left untouched. For Esist03 = -5 on a normal call, the fragment is
                        ' apt_esist03 = convert(decimal(17, 3), apt_esist03 + value), where value
                        ' is -5 as formatted by CDblSQL, followed by ", ". The convert keeps the
                        ' result at three decimals.
                        strNewFields = strNewFields & " apt_esist" & Microsoft.VisualBasic.Right("0" & ndx, 2) & _
                                        " = convert(decimal(17, 3), apt_esist" & Microsoft.VisualBasic.Right("0" & ndx, 2) & _
                                        strSegno & _
                                        CLN__STD.CDblSQL(myRowSel("Esist" & Microsoft.VisualBasic.Right("0" & ndx, 2)).ToString()) & "), "
                    End If
                    ndx += 1
                Loop

                'Tolgo Virgola finale
                If strNewFields.Trim <> "" Then

                    ' Every fragment ends in ", ", so dropping the last two characters removes the
                    ' separator after the final assignment and leaves a valid SET list.
                    strNewFields = strNewFields.Substring(0, strNewFields.Length - 2)
                End If

                ' If all 24 values were zero, the list is empty and this row issues no UPDATE.
                If strNewFields.Trim <> "" Then
                    ' artprotc is matched on company, article, warehouse and phase. km_magaz and
                    ' km_fase are inserted as bare literals, while the article code goes through
                    ' CStrSQL.
                    sSQL = "UPDATE artprotc SET " & strNewFields & _
                                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                                        "apt_codart = " & CLN__STD.CStrSQL(myRowSel("km_codart")) & " AND " & _
                                        "apt_magaz = " & myRowSel("km_magaz").ToString & " AND " & _
                                        "apt_fase = " & myRowSel("km_fase").ToString
                    Me.Execute(sSQL, dbConn:=dbConn)
                    ' artproxtc gets the same SET list but is matched only on company, article and
                    ' phase, with no warehouse condition. The same delta therefore reaches every
                    ' row that shares those three keys, whatever its warehouse.
                    sSQL = "UPDATE artproxtc SET " & strNewFields & _
                                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                                        "apt_codart = " & CLN__STD.CStrSQL(myRowSel("km_codart")) & " AND " & _
                                        "apt_fase = " & myRowSel("km_fase").ToString
                    Me.Execute(sSQL, dbConn:=dbConn)
                    ' lotcprotc is the most detailed target. On top of the artprotc keys it
                    ' matches km_commecap, km_lottop and km_ubicaz against apt_commeca, apt_lotto
                    ' and apt_ubicaz. Of these, only the location goes through CStrSQL.
                    sSQL = "UPDATE lotcprotc SET " & strNewFields & _
                                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                                        "apt_codart = " & CLN__STD.CStrSQL(myRowSel("km_codart")) & " AND " & _
                                        "apt_magaz = " & myRowSel("km_magaz").ToString & " AND " & _
                                        "apt_commeca = " & myRowSel("km_commecap").ToString & " AND " & _
                                        "apt_lotto = " & myRowSel("km_lottop").ToString & " AND " & _
                                        "apt_fase = " & myRowSel("km_fase").ToString & " AND " & _
                                        "apt_ubicaz = " & CLN__STD.CStrSQL(myRowSel("km_ubicaz"))
                    Me.Execute(sSQL, dbConn:=dbConn)

                End If


            Next

            'svuoto tabella
            TRS.Clear()
            '------
            'Effettuo l'update degli ORDINATI
            '------

            sSQL = "SELECT ko_codart, ko_magaz, ko_fase, ko_commecap, ko_lottop, ko_ubicaz, " & _
                    " (mm_qtadis01 * ko_ordin) As Ordin01," & _
                    " (mm_qtadis02 * ko_ordin) As Ordin02," & _
                    " (mm_qtadis03 * ko_ordin) As Ordin03," & _
                    " (mm_qtadis04 * ko_ordin) As Ordin04," & _
                    " (mm_qtadis05 * ko_ordin) As Ordin05," & _
                    " (mm_qtadis06 * ko_ordin) As Ordin06," & _
                    " (mm_qtadis07 * ko_ordin) As Ordin07," & _
                    " (mm_qtadis08 * ko_ordin) As Ordin08," & _
                    " (mm_qtadis09 * ko_ordin) As Ordin09," & _
                    " (mm_qtadis10 * ko_ordin) As Ordin10," & _
                    " (mm_qtadis11 * ko_ordin) As Ordin11," & _
                    " (mm_qtadis12 * ko_ordin) As Ordin12," & _
                    " (mm_qtadis13 * ko_ordin) As Ordin13," & _
                    " (mm_qtadis14 * ko_ordin) As Ordin14," & _
                    " (mm_qtadis15 * ko_ordin) As Ordin15," & _
                    " (mm_qtadis16 * ko_ordin) As Ordin16," & _
                    " (mm_qtadis17 * ko_ordin) As Ordin17," & _
                    " (mm_qtadis18 * ko_ordin) As Ordin18," & _
                    " (mm_qtadis19 * ko_ordin) As Ordin19," & _
                    " (mm_qtadis20 * ko_ordin) As Ordin20," & _
                    " (mm_qtadis21 * ko_ordin) As Ordin21," & _
                    " (mm_qtadis22 * ko_ordin) As Ordin22," & _
                    " (mm_qtadis23 * ko_ordin) As Ordin23," & _
                    " (mm_qtadis24 * ko_ordin) As Ordin24," & _
                    " (mm_qtadis01 * ko_impeg) As Impeg01," & _
                    " (mm_qtadis02 * ko_impeg) As Impeg02," & _
                    " (mm_qtadis03 * ko_impeg) As Impeg03," & _
                    " (mm_qtadis04 * ko_impeg) As Impeg04," & _
                    " (mm_qtadis05 * ko_impeg) As Impeg05," & _
                    " (mm_qtadis06 * ko_impeg) As Impeg06," & _
                    " (mm_qtadis07 * ko_impeg) As Impeg07," & _
                    " (mm_qtadis08 * ko_impeg) As Impeg08," & _
                    " (mm_qtadis09 * ko_impeg) As Impeg09," & _
                    " (mm_qtadis10 * ko_impeg) As Impeg10," & _
                    " (mm_qtadis11 * ko_impeg) As Impeg11," & _
                    " (mm_qtadis12 * ko_impeg) As Impeg12," & _
                    " (mm_qtadis13 * ko_impeg) As Impeg13," & _
                    " (mm_qtadis14 * ko_impeg) As Impeg14," & _
                    " (mm_qtadis15 * ko_impeg) As Impeg15," & _
                    " (mm_qtadis16 * ko_impeg) As Impeg16," & _
                    " (mm_qtadis17 * ko_impeg) As Impeg17," & _
                    " (mm_qtadis18 * ko_impeg) As Impeg18," & _
                    " (mm_qtadis19 * ko_impeg) As Impeg19," & _
                    " (mm_qtadis20 * ko_impeg) As Impeg20," & _
                    " (mm_qtadis21 * ko_impeg) As Impeg21," & _
                    " (mm_qtadis22 * ko_impeg) As Impeg22," & _
                    " (mm_qtadis23 * ko_impeg) As Impeg23," & _
                    " (mm_qtadis24 * ko_impeg) As Impeg24" & _
                    " FROM (movmag INNER JOIN keyord ON movmag.codditt = keyord.codditt AND movmag.mm_ortipo = keyord.ko_tipork" & _
                    " AND movmag.mm_oranno = keyord.ko_anno AND movmag.mm_orserie = keyord.ko_serie" & _
                    " AND movmag.mm_ornum = keyord.ko_numord AND movmag.mm_orriga = keyord.ko_riga)" & _
                    " INNER JOIN movmagtc ON movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork" & _
                    " AND movmag.mm_anno = movmagtc.mm_anno AND movmag.mm_serie = movmagtc.mm_serie" & _
                    " AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga" & _
                    " WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                    " AND movmag.mm_anno = " & nAnno & _
                    " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                    " AND movmag.mm_numdoc = " & lNumdoc


            ' Here movmag is joined to keyord through its mm_or* reference fields, so the key is
            ' the order line each document line points to, not the document's own key. OrdinNN and
            ' ImpegNN are mm_qtadisNN multiplied by that keyord row's ko_ordin and ko_impeg. The
            ' WHERE still filters on movmag's own document key, and lines with no matching keyord
            ' row drop out of the inner join.
            TRS = Me.OpenRecordset(sSQL, dbConn:=dbConn)


            ' The ordered and the committed assignments for one row go into a single SET list, so
            ' one UPDATE per table carries both.
            For Each myRow In TRS.Rows

                strNewFields = ""
                ndx = 1

                ' Signs are the reverse of the on-hand pass: a normal call subtracts the order
                ' quantities, and bStorna adds them back. For example, Ordin05 = 4 on a normal
                ' call gives apt_ordin05 = convert(decimal(17, 3), apt_ordin05 - 4).
                Do While ndx <= 24
                    'Solo ordinato
                    '#FDM - ControlloAllineamento
                    If CLN__STD.NTSCDec(CType(myRow("Ordin" & Microsoft.VisualBasic.Right("0" & ndx, 2)), _
                                        Object).ToString) <> 0 Then
                        ' IIf returns Object, so ToString is needed before concatenation.
                        strNewFields = strNewFields & " apt_ordin" & Microsoft.VisualBasic.Right("0" & ndx, 2) & _
                                        " = convert(decimal(17, 3), apt_ordin" & Microsoft.VisualBasic.Right("0" & ndx, 2) & _
                                        IIf(bStorna, " + ", " - ").ToString & _
                                        CLN__STD.CDblSQL(myRow("Ordin" & Microsoft.VisualBasic.Right("0" & ndx, 2)).ToString()) & "), "
                    End If
                    ndx += 1
                Loop

                ' ndx is reset for a second loop over the same 24 slots. The commit assignments
                ' are appended after the order ones in the same string.
                ndx = 1

                Do While ndx <= 24
                    'Solo impegnato
                    '#FDM - ControlloAllineamento
                    If CLN__STD.NTSCDec(CType(myRow("Impeg" & Microsoft.VisualBasic.Right("0" & ndx, 2)), _
                                        Object).ToString) <> 0 Then
                        ' Same sign rule as the order loop. A slot where the product with ko_impeg
                        ' is zero adds nothing.
                        strNewFields = strNewFields & " apt_impeg" & Microsoft.VisualBasic.Right("0" & ndx, 2) & _
                                        " = convert(decimal(17, 3), apt_impeg" & Microsoft.VisualBasic.Right("0" & ndx, 2) & _
                                        IIf(bStorna, " + ", " - ").ToString & _
                                        CLN__STD.CDblSQL(myRow("Impeg" & Microsoft.VisualBasic.Right("0" & ndx, 2)).ToString()) & "), "
                    End If
                    ndx += 1
                Loop

                'Tolgo Virgola finale
                If strNewFields.Trim <> "" Then
                    ' The same trailing ", " removal, here applied to the combined list from both
                    ' loops.
                    strNewFields = strNewFields.Substring(0, strNewFields.Length - 2)
                End If


                ' A row skips the updates only when all 48 products are zero.
                If strNewFields.Trim <> "" Then
                    ' Same three target tables and key shapes as the on-hand pass, but filled from
                    ' the keyord row's ko_ columns. The change therefore lands on the order row's
                    ' article, warehouse, phase, km-style lot and location values rather than the
                    ' document line's.
                    sSQL = "UPDATE artprotc SET " & strNewFields & _
                                                            " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                                                                    "apt_codart = " & CLN__STD.CStrSQL(myRow("ko_codart")) & " AND " & _
                                                                    "apt_magaz = " & myRow("ko_magaz").ToString & " AND " & _
                                                                    "apt_fase = " & myRow("ko_fase").ToString
                    Me.Execute(sSQL, dbConn:=dbConn)
                    ' As in the on-hand pass, artproxtc has no warehouse condition.
                    sSQL = "UPDATE artproxtc SET " & strNewFields & _
                                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                                        "apt_codart = " & CLN__STD.CStrSQL(myRow("ko_codart")) & " AND " & _
                                        "apt_fase = " & myRow("ko_fase").ToString
                    Me.Execute(sSQL, dbConn:=dbConn)
                    ' ko_commecap, ko_lottop and ko_ubicaz supply the extra lotcprotc keys.
                    sSQL = "UPDATE lotcprotc SET " & strNewFields & _
                                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                                        "apt_codart = " & CLN__STD.CStrSQL(myRow("ko_codart")) & " AND " & _
                                        "apt_magaz = " & myRow("ko_magaz").ToString & " AND " & _
                                        "apt_commeca = " & myRow("ko_commecap").ToString & " AND " & _
                                        "apt_lotto = " & myRow("ko_lottop").ToString & " AND " & _
                                        "apt_fase = " & myRow("ko_fase").ToString & " AND " & _
                                        "apt_ubicaz = " & CLN__STD.CStrSQL(myRow("ko_ubicaz"))
                    Me.Execute(sSQL, dbConn:=dbConn)
                End If


            Next

            'svuoto tabella
            TRS.Clear()
            '------
            'Effettuo l'update dei Prenotati
            '------
            sSQL = "SELECT km_codart, km_magaz, km_fase, km_commecap, km_lottop, km_ubicaz, " & _
                   " (mm_npqtadis01 * km_carscar) As Prenot01," & _
                   " (mm_npqtadis02 * km_carscar) As Prenot02," & _
                   " (mm_npqtadis03 * km_carscar) As Prenot03," & _
                   " (mm_npqtadis04 * km_carscar) As Prenot04," & _
                   " (mm_npqtadis05 * km_carscar) As Prenot05," & _
                   " (mm_npqtadis06 * km_carscar) As Prenot06," & _
                   " (mm_npqtadis07 * km_carscar) As Prenot07," & _
                   " (mm_npqtadis08 * km_carscar) As Prenot08," & _
                   " (mm_npqtadis09 * km_carscar) As Prenot09," & _
                   " (mm_npqtadis10 * km_carscar) As Prenot10," & _
                   " (mm_npqtadis11 * km_carscar) As Prenot11," & _
                   " (mm_npqtadis12 * km_carscar) As Prenot12," & _
                   " (mm_npqtadis13 * km_carscar) As Prenot13," & _
                   " (mm_npqtadis14 * km_carscar) As Prenot14," & _
                   " (mm_npqtadis15 * km_carscar) As Prenot15," & _
                   " (mm_npqtadis16 * km_carscar) As Prenot16," & _
                   " (mm_npqtadis17 * km_carscar) As Prenot17," & _
                   " (mm_npqtadis18 * km_carscar) As Prenot18," & _
                   " (mm_npqtadis19 * km_carscar) As Prenot19," & _
                   " (mm_npqtadis20 * km_carscar) As Prenot20," & _
                   " (mm_npqtadis21 * km_carscar) As Prenot21," & _
                   " (mm_npqtadis22 * km_carscar) As Prenot22," & _
                   " (mm_npqtadis23 * km_carscar) As Prenot23," & _
                   " (mm_npqtadis24 * km_carscar) As Prenot24" & _
                   " FROM (movmag INNER JOIN keyprb ON movmag.codditt = keyprb.codditt AND movmag.mm_nptipo = keyprb.km_tipork" & _
                   " AND movmag.mm_npanno = keyprb.km_anno AND movmag.mm_npserie = keyprb.km_serie" & _
                   " AND movmag.mm_npnum = keyprb.km_numdoc AND movmag.mm_npriga = keyprb.km_riga)" & _
                   " INNER JOIN movmagtc ON movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork" & _
                   " AND movmag.mm_anno = movmagtc.mm_anno AND movmag.mm_serie = movmagtc.mm_serie" & _
                   " AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga" & _
                   " WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                   " AND movmag.mm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
                   " AND movmag.mm_anno = " & nAnno & _
                   " AND movmag.mm_serie = " & CLN__STD.CStrSQL(strSerie) & _
                   " AND movmag.mm_numdoc = " & lNumdoc


            ' In the reservation pass, movmag is joined to keyprb through its mm_np* reference
            ' fields. PrenotNN is mm_npqtadisNN multiplied by that keyprb row's km_carscar. The
            ' filter is again the document's own movmag key.
            TRS = Me.OpenRecordset(sSQL, dbConn:=dbConn)


            ' The km_ columns read here come from keyprb, the only km_-prefixed table in this
            ' query, not from keymag.
            For Each myRowPren In TRS.Rows

                strNewFields = ""
                ndx = 1

                ' Sign rule as in the order pass: a normal call subtracts, and reversing adds.
                ' Only non-zero slots are written, and only the apt_prenotNN columns change.
                Do While ndx <= 24

                    'Solo prenotato
                    '#FDM - ControlloAllineamento
                    If CLN__STD.NTSCDec(CType(myRowPren("Prenot" & Microsoft.VisualBasic.Right("0" & ndx, 2)), _
                                        Object).ToString) <> 0 Then
                        strNewFields = strNewFields & " apt_prenot" & Microsoft.VisualBasic.Right("0" & ndx, 2) & _
                                        " = convert(decimal(17, 3), apt_prenot" & Microsoft.VisualBasic.Right("0" & ndx, 2) & _
                                        IIf(bStorna, " + ", " - ").ToString & _
                                        CLN__STD.CDblSQL(myRowPren("Prenot" & Microsoft.VisualBasic.Right("0" & ndx, 2)).ToString()) & "), "
                    End If
                    ndx += 1

                Loop

                'Tolgo Virgola finale
                If strNewFields.Trim <> "" Then
                    ' The same trailing-separator removal as in the other passes.
                    strNewFields = strNewFields.Substring(0, strNewFields.Length - 2)
                End If


                ' Rows whose 24 reservation products are all zero issue no UPDATE.
                If strNewFields.Trim <> "" Then
                    ' Same three updates as before, keyed on the keyprb row's article, warehouse,
                    ' phase, km_commecap, km_lottop and km_ubicaz.
                    sSQL = "UPDATE artprotc SET " & strNewFields & _
                                                            " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                                                                    "apt_codart = " & CLN__STD.CStrSQL(myRowPren("km_codart")) & " AND " & _
                                                                    "apt_magaz = " & myRowPren("km_magaz").ToString & " AND " & _
                                                                    "apt_fase = " & myRowPren("km_fase").ToString
                    Me.Execute(sSQL, dbConn:=dbConn)
                    sSQL = "UPDATE artproxtc SET " & strNewFields & _
                                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                                        "apt_codart = " & CLN__STD.CStrSQL(myRowPren("km_codart")) & " AND " & _
                                        "apt_fase = " & myRowPren("km_fase").ToString
                    Me.Execute(sSQL, dbConn:=dbConn)
                    sSQL = "UPDATE lotcprotc SET " & strNewFields & _
                                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                                        "apt_codart = " & CLN__STD.CStrSQL(myRowPren("km_codart")) & " AND " & _
                                        "apt_magaz = " & myRowPren("km_magaz").ToString & " AND " & _
                                        "apt_commeca = " & myRowPren("km_commecap").ToString & " AND " & _
                                        "apt_lotto = " & myRowPren("km_lottop").ToString & " AND " & _
                                        "apt_fase = " & myRowPren("km_fase").ToString & " AND " & _
                                        "apt_ubicaz = " & CLN__STD.CStrSQL(myRowPren("km_ubicaz"))
                    Me.Execute(sSQL, dbConn:=dbConn)
                End If

            Next
            ' Drops the rows of the last result set. TRS is reassigned by each OpenRecordset call,
            ' so each Clear only empties the table about to be replaced or discarded.
            TRS.Clear()
            ' Reached only after every UPDATE of all three passes has executed without error.
            Return True
        Catch MyErr
            ' Updates already executed on dbConn before the failure are not undone by this
            ' handler.
            TRS.Clear()
            ' sSQL still holds the statement being built or run when the error occurred. GestError
            ' receives it with the exception and oApp.InfoError, and its result is wrapped in
            ' NTSException.
            Throw New NTSException(CLN__STD.GestError(MyErr, Me, sSQL, oApp.InfoError))
        End Try


    End Function

#End Region

End Class
