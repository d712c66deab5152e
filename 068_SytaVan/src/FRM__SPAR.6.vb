' Picks and opens the right lookup for one parameter field, chosen by its table.column name, and
' writes the chosen code back to that field. Most branches call ZoomStrIn with a zoom key, the
' current company and a fresh CLE__PATB, then read the selection from the shared strIn field. A
' result is written through setPz_Val(i) only if it is non-empty and different from the current
' value. Destination-code fields first look in the parameter slots for a valid customer/supplier
' account and pass it to the zoom. Without such an account, and for any unlisted field, a modal
' FRM__HLVL dialog is used instead. That dialog exchanges the table, the field and the result
' through oCleSpar, which stores the chosen value with SalvaValore.
Imports DevExpress.XtraEditors.Repository


Partial Public Class FRM__SPAR
    Inherits FRM__CHIL

    ''' <summary>
    ''' i is the index of the parameter slot being edited, and it is used both to read the value
    ''' (getPz_Val) and to write it back (setPz_Val, SalvaValore). strCampo picks the branch through
    ''' ToUpper(), so a lowercase name such as "anagra.an_conto" still matches the uppercase
    ''' literals. strTabella is used only by the FRM__HLVL fallback branches, which copy it into
    ''' oCleSpar.
    ''' </summary>
    Overridable Sub ApriZoomTabella(ByVal i As Integer, ByVal strTabella As String, ByVal strCampo As String)
        '*************************************************
        'Procedura di apertura dello zoom
        '*************************************************
        Dim ctrl As System.Windows.Forms.Control

        ' The control is only checked for Nothing. If no control is found, the method returns
        ' before any object is created or any dialog is opened.
        ctrl = NTSFindControlForZoom()

        ' stzoom carries the extra options for ZoomStrIn. Only the causale branch and the
        ' destination branches fill in fields on it, and the others pass it as created.
        Dim stzoom As CLE__PATB
        ' Ctrl1 is used only as the second argument of FRM__HLVL.Init in the fallback branches.
        Dim Ctrl1 As CLE__CLDP

        ' Starts as Nothing so the Finally block can tell whether a dialog was actually created
        ' and needs disposing.
        Dim frmHlvl As FRM__HLVL

        Dim strCodice As String
        Dim strErr As String

        ' Passed to FRM__HLVL.Init as Nothing in every fallback branch, so no event record is ever
        ' handed to the dialog.
        Dim eventiRec As CLE__EVNT

        ' iRow scans slot offsets 0 to 14, which are read as slots 1 to 15, when looking for the
        ' account that goes with a destination code. lContoCF keeps the first valid account found,
        ' and 0 means none was found.
        Dim iRow As Integer
        Dim lContoCF As Integer


        ' Leaving here skips the Try block entirely, so strIn keeps whatever value an earlier call
        ' left in it.
        If ctrl Is Nothing Then Exit Sub
        ' A new stzoom on every call means that strCodPdc, nEscomp or lContoCF set by one branch
        ' cannot carry over into a later zoom.
        stzoom = New CLE__PATB
        Ctrl1 = New CLE__CLDP
        frmHlvl = Nothing

        ' Every branch runs inside this Try, so a failure in a zoom, in a dialog or in a save is
        ' routed to GestError and the dialog is still disposed.
        Try

            'setta la variabile in uscita dello Zoom al valore visualizzato
            strIn = ""

            '*** Apertura Zoom Piano dei conti
            Select Case strCampo.ToUpper()
                ' Account fields from many tables share one zoom. This is one of the few branches
                ' that preloads strIn with the field's current value before opening the zoom. Most
                ' other branches open it with strIn left empty.
                Case "ANAGRA.AN_CONTO", "BUDGET.BU_CONTO", "CODARFO.CAF_CONTO", "COMMESS.CO_CONTO", "DESTDIV.DD_CONTO", _
                     "KEYMAG.KM_CONTO", "KEYORD.KO_CONTO", "KEYPRB.KM_CONTO", "LISTINI.LC_CONTO", "LISTSEL.LSE_CONTO", _
                     "MOVIVA.MI_CONTO", "ORDLIST.OL_CONTO", "PERPROV.PER_CONTO", "PRINOT.PN_CONTO", "PROBUDGET.PB_CONTO", _
                     "PROVVIG.PV_CONTO", "SCADEN.SC_CONTO", "SCONTI.SO_CONTO", "TESTMAG.TM_CONTO", "TESTORD.TD_CONTO", "TESTPRB.TM_CONTO", _
                     "ALLOLE.AO_CODICE", "MOVIVA.MI_CONTOCF", "PRINOT.PN_CONTOCF", "TESTMAG.TM_CONTO2", "TESTPRB.TM_CONTO2"

                    strIn = getPz_Val(i)

                    ' After this call, the code treats strIn as the code picked in the zoom.
                    ZoomStrIn("ZOOMANAGRAC", DittaCorrente, stzoom)

                    ' Write-back rule shared by all ZoomStrIn branches. If the field holds "1001"
                    ' and the zoom leaves strIn as "", nothing is written. If strIn comes back as
                    ' "1001", nothing is written either. Only a different, non-empty code such as
                    ' "1002" reaches setPz_Val(i). setPz_Val receives only the index, so strIn
                    ' must still hold the new code at that point.
                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If

                ' Unlike the account branch above, this one does not preload strIn, so the zoom
                ' opens with strIn empty.
                Case "PRIANA.PA_CONTO"

                    ZoomStrIn("ZOOMANAGCA", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                ' These supplier and warehouse-account fields use a different zoom key from the
                ' general account list above, with the same write-back rule.
                Case "ARTICO.AR_FORN", "ARTICO.AR_FORN2", "TABCAGE.TB_CODFORN", "TABMAGA.TB_MAGCONTO"

                    ZoomStrIn("ZOOMANAGRAF", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If

                Case "ARTICO.AR_CODMARC"

                    ZoomStrIn("ZOOMTABMARC", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Conti di Controparte
                Case "MOVIVA.MI_CONTROP", "PRINOT.PN_CONTROP", "SCADEN.SC_CONTROP", "TABBANC.TB_CONBANC", _
                     "TABCAUC.TB_CONTIVA", "TABCAUC.TB_CD_1", "TABCAUC.TB_CD_2", "TABCAUC.TB_CD_3", "TABCAUC.TB_CD_4", _
                     "TABCAUC.TB_CA_1", "TABCAUC.TB_CA_2", "TABCAUC.TB_CA_3", "TABCAUC.TB_CA_4", "TABPEAC.TB_ACONCAS", "TABPEAC.TB_ACONABAT", "TABPEAC.TB_ACONABPA", _
                     "TABPEAC.TB_ACONOMAG", "TABPEAC.TB_ACONRIBO", "TABPEAC.TB_ACONRIIN", "TABPEAC.TB_ACONRIAC", "TABPEAC.TB_ACONCAUZ", _
                     "TABPECG.TB_CONEFF", "TABPECG.TB_CONABAT", "TABPECG.TB_CONABPA", "TABPECG.TB_CONDCAT", "TABPECG.TB_CONDCPA", _
                     "TABPEVE.TB_CONCAS", "TABPEVE.TB_CONABAT", "TABPEVE.TB_CONABPA", "TABPEVE.TB_CONOMAG", "TABPEVE.TB_CONRIBO", "TABPEVE.TB_CONRIIN", "TABPEVE.TB_CONRIAC", "TABPEVE.TB_CONCAUZ"

                    ' Counterpart-account fields, including the debit, credit and cash-account
                    ' columns of several tables, all share this zoom key.
                    ZoomStrIn("ZOOMANAGRAS", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                Case "MOVMAG.MM_CONTOCONTR", "MOVORD.MO_CONTOCONTR", "MOVPRB.MM_CONTOCONTR"

                    ' These three counterpart-account columns use their own zoom key and are kept
                    ' separate from the counterpart group above.
                    ZoomStrIn("ZOOMCOMUNI", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Codici Articolo
                Case "ARTICO.AR_CODART", "ARTDEF.AD_CODART", "ARTDEFX.ADX_CODART", "ARTLIF.AL_CODART", "ARTPRO.AP_CODART", "ARTPROX.APX_CODART", "ARTVAL.AX_CODART", "BARCODE.BC_CODART", _
                     "BUDGETD.BUD_CODART", "CODARFO.CAF_CODART", "KEYMAG.KM_CODART", "KEYORD.KO_CODART", "KEYPRB.KM_CODART", "LISTINI.LC_CODART", "MOVMAG.MM_CODART", "MOVORD.MO_CODART", _
                     "MOVPRB.MM_CODART", "ORDLIST.OL_CODART", "PERPROV.PER_CODART", "PRIANA.PA_CODART", "PROBUDGETD.PBD_CODART", _
                     "SCONTI.SO_CODART", "ZZAGAD.ZZ_CODART", "ZZXAGAD.ZZX_CODART", "MOVOFF.MO_CODART"

                    ' Article code columns from every listed table map to one article zoom. A new
                    ' table with an article column has to be added to this Case list, or it falls
                    ' through to the FRM__HLVL dialog.
                    ZoomStrIn("ZOOMARTICO", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Codici Agenti
                Case "ANAGRA.AN_AGENTE", "ANAGRA.AN_AGENTE2", "PERPROV.PER_CODCAGE", "PROVVIG.PV_CODAGE", "SCADEN.SC_CODCAGE", "TESTMAG.TM_CODAGE", "TESTMAG.TM_CODAGE2", "TESTORD.TD_CODAGEN", "TESTORD.TD_CODAGEN2", "TESTPRB.TM_CODAGEN", "TESTPRB.TM_CODAGEN2"

                    ' Both first and second agent columns of documents share the agent zoom.
                    ZoomStrIn("ZOOMTABCAGE", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Categorie Anagrafiche
                Case "ANAGRA.AN_CATEG"

                    ZoomStrIn("ZOOMTABCATE", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Codcici iva
                Case "ANAGRA.AN_CODESE", "ARTICO.AR_CODIVA", "MOVIVA.MI_CODIVA", "MOVMAG.MM_CODIVA", "MOVORD.MO_CODIVA", "MOVPRB.MM_CODIVA", _
                     "ORDLIST.OL_CODIVA", "PRINOT.PN_CODIVA", "TABENAS.TB_CODIVFT", "TABPRIV.TB_PCODIVA", "TESTMAG.TM_CODESE", _
                     "TESTMAG.TM_CODIVA_1", "TESTMAG.TM_CODIVA_2", "TESTMAG.TM_CODIVA_3", "TESTMAG.TM_CODIVA_4", "TESTMAG.TM_CODIVA_5", _
                     "TESTMAG.TM_CODIVA_6", "TESTMAG.TM_CODIVA_7", "TESTMAG.TM_CODIVA_8", "TESTORD.TD_CODESE", "TESTPRB.TM_CODESE", _
                     "TESTPRB.TM_CODIVA_1", "TESTPRB.TM_CODIVA_2", "TESTPRB.TM_CODIVA_3", "TESTPRB.TM_CODIVA_4", "TESTPRB.TM_CODIVA_5", _
                     "TESTPRB.TM_CODIVA_6", "TESTPRB.TM_CODIVA_7", "TESTPRB.TM_CODIVA_8"

                    ' VAT and exemption code columns, including the eight numbered TM_CODIVA
                    ' columns of each document header, all use one zoom.
                    ZoomStrIn("ZOOMTABCIVA", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Codici Mastro
                Case "ANAGRA.AN_CODMAST", "PRIANA.PA_MASTRO", "TABANAZ.TB_MASCLI_1", "TABANAZ.TB_MASCLI_2", "TABANAZ.TB_MASCLI_3", "TABANAZ.TB_MASCLI_4", "TABANAZ.TB_MASCLI_5", "TABANAZ.TB_MASCLI_6", "TABANAZ.TB_MASCLI_7", "TABANAZ.TB_MASCLI_8", "TABANAZ.TB_MASCLI_9", "TABANAZ.TB_MASCLI_10", "TABANAZ.TB_MASFOR_1", "TABANAZ.TB_MASFOR_2", "TABANAZ.TB_MASFOR_3", "TABANAZ.TB_MASFOR_4", "TABANAZ.TB_MASFOR_5", "TABANAZ.TB_MASFOR_6", "TABANAZ.TB_MASFOR_7", "TABANAZ.TB_MASFOR_8", "TABANAZ.TB_MASFOR_9", "TABANAZ.TB_MASFOR_10"

                    ' The ten customer and ten supplier ledger columns of TABANAZ are listed one
                    ' by one, because Select Case compares exact strings.
                    ZoomStrIn("ZOOMTABMAST", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Codici Pagamento
                Case "ANAGRA.AN_CODPAG", "PROVVIG.PV_CODPAGA", "SCADEN.SC_CODPAGA", "TESTMAG.TM_CODPAGA", "TESTORD.TD_CODPAGA", "TESTPRB.TM_CODPAGA"

                    ZoomStrIn("ZOOMTABPAGA", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If

                    '*** Apertura Zoom Porto
                Case "ANAGRA.AN_PORTO", "TESTMAG.TM_PORTO", "TESTORD.TD_PORTO", "TESTPRB.TM_PORTO"

                    ZoomStrIn("ZOOMTABPORT", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                Case "ANAGRA.AN_VALUTA", "ARTVAL.AX_CODVALU", "CAMBI.WXCODVALU", "LISTINI.LC_CODVALU", "MOVIVA.MI_CODVALU", _
                     "ORDLIST.OL_CODVALU", "PRIANA.PA_CODVALU", "PRINOT.PNCODVALU", "SCADEN.SC_CODVALU", _
                     "TESTMAG.TM_VALUTA", "TESTORD.TD_VALUTA", "TESTPRB.TM_VALUTA"

                    ' Currency columns share one zoom. Two of the literals have no underscore
                    ' after the prefix ("CAMBI.WXCODVALU", "PRINOT.PNCODVALU"), so only field
                    ' names spelled exactly that way reach this branch.
                    ZoomStrIn("ZOOMTABVALU", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                Case "ANAGRA.AN_VETT", "TESTMAG.TM_VETTOR", "TESTORD.TD_VETTOR", "TESTPRB.TM_VETTOR"

                    ZoomStrIn("ZOOMTABVETT", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Codici Zona
                Case "ANAGRA.AN_ZONA", "DESTDIV.DD_CODZONA"

                    ZoomStrIn("ZOOMTABZONE", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If

                    '*** Apertura Zoom Codici Magazzino
                Case "KEYMAG.KM_MAGAZ", "KEYORD.KO_MAGAZ", "KEYPRB.KM_MAGAZ", "ARTPRO.AP_MAGAZ", "MOVMAG.MM_MAGAZ", "MOVMAG.MM_MAGAZ2", "MOVMAG.MM_MAGDISIMP", "MOVMAG.MM_MAGDISIMP2", _
                     "MOVORD.MO_MAGAZ", "MOVORD.MO_MAGAZ2", "MOVPRB.MM_MAGAZ", "MOVPRB.MM_MAGAZ2", "MOVPRB.MM_MAGDISIMP", "MOVPRB.MM_MAGDISIMP2", "ORDLIST.OL_MAGAZ", "ORDLIST.OL_MAGAZ2", _
                     "TABTPBF.TB_TMAGAZZ", "TABTPBF.TB_TMAGAZZ2", "TESTMAG.TM_MAGAZ", "TESTMAG.TM_MAGAZ2", "TESTORD.TD_MAGAZ", "TESTORD.TD_MAGAZ2", "TESTPRB.TM_MAGAZ", _
                     "ARTDEF.AD_MAGAZ", "TESTPRB.TM_MAGAZ2"

                    ' Every warehouse column, including the second warehouse and the
                    ' commitment-warehouse columns, shares one zoom.
                    ZoomStrIn("ZOOMTABMAGA", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If

                    '*** Apertura Zoom Codici PDC
                Case "ARTICO.AR_CODPDON"

                    ZoomStrIn("ZOOMTABPDON", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If

                    '*** Apertura Zoom Codice di Controparte
                Case "ARTICO.AR_CONTROA", "ARTICO.AR_CONTROP", "MOVMAG.MM_CONTROP", "MOVORD.MO_CONTROP", "MOVPRB.MM_CONTROP", "ORDLIST.OL_CONTROP", "TABCOPE.TB_OCODCONTR", "TABTPBF.TB_TCONTRO", "TESTMAG.TM_CONTROP", "TESTORD.TD_CONTROP", "TESTPRB.TM_CONTROP"

                    ' A different zoom key from the counterpart-account branches above, used for
                    ' the article and document counterpart columns.
                    ZoomStrIn("ZOOMTABCOVE", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If

                    '*** Apertura Zoom Codici Famiglia Commerciale
                Case "ARTICO.AR_FAMPROD", "BUDGET.BU_CODCFAM", "BUDGETD.BUD_CODCFAM", "BUDGETDMEN.BUDM_CODCFAM", "BUDGETMEN.BUM_CODCFAM", "MOVMAG.MM_CODCFAM", "MOVORD.MO_CODCFAM", _
                     "MOVPRB.MM_CODCFAM", "ORDLIST.OL_CODCFAM", "PRIANA.PA_CODCFAM"

                    ZoomStrIn("ZOOMTABCFAM", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Codici Gruppo Merceologico
                Case "ARTICO.AR_GRUPPO", "TABSGME.TB_CODGRUPM"

                    ZoomStrIn("ZOOMTABGMER", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If

                    '*** Apertura Zoom Codici Sottogruppo Merceologico
                Case "ARTICO.AR_SOTGRU"

                    ZoomStrIn("ZOOMTABSGME", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If

                    '*** Apertura Zoom Codici Centri Analitici
                Case "BUDGET.BU_CODCENA", "BUDGETD.BUD_CODCENA", "BUDGETDMEN.BUDM_CODCENA", "BUDGETMEN.BUM_CODCENA", "MOVMAG.MM_CODCENA", "MOVORD.MO_CODCENA", _
                     "MOVPRB.MM_CODCENA", "ORDLIST.OL_CODCENA", "PRIANA.PA_CODCENA", "TABCOPE.TB_OCODCENA", "TABTPBF.TB_VCODCEN", "TESTMAG.TM_CODCENA", "TESTORD.TD_CODCENA", "TESTPRB.TM_CODCENA"

                    ' Analytical-centre columns from budgets, movements and document headers share
                    ' one zoom.
                    ZoomStrIn("ZOOMTABCENA", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Codici Lavorazione
                Case "PRIANA.PA_CODLAVO", "PROBUDGETD.PBD_CODLAVO", "TABCOPE.TB_OCODLAVO", "BUDGETD.BUD_CODLAVO"

                    ZoomStrIn("ZOOMTABLAVO", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If

                    '*** Apertura Zoom Codici Causale Banca
                Case "CONDBAN.CB_CAUSALE", "PRINOT.PN_CAUSALE", "SCADEN.SC_CAUSALE"

                    ' Bank-condition, journal and due-date causale columns use this zoom, separate
                    ' from the warehouse causale branch further down.
                    ZoomStrIn("ZOOMTABCAUC", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Codice Banca
                Case "CONDBAN.CB_CODBANC", "SCADEN.SC_CODBANC", "TASSI.TX_CODBANC"

                    ZoomStrIn("ZOOMTABBANC", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Codici tipo promoz.
                Case "LISTINI.LC_CODTPRO", "PERPROV.PER_CODTPRO"

                    ZoomStrIn("ZOOMTABTPRO", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Codici Causale
                Case "MOVMAG.MM_CAUSALE", "MOVMAG.MM_CAUSALE2", "MOVPRB.MM_CAUSALE", "MOVPRB.MM_CAUSALE2", "TABTPBF.TB_TCAUMAG", "TABTPBF.TB_TCAUTRA", "TESTMAG.TM_CAUSALE", "TESTMAG.TM_CAUSTRA", "TESTPRB.TM_CAUSALE", "TESTPRB.TM_CAUSTRA"

                    ' This is the only branch that sets options on stzoom before opening the zoom.
                    ' Because stzoom is created new for each call, these values affect only this
                    ' lookup.
                    stzoom.strCodPdc = "*"
                    stzoom.nEscomp = -1

                    ' After the options are set, the zoom opens, and the result goes through the
                    ' usual write-back rule.
                    ZoomStrIn("ZOOMTABCAUM", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                Case "PRIANA.PA_CODCOPE"

                    ZoomStrIn("ZOOMTABCOPE", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                ' An agent-table column maps to its own zoom key here.
                Case "TABCAGE.TB_CODTBEN"

                    ZoomStrIn("ZOOMTABENAS", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                Case "TABMAST.TB_CLASMAST"

                    ZoomStrIn("ZOOMTABCLAS", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                ' The following header-only columns each map to one zoom key, shared by the
                ' TESTMAG, TESTORD and TESTPRB variants where they exist.
                Case "TESTMAG.TM_CODASPE", "TESTORD.TD_CODASPE", "TESTPRB.TM_CODASPE"

                    ZoomStrIn("ZOOMTABASPE", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                Case "TESTMAG.TM_CODNTRA", "TESTPRB.TM_CODNTRA"

                    ZoomStrIn("ZOOMTABNTRA", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                Case "TESTMAG.TM_CODPORT", "TESTPRB.TM_CODPORT"

                    ZoomStrIn("ZOOMTABMPOR", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If

                Case "TESTMAG.TM_CODRSTA", "TESTPRB.TM_CODRSTA"

                    ZoomStrIn("ZOOMTABRSTA", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Tipologie Bolle e Fatture
                Case "TESTMAG.TM_TIPOBF", "TESTORD.TD_TIPOBF", "TESTPRB.TM_TIPOBF"

                    ' Document-type columns of the three header tables share this zoom.
                    ZoomStrIn("ZOOMTABTPBF", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If
                ' Lead codes from the offer header and the lead table share this zoom, with the
                ' same write-back rule.
                Case "TESTOFF.TD_CODLEAD", "LEADS.LE_CODLEAD"
                    ZoomStrIn("ZOOMLEADS", DittaCorrente, stzoom)
                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Ordini Cliente/Fornitore
                Case "ALLOLE.AO_COMMECA", "BUDGET.BU_COMMECA", "BUDGETD.BUD_COMMECA", "BUDGETDMEN.BUDM_COMMECA", "BUDGETMEN.BUM_COMMECA", "CICLI.DD_COMMECA", "COMCHIU.CCH_COMMECA", "COMMESS.CO_COMME", _
                "DBNOTE.DBN_COMMECA", "DOCUMTAS.DOC_COMMECA", "FLUSSI.FL_COMMECA", "KEYMAG.KM_COMMECA", "KEYMAG.KM_COMMECAP", "KEYORD.KO_COMMECAP", "KEYPRB.KM_COMMECA", "KEYPRB.KM_COMMECAP", _
                "LAVCENT.LCE_COMMECA", "LISTPROD.LP_COMMECA", "LOTCDEF.LD_COMMECA", "LOTCPRO.LP_COMMECA", "MOVDIS.MD_COMMECA", "MOVFPR.MFP_COMMECA", "MOVMAG.MM_COMMECA", "MOVORD.MO_COMMECA", _
                "MOVPRB.MM_COMMECA", "NNCONSTO.NNC_COMMECA", "NNCONTRA.NNC_COMMECA", "NNMASTO.RL_COMMECA", "NNMATRIC.RL_COMMECA", _
                "ORDLIST.OL_COMMECA", "PREVENT.PRE_COMMECA", "PRIANA.PA_COMMECA", "PROESEB.PES_COMMECA", "PROESEC.PES_COMMECA", "RAPPNC.NC_COMMECA", _
                "RITENUT.RT_COMMECA", "SCADEN.SC_COMMECA", "SUBCOMM.SCO_COMMECA", "TASKS.TSK_COMMECA", "TASKS.TSK_COMMESU", "TESTMAG.TM_COMMECA", "TESTORD.TD_COMMECA", "TESTPRB.TM_COMMECA", _
                "TESTRDA.TD_COMMECA", "TESTRDO.TO_COMMECA", "VALTASK.ALV_COMMECA"

                    ' The largest group: job-order columns from many tables, including the parent
                    ' job column of TASKS, all use one zoom.
                    ZoomStrIn("ZOOMCOMMESS", DittaCorrente, stzoom)

                    If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                        setPz_Val(i)
                    End If


                    '*** Apertura Zoom Codici Destinazione
                Case "DESTDIV.DD_CODDEST"

                    ' Reset before the scan so that a non-zero value afterwards means a usable
                    ' account was found.
                    lContoCF = 0

                    ' Looks for the slot whose column is DESTDIV.DD_CONTO. The first slot whose
                    ' value is numeric, is neither 0 nor 999999999, and passes oCleSpar.GetConto
                    ' supplies the account. For example, if slot 3 holds that column with "1001"
                    ' and GetConto returns True, lContoCF becomes 1001 and the scan stops. Any
                    ' failed check moves on to the next slot.
                    For iRow = 0 To 14
                        If UCase(getPz_Column(iRow + 1)) = "DESTDIV.DD_CONTO" Then
                            If IsNumeric(getPz_Val(iRow + 1)) Then
                                If Not (NTSCInt(getPz_Val(iRow + 1)) = 0) And Not (NTSCInt(getPz_Val(iRow + 1)) = 999999999) Then
                                    ' NTSCStr(...) is used here to pass the slot value to GetConto
                                    ' as a string.
                                    If oCleSpar.GetConto(NTSCStr(getPz_Val(iRow + 1))) Then
                                        lContoCF = NTSCInt(getPz_Val(iRow + 1))
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next

                    ' With an account found, the zoom receives it through stzoom.lContoCF, and
                    ' strIn is preloaded with the field's current value. The usual write-back rule
                    ' then applies.
                    If Not (lContoCF = 0) Then
                        strIn = getPz_Val(i)
                        stzoom.lContoCF = lContoCF
                        ZoomStrIn("ZOOMDESTDIV", DittaCorrente, stzoom)
                        If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                            setPz_Val(i)
                        End If
                    Else
                        oCleSpar.strHlvlTabella = strTabella
                        oCleSpar.strHlvlCampo = strCampo
                        ' The dialog is created through NTSNewFormModal and kept in frmHlvl so
                        ' that the Finally block can dispose it.
                        frmHlvl = CType(NTSNewFormModal("FRM__HLVL"), FRM__HLVL)
                        eventiRec = Nothing
                        ' InitEntity passes oCleSpar, the same object that was just given the
                        ' table and field name, so the dialog works from them and the code reads
                        ' its result back from strHlvlValore.
                        frmHlvl.Init(oMenu, Ctrl1, DittaCorrente, eventiRec)
                        frmHlvl.InitEntity(oCleSpar)
                        ' ShowDialog blocks until the dialog closes, so strHlvlValore is read only
                        ' after the user has finished.
                        frmHlvl.ShowDialog()
                        strCodice = oCleSpar.strHlvlValore
                        ' An empty result means nothing was picked, so nothing is saved. A
                        ' non-empty code is stored for slot i under the Pz_Codform of the PARSTAG
                        ' row at dcSpar.Position, so that position must be on the record being
                        ' edited.
                        If Not (strCodice = "") Then
                            'salva il valore in Param
                            oCleSpar.SalvaValore(i, NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Codform")), strCodice)
                        End If
                    End If

                ' Same account scan and fallback as DESTDIV.DD_CODDEST, but it matches the
                ' TESTMAG.TM_CONTO slot and serves both destination columns.
                Case "TESTMAG.TM_CODDEST", "TESTMAG.TM_CODDEST2"


                    lContoCF = 0

                    For iRow = 0 To 14
                        If UCase(getPz_Column(iRow + 1)) = "TESTMAG.TM_CONTO" Then
                            ' Here the value is converted with NTSCInt before IsNumeric is called.
                            ' The 0 and 999999999 exclusions and the GetConto check then work as
                            ' in the DESTDIV scan.
                            If IsNumeric(NTSCInt(getPz_Val(iRow + 1))) Then
                                If Not (NTSCInt(getPz_Val(iRow + 1)) = 0) And Not (NTSCInt(getPz_Val(iRow + 1)) = 999999999) Then
                                    If oCleSpar.GetConto(NTSCStr(getPz_Val(iRow + 1))) Then
                                        lContoCF = NTSCInt(getPz_Val(iRow + 1))
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next

                    ' An account was found, so the destination zoom opens for that account, as in
                    ' the DESTDIV branch.
                    If Not (lContoCF = 0) Then
                        strIn = getPz_Val(i)
                        stzoom.lContoCF = lContoCF
                        ZoomStrIn("ZOOMDESTDIV", DittaCorrente, stzoom)
                        If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                            setPz_Val(i)
                        End If
                    Else
                        oCleSpar.strHlvlTabella = strTabella
                        oCleSpar.strHlvlCampo = strCampo
                        frmHlvl = CType(NTSNewFormModal("FRM__HLVL"), FRM__HLVL)
                        eventiRec = Nothing
                        frmHlvl.Init(oMenu, Ctrl1, DittaCorrente, eventiRec)
                        frmHlvl.InitEntity(oCleSpar)
                        frmHlvl.ShowDialog()
                        strCodice = oCleSpar.strHlvlValore
                        If Not (strCodice = "") Then
                            'salva il valore in Param
                            oCleSpar.SalvaValore(i, NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Codform")), strCodice)
                        End If
                    End If

                ' Order-header version of the destination lookup. It takes the account from the
                ' TESTORD.TD_CONTO slot.
                Case "TESTORD.TD_CODDEST", "TESTORD.TD_CODDEST2"


                    lContoCF = 0

                    For iRow = 0 To 14
                        If UCase(getPz_Column(iRow + 1)) = "TESTORD.TD_CONTO" Then
                            If IsNumeric(NTSCInt(getPz_Val(iRow + 1))) Then
                                If Not (NTSCInt(getPz_Val(iRow + 1)) = 0) And Not (NTSCInt(getPz_Val(iRow + 1)) = 999999999) Then
                                    If oCleSpar.GetConto(NTSCStr(getPz_Val(iRow + 1))) Then
                                        lContoCF = NTSCInt(getPz_Val(iRow + 1))
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next

                    ' When the account is known, the destination zoom is used. Otherwise the
                    ' generic dialog below is used.
                    If Not (lContoCF = 0) Then
                        strIn = getPz_Val(i)
                        stzoom.lContoCF = lContoCF
                        ZoomStrIn("ZOOMDESTDIV", DittaCorrente, stzoom)
                        If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                            setPz_Val(i)
                        End If
                    Else
                        oCleSpar.strHlvlTabella = strTabella
                        oCleSpar.strHlvlCampo = strCampo
                        frmHlvl = CType(NTSNewFormModal("FRM__HLVL"), FRM__HLVL)
                        eventiRec = Nothing
                        frmHlvl.Init(oMenu, Ctrl1, DittaCorrente, eventiRec)
                        frmHlvl.InitEntity(oCleSpar)
                        frmHlvl.ShowDialog()
                        strCodice = oCleSpar.strHlvlValore
                        If Not (strCodice = "") Then
                            'salva il valore in Param
                            oCleSpar.SalvaValore(i, NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Codform")), strCodice)
                        End If
                    End If

                ' Destination column of the customer/supplier master. It looks for the
                ' ANAGRA.AN_CONTO slot in the same slots 1 to 15.
                Case "ANAGRA.AN_DESTIN"
                    lContoCF = 0

                    For iRow = 0 To 14
                        If UCase(getPz_Column(iRow + 1)) = "ANAGRA.AN_CONTO" Then
                            If IsNumeric(NTSCInt(getPz_Val(iRow + 1))) Then
                                If Not (NTSCInt(getPz_Val(iRow + 1)) = 0) And Not (NTSCInt(getPz_Val(iRow + 1)) = 999999999) Then
                                    If oCleSpar.GetConto(NTSCStr(getPz_Val(iRow + 1))) Then
                                        lContoCF = NTSCInt(getPz_Val(iRow + 1))
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next

                    ' The same account-filtered zoom and write-back as in the other destination
                    ' branches.
                    If Not (lContoCF = 0) Then
                        strIn = getPz_Val(i)
                        stzoom.lContoCF = lContoCF
                        ZoomStrIn("ZOOMDESTDIV", DittaCorrente, stzoom)
                        If Not (strIn = getPz_Val(i)) And Not (strIn = "") Then
                            setPz_Val(i)
                        End If
                    Else
                        ' Fallback when no ANAGRA.AN_CONTO slot holds a usable account.
                        oCleSpar.strHlvlTabella = strTabella
                        oCleSpar.strHlvlCampo = strCampo
                        frmHlvl = CType(NTSNewFormModal("FRM__HLVL"), FRM__HLVL)
                        eventiRec = Nothing
                        frmHlvl.Init(oMenu, Ctrl1, DittaCorrente, eventiRec)
                        frmHlvl.InitEntity(oCleSpar)
                        frmHlvl.ShowDialog()
                        strCodice = oCleSpar.strHlvlValore
                        If Not (strCodice = "") Then
                            'salva il valore in Param
                            oCleSpar.SalvaValore(i, NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Codform")), strCodice)
                        End If
                    End If
                ' Any field not listed above goes straight to the generic dialog, with no account
                ' lookup and no setPz_Val. Its result is saved only through SalvaValore.
                Case Else

                    oCleSpar.strHlvlTabella = strTabella
                    oCleSpar.strHlvlCampo = strCampo
                    frmHlvl = CType(NTSNewFormModal("FRM__HLVL"), FRM__HLVL)
                    eventiRec = Nothing
                    frmHlvl.Init(oMenu, Ctrl1, DittaCorrente, eventiRec)
                    frmHlvl.InitEntity(oCleSpar)
                    frmHlvl.ShowDialog()
                    ' The result comes back through oCleSpar rather than strIn, which is why this
                    ' path ends in SalvaValore instead of the setPz_Val rule.
                    strCodice = oCleSpar.strHlvlValore
                    If Not (strCodice = "") Then
                        'salva il valore in Param
                        oCleSpar.SalvaValore(i, NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Codform")), strCodice)
                    End If


            End Select

        Catch ex As Exception
            ' The exception is handed to GestError along with the form and the application's
            ' error-info and log-file settings, and the Catch block does not rethrow it.
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on success and on failure alike. The Nothing check is needed because the
            ' ZoomStrIn branches never create the dialog.
            If Not (frmHlvl Is Nothing) Then
                frmHlvl.Dispose()
            End If
            frmHlvl = Nothing
        End Try

    End Sub
End Class
