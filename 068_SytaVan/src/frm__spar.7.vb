' Lets the user pick a value for one parameter slot of the current PARSTAG record, choosing the
' lookup (zoom) from the TABLE.FIELD name the slot refers to. Each known field name maps to a
' named zoom opened through ZoomStrIn for the current company. After the zoom, strIn is compared
' with the slot's value and setPz_ValS(i) is called only when strIn is non-empty and different.
' Destination fields first scan slots 1 to 15 for a matching account field and pass that account
' to the destination zoom. Unmapped fields, and destinations with no usable account, fall back to
' a modal FRM__HLVL dialog driven by oCleSpar, whose result is stored through SalvaValore; the
' dialog is disposed in Finally.
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD

Partial Public Class FRM__SPAR
    Inherits SytaVan.FRM__CHIL
    ''' <summary>
    ''' Runs the lookup for parameter slot i. strCampo selects the branch, and strTabella is used
    ''' only to configure the fallback dialog.
    ''' </summary>
    Public Overridable Sub ApriZoomTabellaS(ByVal i As Integer, ByVal strTabella As String, ByVal strCampo As String)
        ' With no control to anchor the zoom, the method returns before any object is created, so
        ' nothing is shown and no slot changes.
        Dim ctlFound As Control = NTSFindControlForZoom()
        If ctlFound Is Nothing Then
            Exit Sub
        End If
        ' oPar carries the extra settings handed to ZoomStrIn. It is created fresh on every call,
        ' so a value set in one call (lContoCF, strCodPdc, nEscomp) is not carried over into the
        ' next call's instance.
        Dim oPar As New CLE__PATB
        ' oMP is only passed to the fallback dialog's Init.
        Dim oMP As New CLE__CLDP
        ' This stays Nothing unless a fallback branch creates the dialog, and the Finally block
        ' tests exactly that before disposing.
        Dim w_frmZoom As FRM__HLVL = Nothing
        Dim strTitolo As String = ""
        ' nConto holds the account found for destination fields. Zero means none was accepted, and
        ' that is what selects the fallback dialog.
        Dim nConto As Integer = 0
        Dim i1 As Integer = 0
        Try
            ' Upper-casing makes the match case-insensitive, so "anagra.an_conto" opens the same
            ' zoom as "ANAGRA.AN_CONTO". A Nothing strCampo throws here, and the exception is
            ' handled by the Catch block.
            Select Case strCampo.ToUpper
                ' Each Case lists every TABLE.FIELD that shares one zoom, and all simple branches
                ' follow the same pattern: open the named zoom for DittaCorrente, then write back
                ' only when strIn is non-empty and differs from the slot's value. An empty strIn,
                ' or one equal to the current value, leaves the slot untouched.
                Case "ANAGRA.AN_CONTO", "BUDGET.BU_CONTO", "CODARFO.CAF_CONTO", "COMMESS.CO_CONTO", "DESTDIV.DD_CONTO", "KEYMAG.KM_CONTO", "KEYORD.KO_CONTO", "KEYPRB.KM_CONTO", "LISTINI.LC_CONTO", "LISTSEL.LSE_CONTO", "MOVIVA.MI_CONTO", "ORDLIST.OL_CONTO", "PERPROV.PER_CONTO", "PRINOT.PN_CONTO", "PROBUDGET.PB_CONTO", "PROVVIG.PV_CONTO", "SCADEN.SC_CONTO", "SCONTI.SO_CONTO", "TESTMAG.TM_CONTO", "TESTORD.TD_CONTO", "TESTPRB.TM_CONTO"
                    ' The zoom gets oPar exactly as newly created, since no field is set on it in
                    ' this branch.
                    ZoomStrIn("ZOOMANAGRAC", DittaCorrente, oPar)
                    ' VB's And evaluates both sides, so getPz_ValS(i) is read even when strIn is
                    ' empty. The outcome depends only on both comparisons being true.
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                ' These fields use the same zoom as the previous Case. They are listed separately
                ' but behave identically.
                Case "ALLOLE.AO_CODICE", "MOVIVA.MI_CONTOCF", "PRINOT.PN_CONTOCF", "TESTMAG.TM_CONTO2", "TESTPRB.TM_CONTO2"
                    ZoomStrIn("ZOOMANAGRAC", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                ' PRIANA.PA_CONTO alone opens ZOOMANAGCA rather than ZOOMANAGRAC.
                Case "PRIANA.PA_CONTO"
                    ZoomStrIn("ZOOMANAGCA", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "ARTICO.AR_FORN", "ARTICO.AR_FORN2", "TABCAGE.TB_CODFORN", "TABMAGA.TB_MAGCONTO"
                    ZoomStrIn("ZOOMANAGRAF", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "ARTICO.AR_CODMARC"
                    ZoomStrIn("ZOOMTABMARC", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                ' Fields of TABCAUC, TABPEAC, TABPECG, TABPEVE and other tables share ZOOMANAGRAS.
                ' Adding a name to this list is all it takes to give that field this zoom.
                Case "MOVIVA.MI_CONTROP", "PRINOT.PN_CONTROP", "SCADEN.SC_CONTROP", "TABBANC.TB_CONBANC", "TABCAUC.TB_CONTIVA", "TABCAUC.TB_CD_1", "TABCAUC.TB_CD_2", "TABCAUC.TB_CD_3", "TABCAUC.TB_CD_4", "TABCAUC.TB_CA_1", "TABCAUC.TB_CA_2", "TABCAUC.TB_CA_3", "TABCAUC.TB_CA_4", "TABPEAC.TB_ACONCAS", "TABPEAC.TB_ACONABAT", "TABPEAC.TB_ACONABPA", "TABPEAC.TB_ACONOMAG", "TABPEAC.TB_ACONRIBO", "TABPEAC.TB_ACONRIIN", "TABPEAC.TB_ACONRIAC", "TABPEAC.TB_ACONCAUZ", "TABPECG.TB_CONEFF", "TABPECG.TB_CONABAT", "TABPECG.TB_CONABPA", "TABPECG.TB_CONDCAT", "TABPECG.TB_CONDCPA", "TABPEVE.TB_CONCAS", "TABPEVE.TB_CONABAT", "TABPEVE.TB_CONABPA", "TABPEVE.TB_CONOMAG", "TABPEVE.TB_CONRIBO", "TABPEVE.TB_CONRIIN", "TABPEVE.TB_CONRIAC", "TABPEVE.TB_CONCAUZ"
                    ZoomStrIn("ZOOMANAGRAS", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "MOVMAG.MM_CONTOCONTR", "MOVORD.MO_CONTOCONTR", "MOVPRB.MM_CONTOCONTR"
                    ZoomStrIn("ZOOMCOMUNI", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                ' Every listed *_CODART field opens ZOOMARTICO. Position inside a Case list has no
                ' effect on matching, so MOVOFF.MO_CODART works although it is last.
                Case "ARTICO.AR_CODART", "ARTDEF.AD_CODART", "ARTDEFX.ADX_CODART", "ARTLIF.AL_CODART", "ARTPRO.AP_CODART", "ARTPROX.APX_CODART", "ARTVAL.AX_CODART", "BARCODE.BC_CODART", "BUDGETD.BUD_CODART", "CODARFO.CAF_CODART", "KEYMAG.KM_CODART", "KEYORD.KO_CODART", "KEYPRB.KM_CODART", "LISTINI.LC_CODART", "MOVMAG.MM_CODART", "MOVORD.MO_CODART", "MOVPRB.MM_CODART", "ORDLIST.OL_CODART", "PERPROV.PER_CODART", "PRIANA.PA_CODART", "PROBUDGETD.PBD_CODART", "SCONTI.SO_CODART", "ZZAGAD.ZZ_CODART", "ZZXAGAD.ZZX_CODART", "MOVOFF.MO_CODART"
                    ZoomStrIn("ZOOMARTICO", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "ANAGRA.AN_AGENTE", "ANAGRA.AN_AGENTE2", "PERPROV.PER_CODCAGE", "PROVVIG.PV_CODAGE", "SCADEN.SC_CODCAGE", "TESTMAG.TM_CODAGE", "TESTMAG.TM_CODAGE2", "TESTORD.TD_CODAGEN", "TESTORD.TD_CODAGEN2", "TESTPRB.TM_CODAGEN", "TESTPRB.TM_CODAGEN2"
                    ZoomStrIn("ZOOMTABCAGE", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "ANAGRA.AN_CATEG"
                    ZoomStrIn("ZOOMTABCATE", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                ' All listed *_CODIVA and *_CODESE fields, including the eight numbered TESTMAG
                ' and TESTPRB variants, share ZOOMTABCIVA.
                Case "ANAGRA.AN_CODESE", "ARTICO.AR_CODIVA", "MOVIVA.MI_CODIVA", "MOVMAG.MM_CODIVA", "MOVORD.MO_CODIVA", "MOVPRB.MM_CODIVA", "ORDLIST.OL_CODIVA", "PRINOT.PN_CODIVA", "TABENAS.TB_CODIVFT", "TABPRIV.TB_PCODIVA", "TESTMAG.TM_CODESE", "TESTMAG.TM_CODIVA_1", "TESTMAG.TM_CODIVA_2", "TESTMAG.TM_CODIVA_3", "TESTMAG.TM_CODIVA_4", "TESTMAG.TM_CODIVA_5", "TESTMAG.TM_CODIVA_6", "TESTMAG.TM_CODIVA_7", "TESTMAG.TM_CODIVA_8", "TESTORD.TD_CODESE", "TESTPRB.TM_CODESE", "TESTPRB.TM_CODIVA_1", "TESTPRB.TM_CODIVA_2", "TESTPRB.TM_CODIVA_3", "TESTPRB.TM_CODIVA_4", "TESTPRB.TM_CODIVA_5", "TESTPRB.TM_CODIVA_6", "TESTPRB.TM_CODIVA_7", "TESTPRB.TM_CODIVA_8"
                    ZoomStrIn("ZOOMTABCIVA", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                ' The numbered TABANAZ fields 1 to 10 for both groups are listed one by one. A new
                ' number would need its own entry to avoid the fallback dialog.
                Case "ANAGRA.AN_CODMAST", "PRIANA.PA_MASTRO", "TABANAZ.TB_MASCLI_1", "TABANAZ.TB_MASCLI_2", "TABANAZ.TB_MASCLI_3", "TABANAZ.TB_MASCLI_4", "TABANAZ.TB_MASCLI_5", "TABANAZ.TB_MASCLI_6", "TABANAZ.TB_MASCLI_7", "TABANAZ.TB_MASCLI_8", "TABANAZ.TB_MASCLI_9", "TABANAZ.TB_MASCLI_10", "TABANAZ.TB_MASFOR_1", "TABANAZ.TB_MASFOR_2", "TABANAZ.TB_MASFOR_3", "TABANAZ.TB_MASFOR_4", "TABANAZ.TB_MASFOR_5", "TABANAZ.TB_MASFOR_6", "TABANAZ.TB_MASFOR_7", "TABANAZ.TB_MASFOR_8", "TABANAZ.TB_MASFOR_9", "TABANAZ.TB_MASFOR_10"
                    ZoomStrIn("ZOOMTABMAST", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "ANAGRA.AN_CODPAG", "PROVVIG.PV_CODPAGA", "SCADEN.SC_CODPAGA", "TESTMAG.TM_CODPAGA", "TESTORD.TD_CODPAGA", "TESTPRB.TM_CODPAGA"
                    ZoomStrIn("ZOOMTABPAGA", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "ANAGRA.AN_PORTO", "TESTMAG.TM_PORTO", "TESTORD.TD_PORTO", "TESTPRB.TM_PORTO"
                    ZoomStrIn("ZOOMTABPORT", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "ANAGRA.AN_VALUTA", "ARTVAL.AX_CODVALU", "CAMBI.WXCODVALU", "LISTINI.LC_CODVALU", "MOVIVA.MI_CODVALU", "ORDLIST.OL_CODVALU", "PRIANA.PA_CODVALU", "PRINOT.PNCODVALU", "SCADEN.SC_CODVALU", "TESTMAG.TM_VALUTA", "TESTORD.TD_VALUTA", "TESTPRB.TM_VALUTA"
                    ZoomStrIn("ZOOMTABVALU", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "ANAGRA.AN_VETT", "TESTMAG.TM_VETTOR", "TESTORD.TD_VETTOR", "TESTPRB.TM_VETTOR"
                    ZoomStrIn("ZOOMTABVETT", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "ANAGRA.AN_ZONA", "DESTDIV.DD_CODZONA"
                    ZoomStrIn("ZOOMTABZONE", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                ' ARTDEF.AD_MAGAZ sits between TESTPRB entries and still matches, because list
                ' order does not matter.
                Case "KEYMAG.KM_MAGAZ", "KEYORD.KO_MAGAZ", "KEYPRB.KM_MAGAZ", "ARTPRO.AP_MAGAZ", "MOVMAG.MM_MAGAZ", "MOVMAG.MM_MAGAZ2", "MOVMAG.MM_MAGDISIMP", "MOVMAG.MM_MAGDISIMP2", "MOVORD.MO_MAGAZ", "MOVORD.MO_MAGAZ2", "MOVPRB.MM_MAGAZ", "MOVPRB.MM_MAGAZ2", "MOVPRB.MM_MAGDISIMP", "MOVPRB.MM_MAGDISIMP2", "ORDLIST.OL_MAGAZ", "ORDLIST.OL_MAGAZ2", "TABTPBF.TB_TMAGAZZ", "TABTPBF.TB_TMAGAZZ2", "TESTMAG.TM_MAGAZ", "TESTMAG.TM_MAGAZ2", "TESTORD.TD_MAGAZ", "TESTORD.TD_MAGAZ2", "TESTPRB.TM_MAGAZ", "ARTDEF.AD_MAGAZ", "TESTPRB.TM_MAGAZ2"
                    ZoomStrIn("ZOOMTABMAGA", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "ARTICO.AR_CODPDON"
                    ZoomStrIn("ZOOMTABPDON", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "ARTICO.AR_CONTROA", "ARTICO.AR_CONTROP", "MOVMAG.MM_CONTROP", "MOVORD.MO_CONTROP", "MOVPRB.MM_CONTROP", "ORDLIST.OL_CONTROP", "TABCOPE.TB_OCODCONTR", "TABTPBF.TB_TCONTRO", "TESTMAG.TM_CONTROP", "TESTORD.TD_CONTROP", "TESTPRB.TM_CONTROP"
                    ZoomStrIn("ZOOMTABCOVE", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "ARTICO.AR_FAMPROD", "BUDGET.BU_CODCFAM", "BUDGETD.BUD_CODCFAM", "BUDGETDMEN.BUDM_CODCFAM", "BUDGETMEN.BUM_CODCFAM", "MOVMAG.MM_CODCFAM", "MOVORD.MO_CODCFAM", "MOVPRB.MM_CODCFAM", "ORDLIST.OL_CODCFAM", "PRIANA.PA_CODCFAM"
                    ZoomStrIn("ZOOMTABCFAM", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "ARTICO.AR_GRUPPO", "TABSGME.TB_CODGRUPM"
                    ZoomStrIn("ZOOMTABGMER", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "ARTICO.AR_SOTGRU"
                    ZoomStrIn("ZOOMTABSGME", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "BUDGET.BU_CODCENA", "BUDGETD.BUD_CODCENA", "BUDGETDMEN.BUDM_CODCENA", "BUDGETMEN.BUM_CODCENA", "MOVMAG.MM_CODCENA", "MOVORD.MO_CODCENA", "MOVPRB.MM_CODCENA", "ORDLIST.OL_CODCENA", "PRIANA.PA_CODCENA", "TABCOPE.TB_OCODCENA", "TABTPBF.TB_VCODCEN", "TESTMAG.TM_CODCENA", "TESTORD.TD_CODCENA", "TESTPRB.TM_CODCENA"
                    ZoomStrIn("ZOOMTABCENA", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "PRIANA.PA_CODLAVO", "PROBUDGETD.PBD_CODLAVO", "TABCOPE.TB_OCODLAVO", "BUDGETD.BUD_CODLAVO"
                    ZoomStrIn("ZOOMTABLAVO", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "CONDBAN.CB_CAUSALE", "PRINOT.PN_CAUSALE", "SCADEN.SC_CAUSALE"
                    ZoomStrIn("ZOOMTABCAUC", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "CONDBAN.CB_CODBANC", "SCADEN.SC_CODBANC", "TASSI.TX_CODBANC"
                    ZoomStrIn("ZOOMTABBANC", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "LISTINI.LC_CODTPRO", "PERPROV.PER_CODTPRO"
                    ZoomStrIn("ZOOMTABTPRO", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "MOVMAG.MM_CAUSALE", "MOVMAG.MM_CAUSALE2", "MOVPRB.MM_CAUSALE", "MOVPRB.MM_CAUSALE2", "TABTPBF.TB_TCAUMAG", "TABTPBF.TB_TCAUTRA", "TESTMAG.TM_CAUSALE", "TESTMAG.TM_CAUSTRA", "TESTPRB.TM_CAUSALE", "TESTPRB.TM_CAUSTRA"
                    ' This is the only branch that sets strCodPdc and nEscomp. They are given "*"
                    ' and -1 before ZOOMTABCAUM opens, so that zoom receives these values rather
                    ' than those of a fresh CLE__PATB.
                    oPar.strCodPdc = "*"
                    oPar.nEscomp = -1
                    ZoomStrIn("ZOOMTABCAUM", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "PRIANA.PA_CODCOPE"
                    ZoomStrIn("ZOOMTABCOPE", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "TABCAGE.TB_CODTBEN"
                    ZoomStrIn("ZOOMTABENAS", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "TABMAST.TB_CLASMAST"
                    ZoomStrIn("ZOOMTABCLAS", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "TESTMAG.TM_CODASPE", "TESTORD.TD_CODASPE", "TESTPRB.TM_CODASPE"
                    ZoomStrIn("ZOOMTABASPE", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "TESTMAG.TM_CODNTRA", "TESTPRB.TM_CODNTRA"
                    ZoomStrIn("ZOOMTABNTRA", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "TESTMAG.TM_CODPORT", "TESTPRB.TM_CODPORT"
                    ZoomStrIn("ZOOMTABMPOR", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "TESTMAG.TM_CODRSTA", "TESTPRB.TM_CODRSTA"
                    ZoomStrIn("ZOOMTABRSTA", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "TESTMAG.TM_TIPOBF", "TESTORD.TD_TIPOBF", "TESTPRB.TM_TIPOBF"
                    ZoomStrIn("ZOOMTABTPBF", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                Case "TESTOFF.TD_CODLEAD", "LEADS.LE_CODLEAD"
                    ZoomStrIn("ZOOMLEADS", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                ' This is the largest group. Besides the *_COMMECA fields it includes
                ' COMMESS.CO_COMME and TASKS.TSK_COMMESU, and all of them use ZOOMCOMMESS.
                Case "ALLOLE.AO_COMMECA", "BUDGET.BU_COMMECA", "BUDGETD.BUD_COMMECA", "BUDGETDMEN.BUDM_COMMECA", "BUDGETMEN.BUM_COMMECA", "CICLI.DD_COMMECA", "COMCHIU.CCH_COMMECA", "COMMESS.CO_COMME", "DBNOTE.DBN_COMMECA", "DOCUMTAS.DOC_COMMECA", "FLUSSI.FL_COMMECA", "KEYMAG.KM_COMMECA", "KEYMAG.KM_COMMECAP", "KEYORD.KO_COMMECAP", "KEYPRB.KM_COMMECA", "KEYPRB.KM_COMMECAP", "LAVCENT.LCE_COMMECA", "LISTPROD.LP_COMMECA", "LOTCDEF.LD_COMMECA", "LOTCPRO.LP_COMMECA", "MOVDIS.MD_COMMECA", "MOVFPR.MFP_COMMECA", "MOVMAG.MM_COMMECA", "MOVORD.MO_COMMECA", "MOVPRB.MM_COMMECA", "NNCONSTO.NNC_COMMECA", "NNCONTRA.NNC_COMMECA", "NNMASTO.RL_COMMECA", "NNMATRIC.RL_COMMECA", "ORDLIST.OL_COMMECA", "PREVENT.PRE_COMMECA", "PRIANA.PA_COMMECA", "PROESEB.PES_COMMECA", "PROESEC.PES_COMMECA", "RAPPNC.NC_COMMECA", "RITENUT.RT_COMMECA", "SCADEN.SC_COMMECA", "SUBCOMM.SCO_COMMECA", "TASKS.TSK_COMMECA", "TASKS.TSK_COMMESU", "TESTMAG.TM_COMMECA", "TESTORD.TD_COMMECA", "TESTPRB.TM_COMMECA", "TESTRDA.TD_COMMECA", "TESTRDO.TO_COMMECA", "VALTASK.ALV_COMMECA"
                    ZoomStrIn("ZOOMCOMMESS", DittaCorrente, oPar)
                    If strIn <> getPz_ValS(i) And strIn <> "" Then
                        setPz_ValS(i)
                    End If
                ' For a destination code, the slots are first searched for a DESTDIV.DD_CONTO
                ' field whose value can be passed to the destination zoom.
                Case "DESTDIV.DD_CODDEST"
                    ' Both variables are reset before the scan, and the For statement assigns i1
                    ' again anyway.
                    i1 = 0
                    nConto = 0
                    ' The getPz_ColumnS and getPz_ValS indexes used here are 1-based, so i1 from 0
                    ' to 14 inspects slots 1 to 15, possibly including slot i itself. For example,
                    ' if slot 3 has column "destdiv.dd_conto" and value "1001", and GetConto
                    ' accepts it, nConto becomes 1001 and the loop stops. Any later matching slot
                    ' is never examined.
                    For i1 = 0 To 14
                        ' UCase makes the column comparison case-insensitive, like the Select on
                        ' strCampo.
                        If UCase(getPz_ColumnS(i1 + 1)) = "DESTDIV.DD_CONTO" Then
                            ' The raw slot text must be numeric before NTSCInt converts it; a
                            ' non-numeric value skips this slot.
                            If IsNumeric(getPz_ValS(i1 + 1)) Then
                                ' Values 0 and 999999999 are skipped and the scan moves on to the
                                ' next slot.
                                If CLN__STD.NTSCInt(getPz_ValS(i1 + 1)) <> 0 And CLN__STD.NTSCInt(getPz_ValS(i1 + 1)) <> 999999999 Then
                                    ' GetConto receives the account as a string. Only when it
                                    ' returns True is the value taken; otherwise the loop keeps
                                    ' scanning.
                                    If oCleSpar.GetConto(CLN__STD.NTSCStr(getPz_ValS(i1 + 1))) Then
                                        nConto = CLN__STD.NTSCInt(getPz_ValS(i1 + 1))
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next
                    ' If an account was accepted, the destination zoom runs with it. If not, the
                    ' generic dialog is used instead.
                    If nConto <> 0 Then
                        ' In this branch strIn is loaded with the slot's current value before the
                        ' zoom opens.
                        strIn = getPz_ValS(i)
                        ' lContoCF is how the found account reaches ZOOMDESTDIV.
                        oPar.lContoCF = nConto
                        ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oPar)
                        If strIn <> getPz_ValS(i) And strIn <> "" Then
                            setPz_ValS(i)
                        End If
                    Else
                        ' The dialog learns which table and field to offer from oCleSpar, so these
                        ' two properties must be set before InitEntity and ShowDialog.
                        oCleSpar.strHlvlTabella = strTabella
                        oCleSpar.strHlvlCampo = strCampo
                        ' NTSNewFormModal's result is cast with CType. A result of another type
                        ' throws InvalidCastException, and a Nothing result fails on the next
                        ' line; either error reaches the Catch block.
                        w_frmZoom = CType(NTSNewFormModal("FRM__HLVL"), FRM__HLVL)
                        ' The order is Init with menu, oMP and company, then InitEntity binding
                        ' oCleSpar, then ShowDialog. ShowDialog blocks until the dialog closes.
                        w_frmZoom.Init(oMenu, oMP, DittaCorrente)
                        w_frmZoom.InitEntity(oCleSpar)
                        w_frmZoom.ShowDialog()
                        ' The choice comes back through oCleSpar.strHlvlValore, not through strIn
                        ' or the slot accessors.
                        strTitolo = oCleSpar.strHlvlValore
                        ' An empty value saves nothing, leaving the stored parameter as it was.
                        If strTitolo <> "" Then
                            ' SalvaValore gets the slot index, the Pz_Codform of the PARSTAG row
                            ' at the current dcSpar position, and the chosen value. If that
                            ' position has no row, Rows(...) throws and the error goes to
                            ' GestError.
                            oCleSpar.SalvaValore(i, CLN__STD.NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Codform")), strTitolo)
                        End If
                    End If
                ' This runs the same scan and fallback as DESTDIV.DD_CODDEST, but looks for a
                ' TESTMAG.TM_CONTO slot. Both TESTMAG destination fields share it.
                Case "TESTMAG.TM_CODDEST", "TESTMAG.TM_CODDEST2"
                    i1 = 0
                    nConto = 0
                    For i1 = 0 To 14
                        If UCase(getPz_ColumnS(i1 + 1)) = "TESTMAG.TM_CONTO" Then
                            If IsNumeric(CLN__STD.NTSCInt(getPz_ValS(i1 + 1))) Then
                                If CLN__STD.NTSCInt(getPz_ValS(i1 + 1)) <> 0 And CLN__STD.NTSCInt(getPz_ValS(i1 + 1)) <> 999999999 Then
                                    If oCleSpar.GetConto(CLN__STD.NTSCStr(getPz_ValS(i1 + 1))) Then
                                        nConto = CLN__STD.NTSCInt(getPz_ValS(i1 + 1))
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next
                    ' Same decision as above: a found account feeds ZOOMDESTDIV, and zero falls
                    ' back to the dialog.
                    If nConto <> 0 Then
                        strIn = getPz_ValS(i)
                        oPar.lContoCF = nConto
                        ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oPar)
                        If strIn <> getPz_ValS(i) And strIn <> "" Then
                            setPz_ValS(i)
                        End If
                    Else
                        oCleSpar.strHlvlTabella = strTabella
                        oCleSpar.strHlvlCampo = strCampo
                        w_frmZoom = CType(NTSNewFormModal("FRM__HLVL"), FRM__HLVL)
                        w_frmZoom.Init(oMenu, oMP, DittaCorrente)
                        w_frmZoom.InitEntity(oCleSpar)
                        w_frmZoom.ShowDialog()
                        strTitolo = oCleSpar.strHlvlValore
                        If strTitolo <> "" Then
                            oCleSpar.SalvaValore(i, CLN__STD.NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Codform")), strTitolo)
                        End If
                    End If
                ' TESTORD destination fields take their account from a TESTORD.TD_CONTO slot; the
                ' remaining steps match the TESTMAG branch.
                Case "TESTORD.TD_CODDEST", "TESTORD.TD_CODDEST2"
                    i1 = 0
                    nConto = 0
                    For i1 = 0 To 14
                        If UCase(getPz_ColumnS(i1 + 1)) = "TESTORD.TD_CONTO" Then
                            If IsNumeric(CLN__STD.NTSCInt(getPz_ValS(i1 + 1))) Then
                                If CLN__STD.NTSCInt(getPz_ValS(i1 + 1)) <> 0 And CLN__STD.NTSCInt(getPz_ValS(i1 + 1)) <> 999999999 Then
                                    If oCleSpar.GetConto(CLN__STD.NTSCStr(getPz_ValS(i1 + 1))) Then
                                        nConto = CLN__STD.NTSCInt(getPz_ValS(i1 + 1))
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next
                    If nConto <> 0 Then
                        strIn = getPz_ValS(i)
                        oPar.lContoCF = nConto
                        ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oPar)
                        If strIn <> getPz_ValS(i) And strIn <> "" Then
                            setPz_ValS(i)
                        End If
                    Else
                        oCleSpar.strHlvlTabella = strTabella
                        oCleSpar.strHlvlCampo = strCampo
                        w_frmZoom = CType(NTSNewFormModal("FRM__HLVL"), FRM__HLVL)
                        w_frmZoom.Init(oMenu, oMP, DittaCorrente)
                        w_frmZoom.InitEntity(oCleSpar)
                        w_frmZoom.ShowDialog()
                        strTitolo = oCleSpar.strHlvlValore
                        If strTitolo <> "" Then
                            oCleSpar.SalvaValore(i, CLN__STD.NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Codform")), strTitolo)
                        End If
                    End If
                ' ANAGRA.AN_DESTIN takes its account from an ANAGRA.AN_CONTO slot in the same
                ' 15-slot scan.
                Case "ANAGRA.AN_DESTIN"
                    i1 = 0
                    nConto = 0
                    For i1 = 0 To 14
                        If UCase(getPz_ColumnS(i1 + 1)) = "ANAGRA.AN_CONTO" Then
                            If IsNumeric(CLN__STD.NTSCInt(getPz_ValS(i1 + 1))) Then
                                If CLN__STD.NTSCInt(getPz_ValS(i1 + 1)) <> 0 And CLN__STD.NTSCInt(getPz_ValS(i1 + 1)) <> 999999999 Then
                                    If oCleSpar.GetConto(CLN__STD.NTSCStr(getPz_ValS(i1 + 1))) Then
                                        nConto = CLN__STD.NTSCInt(getPz_ValS(i1 + 1))
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next
                    ' strIn is preset, the account goes into lContoCF, and the slot is written
                    ' only if the zoom leaves a different non-empty strIn.
                    If nConto <> 0 Then
                        strIn = getPz_ValS(i)
                        oPar.lContoCF = nConto
                        ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oPar)
                        If strIn <> getPz_ValS(i) And strIn <> "" Then
                            setPz_ValS(i)
                        End If
                    Else
                        oCleSpar.strHlvlTabella = strTabella
                        oCleSpar.strHlvlCampo = strCampo
                        w_frmZoom = CType(NTSNewFormModal("FRM__HLVL"), FRM__HLVL)
                        w_frmZoom.Init(oMenu, oMP, DittaCorrente)
                        w_frmZoom.InitEntity(oCleSpar)
                        w_frmZoom.ShowDialog()
                        strTitolo = oCleSpar.strHlvlValore
                        If strTitolo <> "" Then
                            oCleSpar.SalvaValore(i, CLN__STD.NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Codform")), strTitolo)
                        End If
                    End If
                ' Any field not listed above goes straight to the FRM__HLVL dialog, with no
                ' account scan and no ZoomStrIn call.
                Case Else
                    oCleSpar.strHlvlTabella = strTabella
                    oCleSpar.strHlvlCampo = strCampo
                    w_frmZoom = CType(NTSNewFormModal("FRM__HLVL"), FRM__HLVL)
                    w_frmZoom.Init(oMenu, oMP, DittaCorrente)
                    w_frmZoom.InitEntity(oCleSpar)
                    w_frmZoom.ShowDialog()
                    strTitolo = oCleSpar.strHlvlValore
                    If strTitolo <> "" Then
                        oCleSpar.SalvaValore(i, CLN__STD.NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Codform")), strTitolo)
                    End If
            End Select
        Catch ex As Exception
            ' Failures from the zoom, the dialog, the cast or the save all go to GestError, with
            ' this form and the application's error settings. The Catch block itself does not
            ' rethrow.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' This runs on both success and error. Only the fallback paths create the dialog, so
            ' on every other path w_frmZoom is still Nothing and nothing is disposed.
            If Not w_frmZoom Is Nothing Then
                w_frmZoom.Dispose()
            End If
            ' Clearing the local reference after Dispose keeps the disposed form out of reach for
            ' the rest of the method.
            w_frmZoom = Nothing
        End Try
    End Sub
End Class
