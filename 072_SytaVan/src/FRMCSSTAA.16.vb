' Builds a report selection formula from the checked print-type option (opTipoStampa0 to
' opTipoStampa12) and the form's filter controls. The formula uses {table.field} terms joined by
' And. The chosen option sets a base clause on one table and then decides which groups of
' per-table conditions are appended; each group reads only its own controls. After those groups,
' filter strings stored in oCleStaa can be merged in through oCleStaa.TraduciWhere, and CRM users
' get instance and lead-visibility clauses built from other oCleStaa fields. The finished text is
' returned, or an empty string if any step throws.
Partial Public Class FRMCSSTAA
    Inherits FRM__CHIL

#Region " ComponiFormula "
    ''' <summary>
    ''' Returns the formula as one string. A zero numeric box, a blank text box or a date range left
    ''' at its default bounds adds no condition, so with those values only the base clause, the
    ''' check-box exclusions and the fixed CRM clauses remain. Because the method is Overridable, a
    ''' derived form can replace the whole composition.
    ''' </summary>
    Public Overridable Function ComponiFormula() As String
        Dim VirgI As Integer, VirgF As Integer
        Dim NumFili As Integer = 0
        Dim MySql, strW As String
        Dim strTmp As String = ""
        Try
            ' Every clause below is appended with a leading " And ", so MySql must start empty and
            ' then receive exactly one base clause that is assigned rather than appended.
            MySql = ""
            '
            ' Leads - nnchiam
            '
            If opTipoStampa0.Checked Or opTipoStampa1.Checked Or opTipoStampa2.Checked Or _
               opTipoStampa3.Checked Or opTipoStampa4.Checked Or opTipoStampa5.Checked Or _
               opTipoStampa12.Checked Then
                ' Options 0 to 5 and 12 base the formula on nnchiam. The three base blocks split
                ' options 0 to 12 with no overlap, so a single checked option runs exactly one
                ' assignment, and that assignment heads the formula with the company clause.
                MySql = "{nnchiam.codditt} = " & CLN__STD.ConvStrRpt(DittaCorrente)
                ' CLng throws on any text it cannot convert, including an empty box, and the Catch
                ' then makes the whole method return an empty string. A value of 0 means no
                ' filter, so code 0 itself can never be selected through these fields.
                If CLng(edCodlead.Text) <> 0 Then MySql = MySql & " And {nnchiam.op_codlead} = " & (CLng(edCodlead.Text))
                If CLng(edCodchia.Text) <> 0 Then MySql = MySql & " And {nnchiam.op_codchia} = " & (CLng(edCodchia.Text))
            End If
            '
            ' matrics
            '
            If opTipoStampa6.Checked Or opTipoStampa7.Checked Or opTipoStampa8.Checked Or _
               opTipoStampa9.Checked Then
                ' Options 6 to 9 base the formula on nnmatrics instead, again starting from the
                ' company clause and then narrowing by the account when one other than 0 is
                ' entered.
                MySql = "{nnmatrics.codditt} = " & CLN__STD.ConvStrRpt(DittaCorrente)
                If CLng(edConto.Text) <> 0 Then MySql = MySql & " And {nnmatrics.rl_conto} = " & (CLng(edConto.Text))
                ' Unlike the account, the destination code is gated by ckCoddest rather than by a
                ' non-zero test. With the box checked, a destination of 0 is therefore written
                ' into the formula literally.
                If ckCoddest.Checked Then MySql = MySql & " And {nnmatrics.rl_coddest} = " & (CLng(edCoddest.Text))
            End If
            '
            ' contras
            '
            If opTipoStampa10.Checked Or opTipoStampa11.Checked Then
                ' Options 10 and 11 base the formula on nncontras, with the same account rule and
                ' the same ckCoddest gate as the nnmatrics block, but on the nnc_ columns.
                MySql = "{nncontras.codditt} = " & CLN__STD.ConvStrRpt(DittaCorrente)
                If CLng(edConto.Text) <> 0 Then MySql = MySql & " And {nncontras.nnc_conto} = " & (CLng(edConto.Text))
                If ckCoddest.Checked Then MySql = MySql & " And {nncontras.nnc_coddest} = " & (CLng(edCoddest.Text))
            End If
            ' For CRM users the TTSUBQCRM instance id held in oCleStaa is appended right after the
            ' base clause, whichever base was chosen, and before any per-table condition.
            If oCleStaa.bIsCrmUser Then
                MySql = MySql & " And {TTSUBQCRM.instid} = " & oCleStaa.lIITtsubqcrm
            End If
            '
            ' Condizioni (selezioni) su tabella Leads - Inizio
            '

            '
            ' Leads - nnchiam
            '
            If opTipoStampa0.Checked Or opTipoStampa1.Checked Or opTipoStampa2.Checked Or _
               opTipoStampa3.Checked Or opTipoStampa4.Checked Or opTipoStampa5.Checked Or _
               opTipoStampa8.Checked Or opTipoStampa9.Checked Or opTipoStampa12.Checked Then
                '
                ' Codice Articolo
                '
                If Trim(edOp_Codart.Text) <> "" Then MySql = MySql & " And {nnchiam.op_codart} = " & CLN__STD.ConvStrRpt(edOp_Codart.Text)
                '
                ' Codice Matricola
                '
                If Trim(edOp_Matric1.Text) <> "" Then MySql = MySql & " And {nnchiam.op_matric1} = " & CLN__STD.ConvStrRpt(edOp_Matric1.Text)
                '
                ' Descrizione
                '
                If Trim(edOp_Oggetto.Text) <> "" Then
                    ' The nnchiam conditions also run for options 8 and 9, so those
                    ' nnmatrics-based prints carry call filters too. Search text is upper-cased,
                    ' and when it holds neither * nor ? (InStr returns 0 for both), a trailing *
                    ' is added to make a prefix match. For example, "pump" becomes "PUMP*", while
                    ' "pu?p" is kept as typed apart from case.
                    strW = UCase(edOp_Oggetto.Text)
                    VirgI = InStr(strW, "*")
                    VirgF = InStr(strW, "?")
                    If VirgI = 0 And VirgF = 0 Then strW = strW & "*"
                    ' The pattern goes through ConvStrRpt like every other text value, so the Like
                    ' clause receives it in the same quoted form as the equality filters above.
                    MySql = MySql & " And {nnchiam.op_oggetto} Like " & CLN__STD.ConvStrRpt(strW)
                End If
                '
                ' Codice Responsabile
                '
                If CLng(edOp_Opresp.Text) <> 0 Then MySql = MySql & " And {nnchiam.op_opresp} = " & (CLng(edOp_Opresp.Text))
                '
                ' Codice Incaricato
                '
                If CLng(edOp_Opinc.Text) <> 0 Then MySql = MySql & " And {nnchiam.op_opinc} = " & (CLng(edOp_Opinc.Text))
                '
                ' Codice Ricercatore
                '
                If CLng(edOp_Opricc.Text) <> 0 Then MySql = MySql & " And {nnchiam.op_opricc} = " & (CLng(edOp_Opricc.Text))
                '
                ' Data Inizio chiamata
                '
                If CLN__STD.NTSCDate(edOp_Datchiaini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(edOp_Datchiafin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
                    ' The call-date range is added when either bound moves off its default, and
                    ' then both bounds are written. Changing only the start date therefore still
                    ' emits an In clause ending at the default end date. Both sides of each
                    ' comparison pass through NTSCDate first.
                    MySql = MySql & " And {nnchiam.op_datchia} In " & CLN__STD.ConvDataRpt(edOp_Datchiaini.Text) & " To " & CLN__STD.ConvDataRpt(edOp_Datchiafin.Text)
                End If
                '
                ' Numero Contr
                '
                If CLng(edOp_Numcontr.Text) <> 0 Then MySql = MySql & " And {nnchiam.op_numcontr} = " & (CLng(edOp_Numcontr.Text))
                '
                ' Codice Prepagata
                '
                If CLng(edOp_Idprepag.Text) <> 0 Then MySql = MySql & " And {nnchiam.op_idprepag} = " & (CLng(edOp_Idprepag.Text))
                '
                ' Numero precedente
                '
                If CLng(edOp_Numcontrp.Text) <> 0 Then MySql = MySql & " And {nnchiam.op_numcontrp} = " & (CLng(edOp_Numcontrp.Text))
                '
                ' Status Lavorazione Chiamata
                '
                If Not (ckOp_Status0.Checked) Then MySql = MySql & " And {nnchiam.op_status} <> 'D'"
                ' Each status box acts as an inclusion switch: an unchecked box appends "<> code"
                ' for its letter. With all twelve checked nothing is added, and with all unchecked
                ' every listed status is excluded. For example, unchecking only ckOp_Status1 and
                ' ckOp_Status4 appends two clauses, which drop the 'A' and 'C' rows.
                If Not (ckOp_Status1.Checked) Then MySql = MySql & " And {nnchiam.op_status} <> 'A'"
                If Not (ckOp_Status2.Checked) Then MySql = MySql & " And {nnchiam.op_status} <> 'O'"
                If Not (ckOp_Status3.Checked) Then MySql = MySql & " And {nnchiam.op_status} <> 'S'"
                If Not (ckOp_Status4.Checked) Then MySql = MySql & " And {nnchiam.op_status} <> 'C'"
                If Not (ckOp_Status5.Checked) Then MySql = MySql & " And {nnchiam.op_status} <> 'Z'"
                If Not (ckOp_Status6.Checked) Then MySql = MySql & " And {nnchiam.op_status} <> 'E'"
                If Not (ckOp_Status7.Checked) Then MySql = MySql & " And {nnchiam.op_status} <> 'H'"
                If Not (ckOp_Status8.Checked) Then MySql = MySql & " And {nnchiam.op_status} <> 'I'"
                If Not (ckOp_Status9.Checked) Then MySql = MySql & " And {nnchiam.op_status} <> 'Q'"
                If Not (ckOp_Status10.Checked) Then MySql = MySql & " And {nnchiam.op_status} <> 'R'"
                If Not (ckOp_Status11.Checked) Then MySql = MySql & " And {nnchiam.op_status} <> 'B'"
                '
                ' Assegnato
                '
                If Not (ckOp_Assegnato0.Checked) Then MySql = MySql & " And {nnchiam.op_assegnato} <> 'N'"
                ' The same exclusion pattern covers each two-valued flag below, with one box for
                ' 'N' and one for 'S'. Leaving both boxes of a pair unchecked removes rows holding
                ' either value, so only rows with some other value in that field can remain.
                If Not (ckOp_Assegnato1.Checked) Then MySql = MySql & " And {nnchiam.op_assegnato} <> 'S'"
                '
                ' Marcata RMA
                '
                If Not (ckOp_Rma0.Checked) Then MySql = MySql & " And {nnchiam.op_rma} <> 'N'"
                If Not (ckOp_Rma1.Checked) Then MySql = MySql & " And {nnchiam.op_rma} <> 'S'"
                '
                ' Arrivo Materiale
                '
                If Not (ckOp_Arrmat0.Checked) Then MySql = MySql & " And {nnchiam.op_arrmat} <> 'N'"
                If Not (ckOp_Arrmat1.Checked) Then MySql = MySql & " And {nnchiam.op_arrmat} <> 'S'"
                '
                ' Restituzione Materiale
                '
                If Not (ckOp_Restmat0.Checked) Then MySql = MySql & " And {nnchiam.op_restmat} <> 'N'"
                If Not (ckOp_Restmat1.Checked) Then MySql = MySql & " And {nnchiam.op_restmat} <> 'S'"
                '
                ' Priorita
                '
                If Not (ckOp_Prior0.Checked) Then MySql = MySql & " And {nnchiam.op_prior} <> 0.5"
                ' Priority is compared as a number, so these three boxes exclude 0.5, 1 and 2
                ' without quotes. Rows with any other priority value are never excluded by this
                ' group.
                If Not (ckOp_Prior1.Checked) Then MySql = MySql & " And {nnchiam.op_prior} <> 1"
                If Not (ckOp_Prior2.Checked) Then MySql = MySql & " And {nnchiam.op_prior} <> 2"
                '
                ' Data chiusura
                '
                If ckOp_Datchiu.Checked Then
                    ' The closing-date range is considered only when ckOp_Datchiu is checked, and
                    ' even then only if a bound differs from its default. The same two-step gate
                    ' is used for the expiry date below and for most later date ranges.
                    If CLN__STD.NTSCDate(edOp_Datchiuini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(edOp_Datchiufin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
                        MySql = MySql & " And {nnchiam.op_datchiu} In " & CLN__STD.ConvDataRpt(edOp_Datchiuini.Text) & " To " & CLN__STD.ConvDataRpt(edOp_Datchiufin.Text)
                    End If
                End If
                '
                ' Data Scadenza
                '
                If ckOp_Datscad.Checked Then
                    If CLN__STD.NTSCDate(edOp_Datscadini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(edOp_Datscadfin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
                        MySql = MySql & " And {nnchiam.op_datscad} In " & CLN__STD.ConvDataRpt(edOp_Datscadini.Text) & " To " & CLN__STD.ConvDataRpt(edOp_Datscadfin.Text)
                    End If
                End If
                '
                ' Apertura commessa
                '
                If Not (ckOp_Apcomm0.Checked) Then MySql = MySql & " And {nnchiam.op_apcomm} <> 'N'"
                ' The commessa range sits in the Else branch, so it is applied only while
                ' ckOp_Apcomm1 is checked. Even then it is applied only if it differs from its 0
                ' to 999999999 default.
                If Not (ckOp_Apcomm1.Checked) Then
                    MySql = MySql & " And {nnchiam.op_apcomm} <> 'S'"
                Else
                    '
                    ' Codice Commessa
                    '
                    If (CLng(edOp_Commecaini.Text) <> 0) Or (CLng(edOp_Commecafin.Text) <> 999999999) Then
                        ' Range values are written as bare CLng numbers. An entered range of 100
                        ' to 250 produces " And {nnchiam.op_commeca} In 100 To 250".
                        MySql = MySql & " And {nnchiam.op_commeca} In " & CLng(edOp_Commecaini.Text) & " To " & CLng(edOp_Commecafin.Text)
                    End If
                End If
            End If
            '
            ' attprevc
            '
            If opTipoStampa1.Checked Or opTipoStampa2.Checked Or opTipoStampa4.Checked Then
                '
                ' Codice Commessa
                '
                If CLng(edAp_Commeca.Text) <> 0 Then MySql = MySql & " And {attprevc.ap_commeca} = " & CLng(edAp_Commeca.Text)
                '
                ' Codice Tipologia Contatto
                '
                If CInt(edAp_Codtaco.Text) <> 0 Then MySql = MySql & " And {attprevc.ap_codtaco} = " & CInt(edAp_Codtaco.Text)
                '
                ' Descrizione attivita prevista
                '
                If Trim(edAp_Oggetto.Text) <> "" Then
                    ' The attprevc conditions apply to options 1, 2 and 4. Several of their codes
                    ' use CInt, so text outside the Integer range throws just as unconvertible
                    ' text does, and the result becomes empty. The description filter repeats the
                    ' upper-case and trailing * rule.
                    strW = UCase(edAp_Oggetto.Text)
                    VirgI = InStr(strW, "*")
                    VirgF = InStr(strW, "?")
                    If VirgI = 0 And VirgF = 0 Then strW = strW & "*"
                    MySql = MySql & " And {attprevc.ap_oggetto} Like " & CLN__STD.ConvStrRpt(strW)
                End If
                '
                ' Codice Incaricato
                '
                If CLng(edAp_Opinc.Text) <> 0 Then
                    ' One assignee code is matched against nine columns, ap_opinc and ap_opinc1 to
                    ' ap_opinc8, so an activity qualifies if that code appears in any slot. The
                    ' surrounding parentheses keep the ORs together. Without them And would bind
                    ' tighter, and a match on any later OR term would bypass every earlier
                    ' condition.
                    MySql = MySql & " And ({attprevc.ap_opinc} = " & CLng(edAp_Opinc.Text) & _
                                    " OR {attprevc.ap_opinc1} = " & CLng(edAp_Opinc.Text) & _
                                    " OR {attprevc.ap_opinc2} = " & CLng(edAp_Opinc.Text) & _
                                    " OR {attprevc.ap_opinc3} = " & CLng(edAp_Opinc.Text) & _
                                    " OR {attprevc.ap_opinc4} = " & CLng(edAp_Opinc.Text) & _
                                    " OR {attprevc.ap_opinc5} = " & CLng(edAp_Opinc.Text) & _
                                    " OR {attprevc.ap_opinc6} = " & CLng(edAp_Opinc.Text) & _
                                    " OR {attprevc.ap_opinc7} = " & CLng(edAp_Opinc.Text) & _
                                    " OR {attprevc.ap_opinc8} = " & CLng(edAp_Opinc.Text) & _
                                    ")"
                End If
                '
                ' Codice Centro
                '
                If CInt(edAp_Codcena.Text) <> 0 Then MySql = MySql & " And {attprevc.ap_codcena} = " & CInt(edAp_Codcena.Text)
                '
                ' Codice Esito chiamata
                '
                If CInt(edAp_Codtchi.Text) <> 0 Then MySql = MySql & " And {attprevc.ap_codtchi} = " & CInt(edAp_Codtchi.Text)
                '
                ' Codice Prepagata
                '
                If CInt(edAp_Idprepag.Text) <> 0 Then MySql = MySql & " And {attprevc.ap_idprepag} = " & CInt(edAp_Idprepag.Text)
                '
                ' Codice Confermato
                '
                If cbAp_confermato.SelectedValue <> "E" Then MySql = MySql & " And {attprevc.ap_confermato} = " & CLN__STD.ConvStrRpt(cbAp_confermato.SelectedValue)
                '
                ' Flag Evasione
                '
                If Not (ckAp_Flevas0.Checked) Then MySql = MySql & " And {attprevc.ap_flevas} <> 'C'"
                ' Flevas follows the two-box exclusion pattern. Just above it, a confermato
                ' selection of "E" adds no clause, while any other selected value is matched
                ' exactly through ConvStrRpt.
                If Not (ckAp_Flevas1.Checked) Then MySql = MySql & " And {attprevc.ap_flevas} <> 'S'"
                '
                ' Data prevista
                '
                If ckAp_Dataprev.Checked Then
                    ' The planned-date range is added whenever ckAp_Dataprev is checked, without
                    ' the default-bound test used for the other dates. A checked box with default
                    ' bounds therefore still emits an In clause.
                    MySql = MySql & " And {attprevc.ap_dataprev} In " & CLN__STD.ConvDataRpt(edAp_Dataprevini.Text) & " To " & CLN__STD.ConvDataRpt(edAp_Dataprevfin.Text)
                End If
            End If
            '
            ' attconsc
            '
            If opTipoStampa3.Checked Or opTipoStampa5.Checked Or opTipoStampa9.Checked Or opTipoStampa12.Checked Then
                '
                ' Codice Tipo Attivita
                '
                If CLng(edAc_Codattp.Text) <> 0 Then MySql = MySql & " And {attconsc.ac_codattp} = " & CLng(edAc_Codattp.Text)
                '
                ' Codice Commessa
                '
                If CLng(edAc_Commeca.Text) <> 0 Then MySql = MySql & " And {attconsc.ac_commeca} = " & CLng(edAc_Commeca.Text)
                '
                ' Codice Tipologia Contatto
                '
                If CInt(edAc_Codtaco.Text) <> 0 Then MySql = MySql & " And {attconsc.ac_codtaco} = " & CInt(edAc_Codtaco.Text)
                '
                ' Descrizione attivita consuntivata
                '
                If Trim(edAc_Oggetto.Text) <> "" Then
                    ' The attconsc conditions serve options 3, 5, 9 and 12. The description filter
                    ' applies the same upper-case and trailing * rule used for nnchiam and
                    ' attprevc.
                    strW = UCase(edAc_Oggetto.Text)
                    VirgI = InStr(strW, "*")
                    VirgF = InStr(strW, "?")
                    If VirgI = 0 And VirgF = 0 Then strW = strW & "*"
                    MySql = MySql & " And {attconsc.ac_oggetto} Like " & CLN__STD.ConvStrRpt(strW)
                End If
                '
                ' Codice Incaricato
                '
                If CLng(edAc_Opinc.Text) <> 0 Then
                    ' As with attprevc, the assignee is searched across ac_opinc and its eight
                    ' numbered siblings inside one parenthesised OR group, so the group acts as a
                    ' single And term.
                    MySql = MySql & " And ({attconsc.ac_opinc} = " & CLng(edAc_Opinc.Text) & _
                                    " OR {attconsc.ac_opinc1} = " & CLng(edAc_Opinc.Text) & _
                                    " OR {attconsc.ac_opinc2} = " & CLng(edAc_Opinc.Text) & _
                                    " OR {attconsc.ac_opinc3} = " & CLng(edAc_Opinc.Text) & _
                                    " OR {attconsc.ac_opinc4} = " & CLng(edAc_Opinc.Text) & _
                                    " OR {attconsc.ac_opinc5} = " & CLng(edAc_Opinc.Text) & _
                                    " OR {attconsc.ac_opinc6} = " & CLng(edAc_Opinc.Text) & _
                                    " OR {attconsc.ac_opinc7} = " & CLng(edAc_Opinc.Text) & _
                                    " OR {attconsc.ac_opinc8} = " & CLng(edAc_Opinc.Text) & _
                                    ")"
                End If
                '
                ' Codice Centro
                '
                If CInt(edAc_Codcena.Text) <> 0 Then MySql = MySql & " And {attconsc.ac_codcena} = " & CInt(edAc_Codcena.Text)
                '
                ' Data esecuzione
                '
                If ckAc_Dataesec.Checked Then
                    ' The execution date uses the same gate as the closing date: the check box
                    ' first, then a bound that differs from its default.
                    If CLN__STD.NTSCDate(edAc_Dataesecini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(edAc_Dataesecfin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
                        MySql = MySql & " And {attconsc.ac_dataesec} In " & CLN__STD.ConvDataRpt(edAc_Dataesecini.Text) & " To " & CLN__STD.ConvDataRpt(edAc_Dataesecfin.Text)
                    End If
                End If
                '
                ' Codice Esito chiamata
                '
                If CInt(edAc_Codtchi.Text) <> 0 Then MySql = MySql & " And {attconsc.ac_codtchi} = " & CInt(edAc_Codtchi.Text)
                '
                ' Codice Prepagata
                '
                If CInt(edAc_Idprepag.Text) <> 0 Then MySql = MySql & " And {attconsc.ac_idprepag} = " & CInt(edAc_Idprepag.Text)
                '
                ' Salcon
                '
                If Not (ckAc_Salcon0.Checked) Then MySql = MySql & " And {attconsc.ac_salcon} <> 'C'"
                ' The salcon and fatturato pairs each exclude one value when its box is unchecked.
                ' Unchecking both boxes of a pair excludes both values.
                If Not (ckAc_Salcon1.Checked) Then MySql = MySql & " And {attconsc.ac_salcon} <> 'S'"
                '
                ' Fatturato
                '
                If Not (ckAc_Fatturato0.Checked) Then MySql = MySql & " And {attconsc.ac_fatturato} <> 'N'"
                If Not (ckAc_Fatturato1.Checked) Then MySql = MySql & " And {attconsc.ac_fatturato} <> 'S'"
            End If
            '
            ' nnricambi
            '
            If opTipoStampa4.Checked Or opTipoStampa5.Checked Or opTipoStampa12.Checked Then
                '
                ' nnricambi.ri_tipoadde
                '
                If Not (ckRi_Tipoadde0.Checked) Then MySql = MySql & " And {nnricambi.ri_tipoadde} <> ' '"
                ' Options 4, 5 and 12 add filters on nnricambi. The first tipoadde box excludes a
                ' single space, so rows whose type is blank are dropped only when ckRi_Tipoadde0
                ' is unchecked. The other eight boxes each exclude one letter.
                If Not (ckRi_Tipoadde1.Checked) Then MySql = MySql & " And {nnricambi.ri_tipoadde} <> 'P'"
                If Not (ckRi_Tipoadde2.Checked) Then MySql = MySql & " And {nnricambi.ri_tipoadde} <> 'Q'"
                If Not (ckRi_Tipoadde3.Checked) Then MySql = MySql & " And {nnricambi.ri_tipoadde} <> 'G'"
                If Not (ckRi_Tipoadde4.Checked) Then MySql = MySql & " And {nnricambi.ri_tipoadde} <> 'C'"
                If Not (ckRi_Tipoadde5.Checked) Then MySql = MySql & " And {nnricambi.ri_tipoadde} <> 'A'"
                If Not (ckRi_Tipoadde6.Checked) Then MySql = MySql & " And {nnricambi.ri_tipoadde} <> 'R'"
                If Not (ckRi_Tipoadde7.Checked) Then MySql = MySql & " And {nnricambi.ri_tipoadde} <> 'F'"
                If Not (ckRi_Tipoadde8.Checked) Then MySql = MySql & " And {nnricambi.ri_tipoadde} <> 'D'"
                ' Genimp is a separate N/S pair listed next to the tipoadde boxes. It filters
                ' ri_genimp, not ri_tipoadde.
                If Not (ckRi_Genimp0.Checked) Then MySql = MySql & " And {nnricambi.ri_genimp} <> 'N'"
                If Not (ckRi_Genimp1.Checked) Then MySql = MySql & " And {nnricambi.ri_genimp} <> 'S'"
                '
                ' Fatturato
                '
                If Not (ckRi_Fatturato0.Checked) Then MySql = MySql & " And {nnricambi.ri_fatturato} <> 'N'"
                If Not (ckRi_Fatturato1.Checked) Then MySql = MySql & " And {nnricambi.ri_fatturato} <> 'S'"
                '
                ' Avvenuta scaricazione di magazzino
                '
                If Not (ckRi_Scamat0.Checked) Then MySql = MySql & " And {nnricambi.ri_scamat} <> 'N'"
                If Not (ckRi_Scamat1.Checked) Then MySql = MySql & " And {nnricambi.ri_scamat} <> 'S'"
                '
                ' Servizio confermato
                '
                If Not (ckRi_Conferm0.Checked) Then MySql = MySql & " And {nnricambi.ri_conferm} <> 'N'"
                If Not (ckRi_Conferm1.Checked) Then MySql = MySql & " And {nnricambi.ri_conferm} <> 'S'"
                '
                ' Codice Articolo
                '
                If Trim(edRi_Codart.Text) <> "" Then MySql = MySql & " And {nnricambi.ri_codart} = " & CLN__STD.ConvStrRpt(edRi_Codart.Text)
                '
                ' Codice Magazzino
                '
                If CInt(edRi_Codmaga.Text) <> 0 Then MySql = MySql & " And {nnricambi.ri_codmaga} = " & CInt(edRi_Codmaga.Text)
            End If
            '
            ' matrics
            '
            If opTipoStampa6.Checked Or opTipoStampa7.Checked Or opTipoStampa8.Checked Or opTipoStampa9.Checked _
               Or opTipoStampa11.Checked Then
                '
                ' Codice Articolo
                '
                If Trim(edRl_Codart.Text) <> "" Then MySql = MySql & " And {nnmatrics.rl_codart} = " & CLN__STD.ConvStrRpt(edRl_Codart.Text)

                '
                ' Numero di Matricola
                '
                If edRl_Matricini.Text <> "".PadLeft(30, " "c) Or edRl_Matricfin.Text <> "".PadLeft(30, "z"c) Then
                    ' The nnmatrics conditions serve options 6 to 9 and also 11, which is
                    ' otherwise nncontras-based. The serial-number bounds default to 30 spaces and
                    ' 30 'z' characters, and each box's Text is compared as typed, without Trim.
                    ' Any difference in either box adds the range, with both bounds passed through
                    ' ConvStrRpt.
                    MySql = MySql & " And {nnmatrics.rl_matric} In " & CLN__STD.ConvStrRpt(edRl_Matricini.Text) & " To " & CLN__STD.ConvStrRpt(edRl_Matricfin.Text)
                End If
                '
                ' Ubicazione
                '
                If CLng(edRl_Incarass.Text) <> 0 Then MySql = MySql & " And {nnmatrics.rl_incarass} = " & CLng(edRl_Incarass.Text)
                '
                ' Data Rilascio
                '
                If ckRl_Dtrilascio.Checked Then
                    ' Release date, purchase date, the two maintenance dates and the uninstall
                    ' date all use the same check-box plus default-bound gate before emitting
                    ' their In clause.
                    If CLN__STD.NTSCDate(edRl_Dtrilascioini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(edRl_Dtrilasciofin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
                        MySql = MySql & " And {nnmatrics.rl_dtrilascio} In " & CLN__STD.ConvDataRpt(edRl_Dtrilascioini.Text) & " To " & CLN__STD.ConvDataRpt(edRl_Dtrilasciofin.Text)
                    End If
                End If
                '
                ' Data acquisto/fabbricazione
                '
                If ckRl_dtacqf.Checked Then
                    If CLN__STD.NTSCDate(edRl_Dtacqfini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(edRl_Dtacqffin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
                        MySql = MySql & " And {nnmatrics.rl_dtacqf} In " & CLN__STD.ConvDataRpt(edRl_Dtacqfini.Text) & " To " & CLN__STD.ConvDataRpt(edRl_Dtacqffin.Text)
                    End If
                End If
                '
                ' Scadenza 1
                '
                If ckRl_Datman1.Checked Then
                    If CLN__STD.NTSCDate(edRl_Datman1ini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(edRl_Datman1fin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
                        MySql = MySql & " And {nnmatrics.rl_datman1} In " & CLN__STD.ConvDataRpt(edRl_Datman1ini.Text) & " To " & CLN__STD.ConvDataRpt(edRl_Datman1fin.Text)
                    End If
                End If
                '
                ' Scadenza 2
                '
                If ckRl_Datman2.Checked Then
                    If CLN__STD.NTSCDate(edRl_Datman2ini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(edRl_Datman2fin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
                        MySql = MySql & " And {nnmatrics.rl_datman2} In " & CLN__STD.ConvDataRpt(edRl_Datman2ini.Text) & " To " & CLN__STD.ConvDataRpt(edRl_Datman2fin.Text)
                    End If
                End If
                '
                ' disinstallazione
                '
                If ckRl_Dtdisin.Checked Then
                    If CLN__STD.NTSCDate(edRl_Dtdisinini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(edRl_Dtdisinfin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
                        MySql = MySql & " And {nnmatrics.rl_dtdisin} In " & CLN__STD.ConvDataRpt(edRl_Dtdisinini.Text) & " To " & CLN__STD.ConvDataRpt(edRl_Dtdisinfin.Text)
                    End If
                End If
                '
                ' Status Riga Matricola
                '
                If Not (ckRl_Status0.Checked) Then MySql = MySql & " And {nnmatrics.rl_status} <> ' '"
                ' Serial-row status boxes follow the exclusion pattern. Box 0 excludes a single
                ' space, so rows with a blank status are kept only while that box is checked.
                If Not (ckRl_Status1.Checked) Then MySql = MySql & " And {nnmatrics.rl_status} <> 'A'"
                If Not (ckRl_Status2.Checked) Then MySql = MySql & " And {nnmatrics.rl_status} <> 'B'"
                If Not (ckRl_Status3.Checked) Then MySql = MySql & " And {nnmatrics.rl_status} <> 'C'"
                If Not (ckRl_Status4.Checked) Then MySql = MySql & " And {nnmatrics.rl_status} <> 'D'"
                '
                ' Tipo matricola
                '
                If Not (ckRl_Tipomatr0.Checked) Then MySql = MySql & " And {nnmatrics.rl_tipomatr} <> 'P'"
                If Not (ckRl_Tipomatr1.Checked) Then MySql = MySql & " And {nnmatrics.rl_tipomatr} <> 'A'"
                '
                ' Articolo accessorio
                '
                If ckRl_Codartp.Checked Then
                    ' When ckRl_Codartp is checked, the parent article is always matched, even if
                    ' its box is empty. The parent serial is added only when its text is not
                    ' exactly empty, so a box holding only spaces still adds a clause.
                    MySql = MySql & " And {nnmatrics.rl_codartp} = " & CLN__STD.ConvStrRpt(edRl_Codartp.Text)
                    If edRl_Matricp.Text <> "" Then MySql = MySql & " And {nnmatrics.rl_matricp} = " & CLN__STD.ConvStrRpt(edRl_Matricp.Text)
                End If
            End If
            '
            ' nncontras
            '
            If opTipoStampa10.Checked Or opTipoStampa11.Checked Then
                '
                ' Num. Contratto/Addebito Canone
                '
                If CLng(edNnc_Numcontrini.Text) <> 0 Or CLng(edNnc_Numcontrfin.Text) <> 999999999 Then MySql = MySql & " And {nncontras.nnc_numcontr} In " & CLng(edNnc_Numcontrini.Text) & " To " & CLng(edNnc_Numcontrfin.Text)
                '
                ' Codice Tipologia
                '
                If CInt(edNnc_Codnntc.Text) <> 0 Then MySql = MySql & " And {nncontras.nnc_codnntc} = " & CInt(edNnc_Codnntc.Text)
                '
                ' Data Stipula
                '
                If CLN__STD.NTSCDate(edNnc_Datastipini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(edNnc_Datastipfin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then MySql = MySql & " And {nncontras.nnc_datastip} In " & CLN__STD.ConvDataRpt(edNnc_Datastipini.Text) & " To " & CLN__STD.ConvDataRpt(edNnc_Datastipfin.Text)
                '
                ' Data Prossima Fatturazione
                '
                If CLN__STD.NTSCDate(edNnc_Datadec1ini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(edNnc_Datadec1fin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then MySql = MySql & " And {nncontras.nnc_datadec1} In " & CLN__STD.ConvDataRpt(edNnc_Datadec1ini.Text) & " To " & CLN__STD.ConvDataRpt(edNnc_Datadec1fin.Text)
                '
                ' Data Ultimo Rinnovo
                '
                If CLN__STD.NTSCDate(edNnc_Datascanini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(edNnc_Datascanfin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then MySql = MySql & " And {nncontras.nnc_datascan} In " & CLN__STD.ConvDataRpt(edNnc_Datascanini.Text) & " To " & CLN__STD.ConvDataRpt(edNnc_Datascanfin.Text)
                '
                ' Codice centro
                '
                If CInt(edNnc_Codcena.Text) <> 0 Then MySql = MySql & " And {nncontras.nnc_codcena} = " & CInt(edNnc_Codcena.Text)
                '
                ' Operatore
                '
                If CLng(edNnc_Opabit.Text) <> 0 Then MySql = MySql & " And {nncontras.nnc_opabit} = " & CLng(edNnc_Opabit.Text)
                '
                ' Stato Contratto/Addebito
                '
                If Not (ckNnc_Status0.Checked) Then MySql = MySql & " And {nncontras.nnc_status} <> 'C'"
                ' The contract and charge conditions above serve options 10 and 11. There the
                ' number range uses 0 to 999999999 as its no-filter default, and the three date
                ' ranges have no check box, so they are evaluated on every run. Status boxes
                ' exclude codes as elsewhere.
                If Not (ckNnc_Status1.Checked) Then MySql = MySql & " And {nncontras.nnc_status} <> 'A'"
                If Not (ckNnc_Status2.Checked) Then MySql = MySql & " And {nncontras.nnc_status} <> 'S'"
                If Not (ckNnc_Status3.Checked) Then MySql = MySql & " And {nncontras.nnc_status} <> 'D'"
                If Not (ckNnc_Status4.Checked) Then MySql = MySql & " And {nncontras.nnc_status} <> 'Z'"
                If Not (ckNnc_Status5.Checked) Then MySql = MySql & " And {nncontras.nnc_status} <> 'X'"

                '
                ' Tipo Contratto/Addebito
                '
                If Not (ckNnc_Tipocon0.Checked) Then MySql = MySql & " And {nncontras.nnc_tipocon} <> 'P'"
                ' Each of the three type boxes excludes one letter when unchecked. All three
                ' unchecked leaves only rows whose type is none of them.
                If Not (ckNnc_Tipocon1.Checked) Then MySql = MySql & " And {nncontras.nnc_tipocon} <> 'S'"
                If Not (ckNnc_Tipocon2.Checked) Then MySql = MySql & " And {nncontras.nnc_tipocon} <> 'I'"
                '
                ' Riaddebito automatico
                '
                If Not (ckNnc_Assbloc0.Checked) Then MySql = MySql & " And {nncontras.nnc_assbloc} <> 'S'"
                ' In this pair and the flag1 and flag2 pairs below, box 0 excludes 'S' and box 1
                ' excludes 'N', the reverse of the N/S pairs on nnchiam. Any change to those
                ' controls must respect this order.
                If Not (ckNnc_Assbloc1.Checked) Then MySql = MySql & " And {nncontras.nnc_assbloc} <> 'N'"
                '
                ' Contratto
                '
                If Not (ckNnc_Flag10.Checked) Then MySql = MySql & " And {nncontras.nnc_flag1} <> 'S'"
                If Not (ckNnc_Flag11.Checked) Then MySql = MySql & " And {nncontras.nnc_flag1} <> 'N'"
                '
                ' Canone
                '
                If Not (ckNnc_Flag20.Checked) Then MySql = MySql & " And {nncontras.nnc_flag2} <> 'S'"
                If Not (ckNnc_Flag21.Checked) Then MySql = MySql & " And {nncontras.nnc_flag2} <> 'N'"
                '
                ' Cliente - Fornitore
                '
                If Not (ckNnc_Clifor0.Checked) Then MySql = MySql & " And {nncontras.nnc_clifor} <> 'C'"
                ' The client/supplier pair excludes 'C' or 'F' rows when its box is unchecked.
                If Not (ckNnc_Clifor1.Checked) Then MySql = MySql & " And {nncontras.nnc_clifor} <> 'F'"
                '
                ' tabnntc.tb_assnol
                '
                If Not (ckNnc_Assnol0.Checked) Then MySql = MySql & " And {tabnntc.tb_assnol} <> 'A'"
                ' These two boxes filter tb_assnol on tabnntc rather than a column of nncontras.
                ' The formula names that table directly.
                If Not (ckNnc_Assnol1.Checked) Then MySql = MySql & " And {tabnntc.tb_assnol} <> 'N'"
                '
                ' nnrinnovi
                '
                If ckRinnovi.Checked Then
                    '
                    ' Status proposte di rinnovo
                    '
                    If Not (ckNnr_Statusp0.Checked) Then MySql = MySql & " And {nnrinnovi.nnr_statusp} <> 'C'"
                    ' Renewal-proposal filters are added only under ckRinnovi. The statusp boxes
                    ' exclude 'C', 'Z' or 'X' rows when unchecked.
                    If Not (ckNnr_Statusp1.Checked) Then MySql = MySql & " And {nnrinnovi.nnr_statusp} <> 'Z'"
                    If Not (ckNnr_Statusp2.Checked) Then MySql = MySql & " And {nnrinnovi.nnr_statusp} <> 'X'"
                    '
                    ' Selezione del periodo di corrispondenza 
                    '
                    If ckNnr_SelezionaPeriodo.Checked Then
                        ' Period and year are written together as two equalities whenever period
                        ' selection is on. Each goes through CInt, so a blank box in either one
                        ' throws and empties the result.
                        MySql = MySql & " And {nnrinnovi.nnr_percorr} = " & CInt(edNnr_Percorr.Text) & _
                                  " And {nnrinnovi.nnr_annocorr} = " & CInt(edNnr_Annocorr.Text)
                    End If
                    '
                    ' Periodicita fatturazione
                    '
                    If Not (ckNnr_Periodfc0.Checked) Then MySql = MySql & " And {nnrinnovi.nnr_periodfc} <> 'A'"
                    ' The six billing-periodicity boxes each exclude one letter when unchecked.
                    ' Leaving all six checked adds nothing.
                    If Not (ckNnr_Periodfc1.Checked) Then MySql = MySql & " And {nnrinnovi.nnr_periodfc} <> 'U'"
                    If Not (ckNnr_Periodfc2.Checked) Then MySql = MySql & " And {nnrinnovi.nnr_periodfc} <> 'R'"
                    If Not (ckNnr_Periodfc3.Checked) Then MySql = MySql & " And {nnrinnovi.nnr_periodfc} <> 'T'"
                    If Not (ckNnr_Periodfc4.Checked) Then MySql = MySql & " And {nnrinnovi.nnr_periodfc} <> 'B'"
                    If Not (ckNnr_Periodfc5.Checked) Then MySql = MySql & " And {nnrinnovi.nnr_periodfc} <> 'M'"
                    '
                    ' Codice centro (imputazione 1)
                    '
                    If CInt(edNnr_Codcage.Text) <> 0 Then MySql = MySql & " And {nnrinnovi.nnr_codcage} = " & CInt(edNnr_Codcage.Text)
                    '
                    ' Codice centro (imputazione 2)
                    '
                    If CInt(edNnr_Codcage2.Text) <> 0 Then MySql = MySql & " And {nnrinnovi.nnr_codcage2} = " & CInt(edNnr_Codcage2.Text)
                    '
                    ' Data Documento proposta di rinnovo
                    '
                    If ckNnr_Datadec.Checked Then
                        ' The document date and, below it, the expiry date of the proposal each
                        ' need their own check box plus a bound off the default before a range is
                        ' added.
                        If CLN__STD.NTSCDate(edNnr_Datadecini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(edNnr_Datadecfin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
                            MySql = MySql & " And {nnrinnovi.nnr_datadec} In " & CLN__STD.ConvDataRpt(edNnr_Datadecini.Text) & " To " & CLN__STD.ConvDataRpt(edNnr_Datadecfin.Text)
                        End If
                    End If
                    '
                    ' Data scadenza proposta
                    '
                    If ckNnr_Datascad.Checked Then
                        If CLN__STD.NTSCDate(edNnr_Datascadini.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or CLN__STD.NTSCDate(edNnr_Datascadfin.Text) <> CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099")) Then
                            MySql = MySql & " And {nnrinnovi.nnr_datascad} In " & CLN__STD.ConvDataRpt(edNnr_Datascadini.Text) & " To " & CLN__STD.ConvDataRpt(edNnr_Datascadfin.Text)
                        End If
                    End If
                End If

            End If

            '
            ' Condizioni (selezioni) su tabella Leads - Fine - nnchiam, attprevc e attconsc
            '

            If opTipoStampa0.Checked Or opTipoStampa1.Checked Or opTipoStampa2.Checked Or _
               opTipoStampa3.Checked Or opTipoStampa4.Checked Or opTipoStampa5.Checked Or _
               opTipoStampa12.Checked Then
                ' Stored lead filters are merged only for options 0 to 5 and 12, when
                ' ckSelFiltriLeads is checked and strWhereRptFxle is not blank. TraduciWhere
                ' receives the stored filter together with the formula built so far, and its
                ' return value replaces MySql outright. That is why these merges run after every
                ' per-table clause.
                If ckSelFiltriLeads.Checked And Trim(oCleStaa.strWhereRptFxle) <> "" Then MySql = oCleStaa.TraduciWhere(oCleStaa.strWhereRptFxle, MySql)
            End If
            '
            ' Condizioni (selezioni) su tabella matricole - matrics
            '
            If opTipoStampa6.Checked Or opTipoStampa7.Checked Or opTipoStampa8.Checked Or opTipoStampa9.Checked Or _
               opTipoStampa11.Checked Then
                ' For options 6 to 9 and 11, the stored article filter strWhereFiarSQLRpt is
                ' merged the same way when ckRl_SelCodart is checked. The extension filter after
                ' it is merged for every print type whenever ckRl_Estensioni is checked.
                If ckRl_SelCodart.Checked And Trim(oCleStaa.strWhereFiarSQLRpt) <> "" Then MySql = oCleStaa.TraduciWhere(oCleStaa.strWhereFiarSQLRpt, MySql)
            End If
            '
            ' Filtri estensioni 
            '
            If ckRl_Estensioni.Checked And Trim(oCleStaa.strFxaxWhereSQLMatrRpt) <> "" Then MySql = oCleStaa.TraduciWhere(oCleStaa.strFxaxWhereSQLMatrRpt, MySql)

            '
            ' Visibilita Leads 
            '
            If oCleStaa.bIsCrmUser Then
                ' The visibility clauses come after every TraduciWhere call, so they are appended
                ' to whatever those calls returned and are never passed into them.
                Dim Accvis As String = oCleStaa.strAccvis
                ' With strAccvis "P", leads are limited to the single operator code in
                ' lCodorgaoperat. With "C", they are limited to the list in strRegvis, written
                ' inside square brackets. Any other value adds no visibility clause.
                If Accvis = "P" Then
                    MySql = MySql & " And {leads.le_opinc} = " & oCleStaa.lCodorgaoperat
                ElseIf Accvis = "C" Then
                    MySql = MySql & " And {leads.le_opinc} In [" & oCleStaa.strRegvis & "]"
                End If
            End If

            ' On success the returned text starts with the base clause, or with whatever
            ' TraduciWhere produced. The visibility clauses are appended last.
            Return MySql

        Catch ex As Exception
            Dim ErrString As String
            ' Any exception, including a failed CLng or CInt conversion of a form field, goes
            ' through CLN__STD.GestError with the application's InfoError and ErrorLogFile
            ' settings. The method then returns an empty string instead of a partial formula.
            ErrString = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return ""
        End Try

    End Function
#End Region

End Class
