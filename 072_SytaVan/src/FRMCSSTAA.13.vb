' Checks the filter controls of this form in a fixed order of sections: calls, spare parts,
' activities to perform, performed activities, serial numbers, contract headers and contract
' renewals. Each rule is one of two kinds: a "from" value that must not be greater than its "to"
' value, or a group of checkboxes in which at least one box must be ticked. The first rule that
' fails shows a translated error through oApp, moves focus to the control at fault and returns
' False. Later rules are not checked until the user fixes that one. CheckSelection returns True
' only when every rule passes.
Imports SytaVan.CLN__STD

Partial Public Class FRMCSSTAA
    Inherits FRM__CHIL

    ''' <summary>
    ''' Returns True when all filters are consistent and False otherwise; because it is Overridable,
    ''' a derived form can replace or extend the rules. It also writes to the form: a failing range
    ''' check overwrites both bounds with wide default values, so callers should expect the controls
    ''' to change when False comes back.
    ''' </summary>
    Public Overridable Function CheckSelection() As Boolean
        ' Flag reused by the two multi-checkbox groups; its meaning is inverted between the
        ' call-status group and the charge-type group below.
        Dim UnSelect As Boolean

        Dim rec As DataSet = Nothing
        Try
            'Capitolo CHIAMATE
            If NTSCDate(edOp_Datchiaini.Text) > NTSCDate(edOp_Datchiafin.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457696016874388, "La data di apertura chiamata iniziale non può essere superiore a quella finale (filtri Chiamata)."))
                ' Every date range here uses the same reset: the start becomes 01/01/1900 and the
                ' end 31/12/2099, both formatted by IntSetDate. For example, a range of 15/03 to
                ' 10/03 becomes 01/01/1900 to 31/12/2099.
                edOp_Datchiaini.Text = IntSetDate("01/01/1900")
                edOp_Datchiafin.Text = IntSetDate("31/12/2099")
                ' Focus goes to the start field so the user can retype the range right after
                ' closing the message.
                edOp_Datchiaini.Focus()
                ' Every failing rule leaves this way: it assigns the function name and exits at
                ' once, after the message has been shown.
                CheckSelection = False : Exit Function
            End If

            ' Starts as "nothing selected" and is cleared by any of the twelve call-status
            ' checkboxes; if it is still True after all twelve tests, the group is empty.
            UnSelect = True
            If ckOp_Status0.Checked = True Then UnSelect = False
            If ckOp_Status1.Checked = True Then UnSelect = False
            If ckOp_Status2.Checked = True Then UnSelect = False
            If ckOp_Status3.Checked = True Then UnSelect = False
            If ckOp_Status4.Checked = True Then UnSelect = False
            If ckOp_Status5.Checked = True Then UnSelect = False
            If ckOp_Status6.Checked = True Then UnSelect = False
            If ckOp_Status7.Checked = True Then UnSelect = False
            If ckOp_Status8.Checked = True Then UnSelect = False
            If ckOp_Status9.Checked = True Then UnSelect = False
            If ckOp_Status10.Checked = True Then UnSelect = False
            If ckOp_Status11.Checked = True Then UnSelect = False
            ' With no status ticked, the filter would match no calls, so it is rejected; focus
            ' goes to the first checkbox of the group.
            If UnSelect = True Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457695963571996, "Selezionare almeno un tipo di status chiamata (filtri Chiamate)."))
                ckOp_Status0.Focus()
                CheckSelection = False : Exit Function
            End If

            ' Two-option groups like this one fail only when both boxes are unticked; ticking both
            ' is allowed.
            If ckOp_Assegnato0.Checked = False And ckOp_Assegnato1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457697628577796, "Selezionare almeno un tipo di status 'Assegnato' (filtri Chiamate)."))
                ckOp_Assegnato0.Focus()
                CheckSelection = False : Exit Function
            End If

            If ckOp_Rma0.Checked = False And ckOp_Rma1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457698359660314, "Selezionare almeno un tipo di status 'Reso merce autorizzato' (filtri Chiamate)."))
                ckOp_Rma0.Focus()
                CheckSelection = False : Exit Function
            End If

            If ckOp_Arrmat0.Checked = False And ckOp_Arrmat1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457698787245130, "Selezionare almeno un tipo di status 'Arrivato materiale in conto/lavoro' (filtri Chiamate)."))
                ckOp_Arrmat0.Focus()
                CheckSelection = False : Exit Function
            End If

            If ckOp_Restmat0.Checked = False And ckOp_Restmat1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457702583995730, "Selezionare almeno un tipo di status 'Restituito materiale in conto/lavoro' (filtri Chiamate)."))
                ckOp_Restmat0.Focus()
                CheckSelection = False : Exit Function
            End If

            ' Priority is a three-option group; any single ticked box satisfies it.
            If ckOp_Prior0.Checked = False And ckOp_Prior1.Checked = False And ckOp_Prior2.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457702908167333, "Selezionare almeno un tipo di status 'Priorità' (filtri Chiamate)."))
                ckOp_Prior0.Focus()
                CheckSelection = False : Exit Function
            End If

            ' The closing date range is checked only when its checkbox is ticked and the start
            ' control is enabled; otherwise the range controls are not compared here.
            If ckOp_Datchiu.Checked = True And edOp_Datchiuini.Enabled = True And edOp_Datchiuini.Enabled = True Then
                If NTSCDate(edOp_Datchiuini.Text) > NTSCDate(edOp_Datchiufin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457703183727065, "La data di chiusura chiamata iniziale non può essere superiore a quella finale (filtri Chiamata)."))
                    edOp_Datchiuini.Text = IntSetDate("01/01/1900")
                    edOp_Datchiufin.Text = IntSetDate("31/12/2099")
                    edOp_Datchiuini.Focus()
                    CheckSelection = False : Exit Function
                End If
            End If

            ' Same condition as the closing date: due dates are compared only with the checkbox
            ' ticked and the start control enabled.
            If ckOp_Datscad.Checked = True And edOp_Datscadini.Enabled = True And edOp_Datscadini.Enabled = True Then
                If NTSCDate(edOp_Datscadini.Text) > NTSCDate(edOp_Datscadfin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457703437885616, "La data di scadenza chiamata iniziale non può essere superiore a quella finale (filtri Chiamata)."))
                    edOp_Datscadini.Text = IntSetDate("01/01/1900")
                    edOp_Datscadfin.Text = IntSetDate("31/12/2099")
                    edOp_Datscadini.Focus()
                    CheckSelection = False : Exit Function
                End If
            End If


            ' At least one job-order opening state must be chosen before the job order number
            ' range below is considered.
            If ckOp_Apcomm0.Checked = False And ckOp_Apcomm1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457703707821680, "Selezionare almeno un tipo di status 'Apertura commessa' (filtri Chiamate)."))
                ckOp_Apcomm0.Focus()
                CheckSelection = False : Exit Function
            End If

            ' The job order number range is checked only when the second Apcomm checkbox is ticked
            ' and the start field is enabled. NTSCInt compares the values as numbers, so "500"
            ' against "100" fails while "90" against "100" passes, which a string comparison would
            ' get the other way round.
            If ckOp_Apcomm1.Checked = True And edOp_Commecaini.Enabled = True And edOp_Commecaini.Enabled = True Then
                If NTSCInt(edOp_Commecaini.Text) > NTSCInt(edOp_Commecafin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457703945577866, "Il numero di commessa iniziale non può essere superiore a quella finale (filtri Chiamata)."))
                    ' Numeric ranges reset to 0 through 999999999 instead of to dates.
                    edOp_Commecaini.Text = "0"
                    edOp_Commecafin.Text = "999999999"
                    edOp_Commecaini.Focus()
                    CheckSelection = False : Exit Function
                End If
            End If


            'Capitolo Ricambi
            UnSelect = False
            ' Here the flag means "something selected": it starts False, and any of the nine
            ' charge-type boxes sets it True, the opposite of the call-status group above.
            If ckRi_Tipoadde0.Checked = True Then UnSelect = True
            If ckRi_Tipoadde1.Checked = True Then UnSelect = True
            If ckRi_Tipoadde2.Checked = True Then UnSelect = True
            If ckRi_Tipoadde3.Checked = True Then UnSelect = True
            If ckRi_Tipoadde4.Checked = True Then UnSelect = True
            If ckRi_Tipoadde5.Checked = True Then UnSelect = True
            If ckRi_Tipoadde6.Checked = True Then UnSelect = True
            If ckRi_Tipoadde7.Checked = True Then UnSelect = True
            If ckRi_Tipoadde8.Checked = True Then UnSelect = True
            ' A value of False after all nine tests means no charge type was chosen.
            If UnSelect = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457707904703846, "Selezionare almeno un tipo di addebito riga (filtri Ricambi)."))
                ckRi_Tipoadde0.Focus()
                CheckSelection = False : Exit Function
            End If

            ' The remaining spare-part rules are pairs, each needing at least one of its two boxes
            ' ticked.
            If ckRi_Genimp0.Checked = False And ckRi_Genimp1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457707926104068, "Selezionare almeno un tipo di status 'Generato impegno' (filtri Ricambi)."))
                ckRi_Genimp0.Focus()
                CheckSelection = False : Exit Function
            End If

            If ckRi_Fatturato0.Checked = False And ckRi_Fatturato1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457708386130738, "Selezionare almeno un tipo di status 'Fatturato' (filtri Ricambi)."))
                ckRi_Fatturato0.Focus()
                CheckSelection = False : Exit Function
            End If

            If ckRi_Scamat0.Checked = False And ckRi_Scamat1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457708407843372, "Selezionare almeno un tipo di status 'Scaricato' (filtri Ricambi)."))
                ckRi_Scamat0.Focus()
                CheckSelection = False : Exit Function
            End If

            ' Last spare-part rule; after it the activities section starts.
            If ckRi_Conferm0.Checked = False And ckRi_Conferm1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457708427837740, "Selezionare almeno un tipo di status 'Offerta' (filtri Ricambi)."))
                ckRi_Conferm0.Focus()
                CheckSelection = False : Exit Function
            End If


            'Capitolo Attività
            If ckAp_Flevas0.Checked = False And ckAp_Flevas1.Checked = False Then
                ' Activities to perform need at least one closing status chosen.
                oApp.MsgBoxErr(oApp.Tr(Me, 129457720857442258, "Selezionare almeno un tipo di status chiusura (filtri Attività da svolgere)."))
                ckAp_Flevas0.Focus()
                CheckSelection = False : Exit Function
            End If

            ' Planned execution dates are compared only when both the start and end controls are
            ' enabled; no checkbox is involved.
            If edAp_Dataprevini.Enabled = True And edAp_Dataprevfin.Enabled = True Then
                If NTSCDate(edAp_Dataprevini.Text) > NTSCDate(edAp_Dataprevfin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457721029115314, "La data prevista esecuzione iniziale non può essere superiore a quella finale (filtri Attività da svolgere)."))
                    edAp_Dataprevini.Text = IntSetDate("01/01/1900")
                    edAp_Dataprevfin.Text = IntSetDate("31/12/2099")
                    edAp_Dataprevini.Focus()
                    CheckSelection = False : Exit Function
                End If
            End If


            'Capitolo Attività eseguite
            If ckAc_Dataesec.Checked = True And edAc_Dataesecini.Enabled = True And edAc_Dataesecfin.Enabled = True Then
                ' Reached only when the execution-date checkbox is ticked and both controls are
                ' enabled; the reset is the same as for the other date ranges.
                If NTSCDate(edAc_Dataesecini.Text) > NTSCDate(edAc_Dataesecfin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457721264539222, "La data esecuzione iniziale non può essere superiore a quella finale (filtri Attività eseguite)."))
                    edAc_Dataesecini.Text = IntSetDate("01/01/1900")
                    edAc_Dataesecfin.Text = IntSetDate("31/12/2099")
                    edAc_Dataesecini.Focus()
                    CheckSelection = False : Exit Function
                End If
            End If

            ' Performed activities need at least one line-fulfilment state and, in the next rule,
            ' at least one invoiced state.
            If ckAc_Salcon0.Checked = False And ckAc_Salcon1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457721471768650, "Selezionare almeno un status 'Evasione riga' (filtri Attività eseguite)."))
                ckAc_Salcon0.Focus()
                CheckSelection = False : Exit Function
            End If

            ' Separate from the spare-parts invoiced pair above: each section keeps its own pair
            ' of boxes.
            If ckAc_Fatturato0.Checked = False And ckAc_Fatturato1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457721599113718, "Selezionare almeno un status 'Fatturato' (filtri Attività eseguite)."))
                ckAc_Fatturato0.Focus()
                CheckSelection = False : Exit Function
            End If


            'Capitolo Matricole
            If edRl_Matricini.Text > edRl_Matricfin.Text Then
                ' The serial number bounds are compared as plain strings, not through NTSCDate or
                ' NTSCInt, and they are checked whether or not the controls are enabled. For
                ' example, "B100" against "A999" fails because "B" sorts after "A", even though
                ' 100 is smaller than 999.
                oApp.MsgBoxErr(oApp.Tr(Me, 129457721751833818, "La matricola iniziale non può essere superiore a quella finale (filtri Matricole)."))
                ' The reset sets the start to 30 spaces and the end to 30 lowercase z characters,
                ' both built with PadLeft on an empty string.
                edRl_Matricini.Text = "".PadLeft(30, " "c)
                edRl_Matricfin.Text = "".PadLeft(30, "z"c)
                edRl_Matricini.Focus()
                CheckSelection = False : Exit Function
            End If

            ' Each serial-number date range below (release, supplier purchase, maintenance 1,
            ' maintenance 2, uninstallation) is compared only when both of its controls are
            ' enabled, and all use the 1900 to 2099 reset.
            If edRl_Dtrilascioini.Enabled = True And edRl_Dtrilasciofin.Enabled = True Then
                If NTSCDate(edRl_Dtrilascioini.Text) > NTSCDate(edRl_Dtrilasciofin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457722106927630, "La data rilascio iniziale non può essere superiore a quella finale (filtri Matricole)."))
                    edRl_Dtrilascioini.Text = IntSetDate("01/01/1900")
                    edRl_Dtrilasciofin.Text = IntSetDate("31/12/2099")
                    edRl_Dtrilascioini.Focus()
                    CheckSelection = False : Exit Function
                End If
            End If

            If edRl_Dtacqfini.Enabled = True And edRl_Dtacqffin.Enabled = True Then
                If NTSCDate(edRl_Dtacqfini.Text) > NTSCDate(edRl_Dtacqffin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457722079203058, "La data acq. fornitore iniziale non può essere superiore a quella finale (filtri Matricole)."))
                    edRl_Dtacqfini.Text = IntSetDate("01/01/1900")
                    edRl_Dtacqffin.Text = IntSetDate("31/12/2099")
                    edRl_Dtacqfini.Focus()
                    CheckSelection = False : Exit Function
                End If
            End If

            ' The two maintenance date ranges are independent, so either can fail on its own with
            ' its own message and focus.
            If edRl_Datman1ini.Enabled = True And edRl_Datman1fin.Enabled = True Then
                If NTSCDate(edRl_Datman1ini.Text) > NTSCDate(edRl_Datman1fin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457722340628542, "La data ultima attività/manutenzione 1 iniziale non può essere superiore a quella finale (filtri Matricole)."))
                    edRl_Datman1ini.Text = IntSetDate("01/01/1900")
                    edRl_Datman1fin.Text = IntSetDate("31/12/2099")
                    edRl_Datman1ini.Focus()
                    CheckSelection = False : Exit Function
                End If
            End If

            If edRl_Datman2ini.Enabled = True And edRl_Datman2fin.Enabled = True Then
                If NTSCDate(edRl_Datman2ini.Text) > NTSCDate(edRl_Datman2fin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457722506975974, "La data ultima attività/manutenzione 2 iniziale non può essere superiore a quella finale (filtri Matricole)."))
                    edRl_Datman2ini.Text = IntSetDate("01/01/1900")
                    edRl_Datman2fin.Text = IntSetDate("31/12/2099")
                    edRl_Datman2ini.Focus()
                    CheckSelection = False : Exit Function
                End If
            End If

            If edRl_Dtdisinini.Enabled = True And edRl_Dtdisinfin.Enabled = True Then
                If NTSCDate(edRl_Dtdisinini.Text) > NTSCDate(edRl_Dtdisinfin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457722681938386, "La data disinstallazione iniziale non può essere superiore a quella finale (filtri Matricole)."))
                    edRl_Dtdisinini.Text = IntSetDate("01/01/1900")
                    edRl_Dtdisinfin.Text = IntSetDate("31/12/2099")
                    edRl_Dtdisinini.Focus()
                    CheckSelection = False : Exit Function
                End If
            End If


            'Capitolo Contratti testata
            If NTSCInt(edNnc_Numcontrini.Text) > NTSCInt(edNnc_Numcontrfin.Text) Then
                ' The contract number range is always checked, as numbers, like the job order
                ' range, and uses the same 0 to 999999999 reset.
                oApp.MsgBoxErr(oApp.Tr(Me, 129457722869901586, "Il numero contratto iniziale non può essere superiore a quello finale (filtri Contratti)."))
                edNnc_Numcontrini.Text = "0"
                edNnc_Numcontrfin.Text = "999999999"
                edNnc_Numcontrini.Focus()
                CheckSelection = False : Exit Function
            End If

            ' Contract date ranges (stipulation, first-period start, final expiry) are compared
            ' only when both of their controls are enabled, as for serial numbers.
            If edNnc_Datastipini.Enabled = True And edNnc_Datastipfin.Enabled = True Then
                If NTSCDate(edNnc_Datastipini.Text) > NTSCDate(edNnc_Datastipfin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457723043767546, "La data stipula iniziale non può essere superiore a quella finale (filtri Contratti)."))
                    edNnc_Datastipini.Text = IntSetDate("01/01/1900")
                    edNnc_Datastipfin.Text = IntSetDate("31/12/2099")
                    edNnc_Datastipini.Focus()
                    CheckSelection = False : Exit Function
                End If
            End If

            If edNnc_Datadec1ini.Enabled = True And edNnc_Datadec1fin.Enabled = True Then
                If NTSCDate(edNnc_Datadec1ini.Text) > NTSCDate(edNnc_Datadec1fin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457723196800918, "La data decorrenza nel primo periodo iniziale non può essere superiore a quella finale (filtri Contratti)."))
                    edNnc_Datadec1ini.Text = IntSetDate("01/01/1900")
                    edNnc_Datadec1fin.Text = IntSetDate("31/12/2099")
                    edNnc_Datadec1ini.Focus()
                    CheckSelection = False : Exit Function
                End If
            End If

            If edNnc_Datascanini.Enabled = True And edNnc_Datascanfin.Enabled = True Then
                If NTSCDate(edNnc_Datascanini.Text) > NTSCDate(edNnc_Datascanfin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457723919844403, "La data scadenza finale iniziale non può essere superiore a quella finale (filtri Contratti)."))
                    edNnc_Datascanini.Text = IntSetDate("01/01/1900")
                    edNnc_Datascanfin.Text = IntSetDate("31/12/2099")
                    edNnc_Datascanini.Focus()
                    CheckSelection = False : Exit Function
                End If
            End If

            ' Contract status is a six-option group tested in one expression; it fails only if all
            ' six boxes are unticked.
            If ckNnc_Status0.Checked = False And ckNnc_Status1.Checked = False And ckNnc_Status2.Checked = False And ckNnc_Status3.Checked = False And ckNnc_Status4.Checked = False And ckNnc_Status5.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457724232171628, "Selezionare almeno uno status contratto (filtri Contratti)."))
                ckNnc_Status0.Focus()
                CheckSelection = False : Exit Function
            End If
            ' Contract type needs one of three options; the groups after it are two-option pairs.
            If ckNnc_Tipocon0.Checked = False And ckNnc_Tipocon1.Checked = False And ckNnc_Tipocon2.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457724410957438, "Selezionare almeno un tipo contratto (filtri Contratti)."))
                ckNnc_Tipocon0.Focus()
                CheckSelection = False : Exit Function
            End If
            If ckNnc_Assbloc0.Checked = False And ckNnc_Assbloc1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457724523833593, "Selezionare almeno uno status assistenza bloccata (filtri Contratti)."))
                ckNnc_Assbloc0.Focus()
                CheckSelection = False : Exit Function
            End If
            ' Flag 1 and flag 2 are separate pairs, and each must keep at least one box ticked.
            If ckNnc_Flag10.Checked = False And ckNnc_Flag11.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457724647042378, "Selezionare almeno uno status flag 1 (filtri Contratti)."))
                ckNnc_Flag10.Focus()
                CheckSelection = False : Exit Function
            End If
            If ckNnc_Flag20.Checked = False And ckNnc_Flag21.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457724812521013, "Selezionare almeno uno status flag 2 (filtri Contratti)."))
                ckNnc_Flag20.Focus()
                CheckSelection = False : Exit Function
            End If
            ' The subject-type pair is checked the same way as the flags.
            If ckNnc_Clifor0.Checked = False And ckNnc_Clifor1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457724979565198, "Selezionare almeno uno status tipo soggetto (filtri Contratti)."))
                ckNnc_Clifor0.Focus()
                CheckSelection = False : Exit Function
            End If
            If ckNnc_Assnol0.Checked = False And ckNnc_Assnol1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129457725106844413, "Selezionare almeno uno status tipo contratto (filtri Contratti)."))
                ckNnc_Assnol0.Focus()
                CheckSelection = False : Exit Function
            End If


            'Capitolo Contratti rinnovi
            If ckRinnovi.Checked = True Then
                ' Renewal filters are checked only when ckRinnovi is ticked; if it is unticked,
                ' both renewal groups are skipped whatever they contain.
                If ckNnr_Statusp0.Checked = False And ckNnr_Statusp1.Checked = False And ckNnr_Statusp2.Checked = False Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457725247900468, "Selezionare almeno uno status rinnovo (filtri Contratti)."))
                    ckNnr_Statusp0.Focus()
                    CheckSelection = False : Exit Function
                End If

                ' Six billing-period options for the fee; at least one is required.
                If ckNnr_Periodfc0.Checked = False And ckNnr_Periodfc1.Checked = False And ckNnr_Periodfc2.Checked = False And ckNnr_Periodfc3.Checked = False And ckNnr_Periodfc4.Checked = False And ckNnr_Periodfc5.Checked = False Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129457725412126663, "Selezionare almeno uno periodo di fatturazione canone (filtri Contratti)."))
                    ckNnr_Periodfc0.Focus()
                    CheckSelection = False : Exit Function
                End If

            End If


            ' Reached only when every rule above has passed; this is the only place the function
            ' is set to True.
            CheckSelection = True

            ' Leaves before the Catch, so the True result is returned as is.
            Exit Function

        Catch ex As Exception
            ' Any exception is passed to GestError together with the application's error info and
            ' log file. CheckSelection was never set to True on this path, so the function returns
            ' the Boolean default False, and the caller treats the selection as invalid.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

End Class
