' Turns a neutral article and the choices recorded in a ttcompcax configuration instance into a
' generated article. It copies the neutral article's master, phase, warehouse, link and language
' rows under a new or kept code, then rebuilds the bill and routing from the neutral ones. Stored
' procedures supply the code stem, descriptions, row links, measures, quantities, times and notes;
' they run either as compiled .NET methods found by reflection or through the two Script Control
' engines passed by reference. Each configurable component in the bill sends control back into the
' same routine one level deeper, with its own temporary instance and the parent's codes as
' context. All levels share one connection, the log and message strings and the script engines,
' and write one statement at a time; no transaction is opened or committed here.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports SytaVan.CLN__STD

Partial Public Class CLDCPCONP
    Inherits CLD__BASE

    ''' <summary>
    ''' Builds or reuses the configured article for the neutral article strCodConf. For every
    ''' configurable component in its bill of materials it calls itself with nLivello + 1. Level 0
    ''' is the outermost call, and only there is a price written, the composix header refreshed on
    ''' reuse, and bRiciclato changed. Expected failures return False, with the reason appended to
    ''' strLog and usually to strMsg. Unexpected exceptions are logged and rethrown wrapped. On
    ''' success strCodart holds the generated code, which the parent level writes into its own bill
    ''' row.
    ''' </summary>
    Public Overridable Function Genera_ArtConf_DistChiuse(ByRef oMsScriptCp As MSScriptControl.ScriptControl, ByRef oMsScriptCp2 As MSScriptControl.ScriptControl, ByVal oCldComm As CLDLBMENU, ByVal nHandle As Integer, ByVal dbConn As DbConnection, ByVal strDitta As String, ByVal lInstidTTCompcax As Integer, ByVal nMaxLiv As Integer, ByVal strLingueGestite() As String, ByVal bAggiornaDistinta As Boolean, ByVal bMantieniCodart As Boolean, ByVal bMantieniYes As Boolean, ByVal nLenghtCombin As Integer, ByVal bRiutilizza As Boolean, ByVal bSpezzaDescr As Boolean, ByVal bNuovaConf As Boolean, ByVal strCodConf As String, ByVal strCodartOld As String, ByVal bSpeciale As Boolean, ByVal bConfSpeciale As Boolean, ByVal dtInizioVal As Date, ByVal dtFineVal As Date, ByVal lCliente As Integer, ByVal nListino As Integer, ByVal nValuta As Integer, ByVal dQta As Decimal, ByVal dCambio As Decimal, ByVal dtDataValListini As Date, ByVal strDesconf As String, ByVal strNote As String, ByVal nLivello As Integer, ByVal strCodconfPadre As String, ByVal strCodartPadre As String, ByVal strIstanza As String, ByRef strCodart As String, ByRef dPrezzoConfTotale As Decimal, ByRef bRiciclato As Boolean, ByRef strLog As String, ByRef strMsg As String) As Boolean
        ' Each SQL statement is built in strBrowse just before Execute or OpenRecordset runs it.
        ' When an exception reaches the Catch block, this variable still holds the last statement
        ' attempted, and that text is handed to GestError together with the exception.
        Dim strBrowse As String = ""
        Dim dbRsArtico As New DataTable
        ' Every script result lands in oRet, which Option Strict Off lets flow into the NTSC
        ' converters and CBool without casts. Each script block first sets a default of the type
        ' the result is read as: "" for codes, descriptions, instance codes and notes, 0 for
        ' measures, quantities and times, False for link and position checks. A missing procedure
        ' row therefore still converts to a usable value.
        Dim oRet As Object = New Object
        ' Despite its name, dbRsArtconf is used only for the neutral bill rows walked by the
        ' component loop. It is kept apart from dbRsArtico because the loop body reloads
        ' dbRsArtico for every lookup and every script, which would otherwise destroy the rows
        ' being iterated.
        Dim dbRsArtconf As New DataTable
        ' dbRsCicli holds the neutral routing rows for the second loop. They are loaded after the
        ' bill loop and all its recursive calls have finished.
        Dim dbRsCicli As New DataTable
        ' dbRsTmpArtico serves only the update-mode test for preserved bill rows, so that test
        ' does not replace the table the other steps read.
        Dim dbRsTmpArtico As New DataTable
        ' nRecordAff receives the row count of every Execute. It is read after the bill header
        ' insert and after the update-mode UPDATE of a bill or routing row, where a nonzero count
        ' decides the next step.
        Dim nRecordAff As Integer
        ' nRet is the index of every loop in this routine: languages, casellx levels 1 to 5, bill
        ' rows and routing rows. None of these loops is nested in another, and each recursive call
        ' has its own copy, so each loop starts from a fresh value.
        Dim nRet As Integer
        ' bAggiorna starts False on every call and is set only in the reuse branch at level 0. It
        ' makes the routine skip article creation and turns the bill and routing steps into
        ' update-then-insert.
        Dim bAggiorna As Boolean
        ' bRiutilizzato marks an existing article that was not generated by this routine and is
        ' taken over under the new code at a nested level.
        Dim bRiutilizzato As Boolean
        ' bArtModificato marks that strCodartOld is kept. The article's records are then
        ' overwritten or deleted and rewritten instead of inserted.
        Dim bArtModificato As Boolean
        ' bSostituito is set by option type B and sends the routine to Label14 before any bill or
        ' routing row is written.
        Dim bSostituito As Boolean
        Dim bConvUm As Boolean
        ' dPrezzoConTot is the unit price summed from the selected instance rows. It is also
        ' passed to each component call as that call's total. Components never assign their total,
        ' because both assignments sit under nLivello = 0, so the value comes back unchanged.
        Dim dPrezzoConTot As Decimal
        ' dQuantConv and bConvUm are filled by ConvQuantUMP. Only dQuantConv is read, as the
        ' production-unit quantity of a bill row.
        Dim dQuantConv As Decimal
        ' The three measures are recomputed for each bill row and written into md_misura1 to
        ' md_misura3. The quantity conversion also receives them.
        Dim dMisura1 As Decimal
        Dim dMisura2 As Decimal
        Dim dMisura3 As Decimal
        ' dQuantUMd and dQuantUMp hold a bill row's quantities in md_unmis and md_ump.
        Dim dQuantUMd As Decimal
        Dim dQuantUMp As Decimal
        ' nTTCompcax_InstId is the instance this level reads and writes. It is the caller's own at
        ' level 0 and a freshly numbered one at nested levels.
        Dim nTTCompcax_InstId As Integer
        Dim nFormGenCod As Integer
        Dim nFormGenDes As Integer
        Dim nFPosizioneCassa As Integer
        ' nIndiceNum is the numerator value consumed for a new code. It stays 0 when the old code
        ' is kept, and it is stored in the composix header.
        Dim nIndiceNum As Integer
        ' nCasid and nCassaDellaRiga locate the branch row named by strIstanza in the caller's
        ' instance. Both start at 0 in each call. If no row matches, the filter below therefore
        ' selects caller rows whose cca_uid0 is 0.
        Dim nCasid As Integer
        Dim nCassaDellaRiga As Integer
        Dim nPos As Integer
        Dim nGruppo As Integer
        Dim nSottoGruppo As Integer
        Dim nUltFase As Integer
        ' aPar is never filled in this routine, so every Script Control Run call receives it as
        ' declared.
        Dim aPar() As Object
        ' strArLingue holds one description per entry of strLingueGestite. It first holds the
        ' neutral article's text in that language and later the description script's result.
        Dim strArLingue() As String
        ' strStruttura receives the choice structure from SettaDna and is stored in the composix
        ' header.
        Dim strStruttura As String
        ' strNumeratore is the zero-padded numerator text. strCodnomc is its last nLenghtCombin
        ' characters, used as the code suffix and passed to every script.
        Dim strNumeratore As String
        Dim strCodnomc As String
        ' strDesart, strDesint and strNoteart take the three parts of a split description.
        ' strDesart is reused later for a routing row's note.
        Dim strDesart As String
        Dim strDesint As String
        Dim strNoteart As String
        ' These helpers serve the 40-character split: the character just past the cut, the broken
        ' word moved forward, and the text left over for the next field.
        Dim strFindSpace As String
        Dim strToRight As String
        Dim strRestoDesart As String
        ' strCodCassa comes from the configurator row. It reaches only the environment variables
        ' of engine-1 scripts at level 0.
        Dim strCodCassa As String
        ' strCodFiglio is the code written into each bill row. It is either the code a component
        ' call returns or the component's own code when that component is not configurable.
        Dim strCodFiglio As String
        ' strDesArticolo starts as the neutral description. The reused article's description or
        ' the description script's result replaces it. It feeds the description split, the
        ' messages and the .NET scripts.
        Dim strDesArticolo As String
        ' strDescArticoloConf keeps the neutral description throughout. It is used in error
        ' messages and in the Script Control predefined variables.
        Dim strDescArticoloConf As String
        Dim strDesintArticolo As String
        Dim strDescArticoloConfPadre As String
        ' strGesFasi decides whether phase rows are copied and which phase a written price is tied
        ' to.
        Dim strGesFasi As String
        Dim strGestSer As String
        ' strTipoOpz first holds the neutral article's option type, which is mapped at Label4
        ' before it is written to the new article. Inside the bill loop it is overwritten with
        ' each component's type.
        Dim strTipoOpz As String
        Dim strUnmisConfArticoloBase As String
        ' strIstanzaPadre keeps the instance code this call received, because strIstanza itself is
        ' overwritten before each component call.
        Dim strIstanzaPadre As String
        Dim strStringaSql As String
        ' A failed quantity conversion only zeroes the production-unit quantity. The text returned
        ' in strErrConv is not copied to strLog.
        Dim strErrConv As String
        ' strStrWhere is set only when the branch row's level is 0 to 4. For any other level it
        ' stays unset, concatenates as nothing, and the update then matches rows across the whole
        ' caller instance.
        Dim strStrWhere As String
        '
        Try
            '
            'recupero i dati dell'articolo base e dell'articolo configurato
            If Not LeggiArtico(strDitta, strCodConf, dbRsArtico, dbConn) Then Return False
            ' dbRsArtico receives the result of nearly every lookup in this routine. Any value
            ' needed later must be copied into a local before the next Leggi* call or query
            ' replaces the table.
            If dbRsArtico.Rows.Count > 0 Then
                ' ar_descr goes into two variables. strDescArticoloConf keeps the neutral text for
                ' messages and Script Control variables, while strDesArticolo is the working
                ' description that later steps replace.
                strDescArticoloConf = NTSCStr(dbRsArtico.Rows(0).Item("ar_descr"))
                strDesArticolo = NTSCStr(dbRsArtico.Rows(0).Item("ar_descr"))
                strDesintArticolo = NTSCStr(dbRsArtico.Rows(0).Item("ar_desint"))
                ' The option type read here drives the mapping at Label4. That mapping decides
                ' whether the new article skips its bill and routing.
                strTipoOpz = NTSCStr(dbRsArtico.Rows(0).Item("ar_tipoopz"))
                ' ar_gestser steers four later steps: the special-configuration check, the search
                ' for an existing generated article, the numbered suffix, and the special and
                ' confirmed flags in composix.
                strGestSer = NTSCStr(dbRsArtico.Rows(0).Item("ar_gestser"))
                nGruppo = NTSCInt(dbRsArtico.Rows(0).Item("ar_gruppo"))
                nSottoGruppo = NTSCInt(dbRsArtico.Rows(0).Item("ar_sotgru"))
                ' With ar_gesfasi S, a written price is tied to ar_ultfase and phase rows are
                ' copied. Any other value uses phase 0 and copies no phases.
                strGesFasi = NTSCStr(dbRsArtico.Rows(0).Item("ar_gesfasi"))
                nUltFase = NTSCInt(dbRsArtico.Rows(0).Item("ar_ultfase"))
                ' The neutral article's unit of measure becomes the unit of every price written
                ' here, and it is passed to all scripts.
                strUnmisConfArticoloBase = NTSCStr(dbRsArtico.Rows(0).Item("ar_unmis"))
            Else
                ' A missing neutral article stops the call before the configurator is read or
                ' anything is written. The same text goes to strMsg for the caller and to strLog
                ' for the accumulated report. vbCr & vbLf produce the same pair as vbCrLf.
                strMsg = "ATTENZIONE" & vbCrLf & _
                         "Nella 'Distinta Base Neutra' è indicato l'articolo neutro: '" & strCodConf & "'" & vbCrLf & _
                         "che non risulta essere esistente in anagrafica articoli." & vbCr & vbLf & _
                         "L'operazione di aggiornamento sarà annullata." & vbCr & vbLf
                strLog = strLog & strMsg
                Return False
            End If
            ' The configurator row supplies the numbers of the code, description and position
            ' scripts (0 means no script) and strCodCassa for level-0 scripts. Without this row
            ' the neutral article cannot be generated.
            If Not LeggiArtconf(strDitta, strCodConf, dbRsArtico, dbConn) Then Return False
            If dbRsArtico.Rows.Count > 0 Then
                ' ac_formgencod 0 means no code script, so the code comes only from the suffix
                ' rules.
                nFormGenCod = NTSCInt(dbRsArtico.Rows(0).Item("ac_formgencod"))
                nFormGenDes = NTSCInt(dbRsArtico.Rows(0).Item("ac_formgendes"))
                ' strCodCassa is read at every level, but only level-0 scripts on engine 1 receive
                ' it.
                strCodCassa = NTSCStr(dbRsArtico.Rows(0).Item("ac_codcas"))
                ' ac_fpostcreaz names the position script, which runs after the generated
                ' article's records are written.
                nFPosizioneCassa = NTSCInt(dbRsArtico.Rows(0).Item("ac_fpostcreaz"))
            Else
                strMsg = "ATTENZIONE" & vbCrLf & _
                         "Nella 'Distinta Base Neutra' è indicato l'articolo neutro: '" & strCodConf & "' - " & strDescArticoloConf & " -" & vbCrLf & _
                         "per il quale non risulta essere esistente il relativo configuratore." & vbCr & vbLf & _
                         "L'operazione di aggiornamento sarà annullata." & vbCr & vbLf
                strLog = strLog & strMsg
                Return False
            End If
            '
            ReDim strArLingue(0)
            ' strArLingue is kept index-aligned with strLingueGestite. Every index gets a slot,
            ' and blank language entries get an empty string. Later loops read strArLingue(nRet)
            ' with the same index as the language code.
            For nRet = LBound(strLingueGestite) To UBound(strLingueGestite)
                ' Example: strLingueGestite {"", "2"} gives strArLingue {"", neutral text in
                ' language 2}. The second slot is also "" if no artval row exists for that
                ' language.
                If Not strLingueGestite(nRet) = "" Then
                    'recupero la descrizione estesa dell'articolo in ogni lingua in carico all'utente
                    If Not LeggiArtval(strDitta, strCodConf, NTSCInt(strLingueGestite(nRet)), dbRsArtico, dbConn) Then Return False
                    ' ReDim Preserve on each pass keeps the earlier slots and makes slot nRet
                    ' exist before it is written.
                    ReDim Preserve strArLingue(nRet)
                    If dbRsArtico.Rows.Count > 0 Then
                        strArLingue(nRet) = NTSCStr(dbRsArtico.Rows(0).Item("ax_descr"))
                    Else
                        strArLingue(nRet) = ""
                    End If
                Else
                    ReDim Preserve strArLingue(nRet)
                    strArLingue(nRet) = ""
                End If
            Next nRet
            '
            'recupero la descrizione dell'articolo padre
            strDescArticoloConfPadre = ""
            ' The parent's description is read only to name the parent in the depth-limit message.
            ' A missing parent leaves it empty without failing.
            If Not strCodconfPadre = "" Then
                ' This lookup again replaces dbRsArtico, which is why the neutral article's fields
                ' were copied into locals first.
                If Not LeggiArtico(strDitta, strCodconfPadre, dbRsArtico, dbConn) Then Return False
                If dbRsArtico.Rows.Count > 0 Then
                    strDescArticoloConfPadre = NTSCStr(dbRsArtico.Rows(0).Item("ar_descr"))
                End If
            End If
            '
            If nLivello > nMaxLiv Then
                ' This depth guard protects the recursion. Each configurable component calls this
                ' routine with nLivello + 1, so a bill that leads back to an earlier neutral
                ' article would otherwise recurse without end. It runs before this level creates
                ' an instance or writes any row.
                strMsg = "Superati " & nMaxLiv & " livelli di distinta!" & vbCrLf & _
                         "Probabile riferimento circolare." & vbCrLf & _
                         "Codice articolo neutro: '" & strCodConf & "' - " & strDescArticoloConf & " -" & vbCrLf & _
                         "codice articolo neutro padre: '" & strCodconfPadre & "' - " & strDescArticoloConfPadre & " -" & vbCrLf
                strLog = strLog & strMsg
                Return False
            End If
            ' bSpeciale is passed unchanged to every component call, so this check applies to each
            ' neutral article in the tree.
            If bSpeciale Then
                ' A special configuration cannot use a neutral article whose strGestSer is N. The
                ' check runs before anything is written.
                If strGestSer = "N" Then
                    strMsg = "ATTENZIONE" & vbCrLf & _
                             "Nella 'Distinta Base Neutra' è presente l'articolo neutro: '" & strCodConf & "' - " & strDescArticoloConf & " - " & vbCrLf & _
                             "avente una 'Gestione Serial' = 'N'." & vbCrLf & _
                             "In una Configurazione 'Speciale' ciò non è possibile." & vbCrLf & _
                             "L'operazione di aggiornamento sarà annullata." & vbCr & vbLf
                    strLog = strLog & strMsg
                    Return False
                End If
            End If
            ' Nested levels build a separate temporary instance keyed by a new instid. Every
            ' ttcompcax query at this level then uses nTTCompcax_InstId.
            If nLivello > 0 Then
                'creo la nuova configurazione
                nTTCompcax_InstId = GetTblInstId("TTCOMPCAX", False, dbConn)
                ' Copies the template rows of the neutral article that are valid on dtInizioVal
                ' into the new instance, starting with level 0. The select list is positional
                ' against strCampiCompcax, so any column change must be made in both. Each of the
                ' three CASE columns is S only where ca_indtesto, ca_indnum or ca_quotaz is S.
                strBrowse = " INSERT INTO ttcompcax (instid, " & strCampiCompcax & _
                            ") SELECT " & nTTCompcax_InstId & ", codditt, 0,  ' ', ca_codconf, ca_casid, Null, 0, 'N', ca_mispred, " & _
                            " ca_livello, ca_posiz, ca_summary, ca_codcas, ca_uidpadre, ca_descase, ca_desridot, " & _
                            " ca_uid0, ca_uid1, ca_uid2, ca_uid3, ca_uid4, ca_uid5, ca_insobbcas, ca_casobbcas, " & _
                            " ca_quotaz, ca_indtesto, ca_indnum, ca_default, ca_mispred, ca_fvalcas, ca_codinscorr, ca_codcascorr, ca_conssel, ca_consmis, " & _
                            " 'S', CASE WHEN ca_indtesto = 'S' THEN 'S' ELSE 'N' END, CASE WHEN ca_indnum = 'S' THEN 'S' ELSE 'N' END, CASE WHEN ca_quotaz = 'S' THEN 'S' ELSE 'N' END, " & _
                            " ca_posiz0, ca_posiz1, ca_posiz2, ca_posiz3, ca_posiz4, ca_posiz5, ca_fprezzo " & _
                            " FROM casellx " & _
                            " WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND ca_codconf = " & CStrSQL(strCodConf) & _
                            " AND ca_dtinval <= " & CDataSQL(dtInizioVal) & _
                            " AND ca_dtfival >= " & CDataSQL(dtInizioVal) & _
                            " AND ca_livello = '0'"
                ' If no casellx row is valid on dtInizioVal, nothing is copied here. The level
                ' passes then find no parents, and the instance stays empty.
                nRecordAff = Execute(strBrowse, 0, dbConn)
                '
                For nRet = 1 To 5
                    ' Levels 1 to 5 are copied one after another, each limited to rows whose
                    ' ca_uidpadre is already in the instance. Order matters: a row enters only if
                    ' its parent was copied before it, and nothing below level 5 is ever copied.
                    ' ca_livello is compared as quoted text, like the level 0 insert above.
                    strBrowse = " INSERT INTO ttcompcax (instid, " & strCampiCompcax & _
                                ") SELECT " & nTTCompcax_InstId & ", codditt, 0,  ' ', ca_codconf, ca_casid, Null, 0, 'N', ca_mispred, " & _
                                " ca_livello, ca_posiz, ca_summary, ca_codcas, ca_uidpadre, ca_descase, ca_desridot, " & _
                                " ca_uid0, ca_uid1, ca_uid2, ca_uid3, ca_uid4, ca_uid5, ca_insobbcas, ca_casobbcas, " & _
                                " ca_quotaz, ca_indtesto, ca_indnum, ca_default, ca_mispred, ca_fvalcas, ca_codinscorr, ca_codcascorr, ca_conssel, ca_consmis, " & _
                                " 'S', CASE WHEN ca_indtesto = 'S' THEN 'S' ELSE 'N' END, CASE WHEN ca_indnum = 'S' THEN 'S' ELSE 'N' END, CASE WHEN ca_quotaz = 'S' THEN 'S' ELSE 'N' END, " & _
                                " ca_posiz0, ca_posiz1, ca_posiz2, ca_posiz3, ca_posiz4, ca_posiz5, ca_fprezzo " & _
                                " FROM casellx " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND ca_codconf = " & CStrSQL(strCodConf) & _
                                " AND ca_dtinval <= " & CDataSQL(dtInizioVal) & _
                                " AND ca_dtfival >= " & CDataSQL(dtInizioVal) & _
                                " AND ca_livello = " & CStrSQL(nRet) & _
                                " AND ca_uidpadre IN (" & _
                                " SELECT cca_casid" & _
                                " FROM ttcompcax " & _
                                " WHERE instid = " & nTTCompcax_InstId & _
                                ")"
                    ' Each pass's rows are already in ttcompcax when the next pass's subquery
                    ' reads it, which is what lets the chain of parents build up level by level.
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                Next nRet
                '
                If strIstanza = "" Then
                    ' Without an instance code, each row takes the choices, measure and edit flags
                    ' of the row with the same cca_codcas in the caller's instance. The price is
                    ' reset to 0, so a nested instance never carries the caller's prices.
                    strBrowse = " UPDATE ttcompcax SET ttcompcax.cca_descompcas = ttcompcax2.cca_descompcas, ttcompcax.cca_prezzo = 0, ttcompcax.cca_selez = ttcompcax2.cca_selez, ttcompcax.cca_misura = ttcompcax2.cca_misura, ttcompcax.cca_editsel = ttcompcax2.cca_editsel, ttcompcax.cca_edittesto = ttcompcax2.cca_edittesto, ttcompcax.cca_editmis = ttcompcax2.cca_editmis, ttcompcax.cca_editprz = ttcompcax2.cca_editprz " & _
                                " FROM ttcompcax, ttcompcax as ttcompcax2 " & _
                                " WHERE ttcompcax.codditt = ttcompcax2.codditt " & _
                                " And ttcompcax.instid = " & nTTCompcax_InstId & _
                                " And ttcompcax2.instid = " & lInstidTTCompcax & _
                                " And ttcompcax2.codditt = " & CStrSQL(strDitta) & _
                                " And ttcompcax.cca_codcas = ttcompcax2.cca_codcas"
                    ' Instance rows with no cca_codcas match in the caller's instance keep the
                    ' values the template insert gave them.
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                Else
                    'recupero l'istanza
                    If Not LeggiTTCompcaxCodcas(lInstidTTCompcax, strDitta, strIstanza, dbRsArtico, dbConn) Then Return False
                    If dbRsArtico.Rows.Count > 0 Then
                        '
                        nCasid = NTSCInt(dbRsArtico.Rows(0).Item("cca_casid"))
                        nCassaDellaRiga = NTSCInt(dbRsArtico.Rows(0).Item("cca_livello"))
                    End If
                    '
                    Select Case nCassaDellaRiga
                        Case 0
                            ' The level of the branch row selects the matching uid column, so only
                            ' choices beneath that row are copied. Levels 0 to 4 are handled.
                            strStrWhere = " AND ttcompcax2.cca_uid0 = " & nCasid
                        Case 1
                            strStrWhere = " AND ttcompcax2.cca_uid1 = " & nCasid
                        Case 2
                            strStrWhere = " AND ttcompcax2.cca_uid2 = " & nCasid
                        Case 3
                            strStrWhere = " AND ttcompcax2.cca_uid3 = " & nCasid
                        Case 4
                            strStrWhere = " AND ttcompcax2.cca_uid4 = " & nCasid
                    End Select
                    ' Rows match on cca_codcas or on cca_codcascorr. A template row therefore also
                    ' takes the choice stored under its corresponding code in the caller's
                    ' instance, limited to the branch picked above.
                    strBrowse = " UPDATE ttcompcax SET ttcompcax.cca_descompcas = ttcompcax2.cca_descompcas, ttcompcax.cca_prezzo = 0, ttcompcax.cca_selez = ttcompcax2.cca_selez, ttcompcax.cca_misura = ttcompcax2.cca_misura, ttcompcax.cca_editsel = ttcompcax2.cca_editsel, ttcompcax.cca_edittesto = ttcompcax2.cca_edittesto, ttcompcax.cca_editmis = ttcompcax2.cca_editmis, ttcompcax.cca_editprz = ttcompcax2.cca_editprz " & _
                                " FROM ttcompcax, ttcompcax AS ttcompcax2 " & _
                                " WHERE ttcompcax.codditt = ttcompcax2.codditt " & _
                                " And ttcompcax.instid = " & nTTCompcax_InstId & _
                                " And ttcompcax2.instid = " & lInstidTTCompcax & _
                                " And ttcompcax2.codditt = " & CStrSQL(strDitta) & _
                                " And (ttcompcax.cca_codcas = ttcompcax2.cca_codcas OR ttcompcax.cca_codcas = ttcompcax2.cca_codcascorr) " & _
                                strStrWhere
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                End If
            Else
                ' Level 0 reads and writes the caller's instance directly. Label14 does not delete
                ' it.
                nTTCompcax_InstId = lInstidTTCompcax
            End If
            '
            'controllo se l'articolo configurato è già stato generato
            bAggiorna = False
            ' An existing generated article is looked for only in non-special configurations, or
            ' in special ones with strGestSer O. Other special configurations always go on to
            ' build a new code. The code below uses strCodart as it stands after this call.
            If (Not bSpeciale) Or (bSpeciale And strGestSer = "O") Then
                ' ArticoloEsistente is given this level's instance, so at a nested level the
                ' search uses the component's own copied choices, not the caller's.
                If ArticoloEsistente(dbConn, strDitta, nTTCompcax_InstId, strCodConf, strCodart) Then
                    'se l'articolo generato esiste già
                    If nLivello = 0 And Not bNuovaConf Then
                        'aggiorno la testata di composix
                        strBrowse = " UPDATE composix " & _
                                    " SET co_descomp = " & CStrSQL(strDesconf) & _
                                    " , co_dtfival = " & CDataSQL(dtFineVal) & _
                                    " , co_confermato = " & CStrSQL(IIf(bConfSpeciale, "S", "N")) & "" & _
                                    " , co_conto = " & lCliente & _
                                    " , co_listino = " & nListino & "" & _
                                    " , co_ultagg = " & CDataOraSQL(Now) & _
                                    " , co_quant = " & CDblSQL(dQta) & _
                                    " , co_codvalu = " & nValuta & _
                                    " , co_cambio = " & CDblSQL(dCambio) & _
                                    " , co_opnome = " & CStrSQL(oApp.User.Nome) & _
                                    " , co_note = " & CStrSQL(strNote) & _
                                    " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " And co_codart = " & CStrSQL(strCodart)
                        ' On reuse at level 0 of an existing configuration, the composix header is
                        ' updated in place with the current order data. Validity start, structure
                        ' and numerator stay as stored.
                        nRecordAff = Execute(strBrowse, 0, dbConn)
                        'aggiorno le righe della compcax dell'articolo generato
                        strBrowse = " UPDATE compcax" & _
                                    " SET compcax.cca_descompcas = ttcompcax.cca_descompcas, " & _
                                    " compcax.cca_prezzo = ttcompcax.cca_prezzo " & _
                                    " FROM compcax, ttcompcax " & _
                                    " WHERE compcax.codditt = ttcompcax.codditt " & _
                                    " And compcax.cca_codart = ttcompcax.cca_codart " & _
                                    " And compcax.cca_casid = ttcompcax.cca_casid " & _
                                    " AND compcax.codditt = " & CStrSQL(strDitta) & _
                                    " AND compcax.cca_codart = " & CStrSQL(strCodart) & _
                                    " And ttcompcax.instid = " & nTTCompcax_InstId
                        ' Only instance rows whose cca_codart equals strCodart take part, matched
                        ' on casid. Description and price are copied; the selection flags in
                        ' compcax are not touched.
                        nRecordAff = Execute(strBrowse, 0, dbConn)

                        'Ritorna prezzo totale calcolato
                        strBrowse = " SELECT sum(cca_prezzo) As PrezzoTotale " & _
                                    " FROM ttcompcax " & _
                                    " WHERE instid = " & nTTCompcax_InstId & _
                                    " And cca_selez = 'S'"
                        ' An aggregate SELECT returns one row even when no row is selected, with
                        ' PrezzoTotale NULL. The Else branch is a fallback, and the value passes
                        ' through NTSCDec either way.
                        dbRsArtico = OpenRecordset(strBrowse, 0, dbConn)
                        If dbRsArtico.Rows.Count > 0 Then
                            dPrezzoConTot = NTSCDec(dbRsArtico.Rows(0)("PrezzoTotale"))
                        Else
                            dPrezzoConTot = 0
                        End If

                        ' dPrezzoConfTotale is the unit price times the ordered quantity. It is
                        ' only returned and logged; the price list gets the unit price. Example:
                        ' selected rows at 12.50 and 7.50 with dQta 3 give dPrezzoConTot 20 and
                        ' dPrezzoConfTotale 60. A total of zero writes no price.
                        dPrezzoConfTotale = dPrezzoConTot * dQta
                        '
                        If dPrezzoConTot > 0 Then
                            Dim strTipolist As String
                            Dim nListinoDest As Integer
                            'scrivo prezzo
                            If lCliente > 0 Then
                                ' A customer price (lCliente > 0) is written with list 0 and type
                                ' C. Otherwise the price goes to list nListino with a blank type.
                                nListinoDest = 0
                                strTipolist = "C"
                            Else
                                nListinoDest = nListino
                                strTipolist = " "
                            End If

                            Dim nFaseConfProduzione As Integer
                            If strGesFasi = "S" Then
                                ' The price is tied to the last phase only when the neutral
                                ' article manages phases, and to phase 0 otherwise.
                                nFaseConfProduzione = nUltFase
                            Else
                                nFaseConfProduzione = 0
                            End If
                            ' The price is valid from dtDataValListini to dtFineVal, in the
                            ' neutral article's unit. The same call, with the same choice of list
                            ' and phase, is repeated for newly created articles further down.
                            ScriviPrezzo(strDitta, strCodart, nFaseConfProduzione, 0, strTipolist, nListinoDest, lCliente, nValuta, strUnmisConfArticoloBase, 0, 0, dtDataValListini, dPrezzoConTot, dtFineVal, 1, 999999999, "", "N", True, "", dbConn)
                        End If
                    End If

                    'Leggo i dati dell'articolo già configurato
                    If Not LeggiArtico(strDitta, strCodart, dbRsArtico, dbConn) Then Return False
                    ' The reused article's own description replaces the neutral one for the log
                    ' and for the description scripts run in update mode.
                    If dbRsArtico.Rows.Count > 0 Then
                        strDesArticolo = NTSCStr(dbRsArtico.Rows(0).Item("ar_descr"))
                    End If

                    'se l'articolo generato esiste già
                    If nLivello = 0 And Not bNuovaConf Then
                        '
                        strLog = strLog & "Riutilizzato l'Articolo configurato avente" & vbCrLf & _
                                 "    codice:        " & strCodart & vbCrLf & _
                                 "    descrizione:   " & strDesArticolo & vbCrLf & _
                                 "    prezzo totale: " & Format(ArrDbl(dPrezzoConfTotale, TrovaNdec(nValuta)), oApp.FormatPrzUn) & vbCrLf & _
                                 "                                                 " & vbCrLf
                    Else
                        ' At nested levels, and for a new configuration, the reuse log has no
                        ' price because no total was computed in this call.
                        strLog = strLog & "Riutilizzato l'Articolo configurato avente" & vbCrLf & _
                                 "    codice:        " & strCodart & vbCrLf & _
                                 "    descrizione:   " & strDesArticolo & vbCrLf & _
                                 "                                                 " & vbCrLf
                    End If
                    ' Only the outermost level reports reuse through bRiciclato.
                    If nLivello = 0 Then
                        bRiciclato = True
                    End If
                    ' With bAggiornaDistinta, at level 0, on an existing configuration, bAggiorna
                    ' is set and execution jumps to Label4. The article, price and configuration
                    ' rows are then left as they are, and only the bill and routing rows are
                    ' refreshed. Every other reuse goes straight to Label14.
                    If bAggiornaDistinta Then
                        If nLivello = 0 And Not bNuovaConf Then
                            bAggiorna = True
                            GoTo Label4
                        End If
                    End If
                    ' Label14 returns True after a nested level drops its instance. The parent
                    ' then receives the found code in its strCodFiglio and writes it into the bill
                    ' row.
                    GoTo Label14
                End If
            End If
            '
            'recupero il valore della variante in base alle variabili
            strStruttura = ""
            ' SettaDna derives the choice structure from this level's instance, and composix
            ' stores it. An empty structure stops generation before any numerator is consumed or
            ' any row is written.
            SettaDna(dbConn, strDitta, nTTCompcax_InstId, strStruttura)
            ' The structure is checked before the old-code decision. A kept code therefore also
            ' fails here when SettaDna returns an empty structure.
            If strStruttura = "" Then
                strMsg = "ATTENZIONE" & vbCrLf & _
                         "Non è stato possibile individuare alcuna scelta relativa all'articolo" & vbCrLf & _
                         "che si doveva generare a partire dall'articolo neutro: '" & strCodConf & "' - " & strDescArticoloConf & " -" & vbCrLf & _
                         "L'operazione di aggiornamento sarà annullata." & vbCr & vbLf
                strLog = strLog & strMsg
                ' This exit does not reach Label14, so a nested level deletes its temporary
                ' instance here.
                If nLivello > 0 Then
                    'cancellazione dati temporanei
                    strBrowse = "DELETE FROM ttcompcax WHERE instid = " & nTTCompcax_InstId
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                End If
                Return False
            End If
            bArtModificato = False
            ' The old code is kept only at level 0, only for an existing configuration, and only
            ' when both bMantieniCodart and bMantieniYes are set. In that case no numerator is
            ' consumed, and the existing article's records are overwritten or deleted and
            ' rewritten instead of inserted.
            If bMantieniCodart And Not bNuovaConf And nLivello = 0 Then
                If bMantieniYes Then
                    bArtModificato = True
                    strCodart = strCodartOld
                End If
            End If
            '
            If Not bArtModificato Then
                'recupero l'ultimo numeratore
                nIndiceNum = Me.LegNuma(strDitta, "AA", UCase(strCodConf), 0, True, dbConn)
                'lo aggiorno
                nIndiceNum = Me.AggNuma(strDitta, "AA", UCase(strCodConf), 0, nIndiceNum, True, False, strStringaSql, dbConn)
                'con questo numero creo il codice dell'articolo
                strNumeratore = "".PadLeft(nLenghtCombin, "0"c) & nIndiceNum
                ' The numerator comes from LegNuma and AggNuma, called with series AA and the
                ' upper-cased neutral code. It is padded on the left with nLenghtCombin zeros and
                ' only its last nLenghtCombin characters are kept. Example: with nLenghtCombin 5,
                ' the value 42 becomes 0000042 and then 00042. With 123456 the padded text is
                ' 00000123456 and the suffix is 23456.
                strCodnomc = strNumeratore.Substring(strNumeratore.Length - nLenghtCombin)
                ' strCodart is cleared so that, without a code script, the code comes only from
                ' the suffix rules below. If those add nothing, the blank-code check stops
                ' generation.
                strCodart = ""
                '
                If nFormGenCod > 0 Then
                    'carico il programma
                    If Not LeggiConfproc(strDitta, nFormGenCod, dbRsArtico, dbConn) Then Return False
                    ' With no procedure row for nFormGenCod, oRet stays "", the stem is empty, and
                    ' only the suffix rules can still give a code.
                    oRet = ""
                    If dbRsArtico.Rows.Count > 0 Then
                        ' Without an instance code, the script works on the caller's instance
                        ' lInstidTTCompcax with engine 1. With an instance code it works on this
                        ' level's instance with engine 2, which ScriptStart prepares each time.
                        ' The description and position scripts below use the same dispatch.
                        If strIstanza = "" Then
                            ' pr_scriptnet S means the text is compiled by CreaAssemblyScript, and
                            ' the method named pr_nome is invoked through reflection with no
                            ' arguments. If no such method exists, the procedure is logged and
                            ' generation stops.
                            If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                ' A False result from CreaAssemblyScript ends this routine at
                                ' once, and nothing is added to strLog here for it. The .NET form
                                ' receives strDesArticolo, while the Script Control form below
                                ' receives strDescArticoloConf. At this stage the two still hold
                                ' the same neutral text.
                                If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, nFormGenCod, NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, lInstidTTCompcax, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", 0, "", 0, 0, "", 0, 0) Then Return False
                                Dim metodoFormula As System.Reflection.MethodInfo
                                ' GetMethod finds a public method by the stored name and matches
                                ' case exactly. An overloaded name makes it throw, which ends in
                                ' the Catch block. Invoke with Nothing passes no arguments.
                                metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                If Not metodoFormula Is Nothing Then
                                    oRet = metodoFormula.Invoke(oMsScriptNetCp, Nothing)
                                Else
                                    ' A missing method is reported only in strLog. strMsg keeps
                                    ' whatever it held before, so the caller's message does not
                                    ' mention this failure.
                                    strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                             "Procedura N° " & nFormGenCod & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                             "Si consiglia di verificare il NOME."
                                    Return False
                                End If
                            Else
                                ' Script Control text runs only when IsWin64Bit returns False.
                                ' Otherwise the procedure is logged as needing a .NET version and
                                ' the routine returns False.
                                If IsWin64Bit() = False Then
                                    ' pr_tipo X skips the environment variables; the predefined
                                    ' variables are always loaded. At level 0 the environment gets
                                    ' strCodCassa, and nested levels pass an empty code.
                                    If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                        ' IIf evaluates both branches and returns Object, hence
                                        ' the NTSCStr wrapped around it.
                                        RiempiVariabiliAmbiente(1, oMsScriptCp, dbConn, lInstidTTCompcax, strDitta, NTSCStr(IIf(nLivello = 0, strCodCassa, "")), 0, "", 0, "", 0, 0)
                                    End If
                                    ' The predefined variables already include the suffix
                                    ' strCodnomc, so the code script runs after the numerator has
                                    ' been consumed and can read it.
                                    RiempiVariabiliPredefinite(1, oMsScriptCp, lInstidTTCompcax, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", 0, "", 0, 0, "", 0, 0)
                                    'LANCIO LO SCRIPT PASSANDOLE LE VARIABILI AMBIENTE
                                    Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                        ' pr_tipo E evaluates the text as an expression. Any other
                                        ' type adds the text as code and runs the procedure named
                                        ' pr_nome.
                                        Case "E"
                                            ' In the expression form the stored text itself is
                                            ' evaluated and its value lands in oRet. The procedure
                                            ' name only labels error messages.
                                            If Not MsScriptCP_Eval(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & nFormGenCod & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp, oRet) Then Return False
                                        Case Else
                                            ' Engine 1 is never restarted in this routine, unlike
                                            ' engine 2, so each AddCode call here loads into the
                                            ' same engine used by all earlier engine-1 scripts.
                                            ' Run then calls the procedure named pr_nome.
                                            If Not MsScriptCP_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & nFormGenCod & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp) Then Return False
                                            If Not MsScriptCP_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & nFormGenCod & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp, oRet) Then Return False
                                    End Select
                                Else
                                    ' On a 64-bit process only the .NET form of a procedure can
                                    ' run. This exit, like the missing-method one, writes only to
                                    ' strLog.
                                    strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                             "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                             "Procedura N° " & nFormGenCod & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                             "oppure reinstallare Business NET nella versione 32 bit."
                                    Return False
                                End If
                            End If
                        Else
                            ' This branch gives the .NET script and engine 2 this level's own
                            ' instance nTTCompcax_InstId instead of the caller's.
                            If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, nFormGenCod, NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, nTTCompcax_InstId, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", 0, "", 0, 0, "", 0, 0) Then Return False
                                Dim metodoFormula As System.Reflection.MethodInfo
                                metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                If Not metodoFormula Is Nothing Then
                                    oRet = metodoFormula.Invoke(oMsScriptNetCp, Nothing)
                                Else
                                    strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                             "Procedura N° " & nFormGenCod & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                             "Si consiglia di verificare il NOME."
                                    Return False
                                End If
                            Else
                                If IsWin64Bit() = False Then
                                    ScriptStart(2, strDitta, nHandle, oMsScriptCp2)
                                    If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                        ' Engine 2's environment receives strIstanza where engine
                                        ' 1 receives strCodCassa.
                                        RiempiVariabiliAmbiente(2, oMsScriptCp2, dbConn, nTTCompcax_InstId, strDitta, strIstanza, 0, "", 0, "", 0, 0)
                                    End If
                                    RiempiVariabiliPredefinite(2, oMsScriptCp2, nTTCompcax_InstId, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", 0, "", 0, 0, "", 0, 0)
                                    Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                        Case "E"
                                            ' Eval here runs on engine 2, a different object from
                                            ' engine 1, freshly prepared by ScriptStart just
                                            ' above.
                                            If Not MsScriptCP2_Eval(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & nFormGenCod & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp2, oRet) Then Return False
                                        Case Else
                                            If Not MsScriptCP2_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & nFormGenCod & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp2) Then Return False
                                            If Not MsScriptCP2_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & nFormGenCod & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp2, oRet) Then Return False
                                    End Select
                                Else
                                    strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                             "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                             "Procedura N° " & nFormGenCod & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                             "oppure reinstallare Business NET nella versione 32 bit."
                                    Return False
                                End If
                            End If
                        End If
                    End If
                    ' The script result, converted to text, is the code stem. With no procedure
                    ' row, oRet stays empty and so does the stem.
                    strCodart = NTSCStr(oRet)
                End If
                ' strGestSer A always appends the numbered suffix, and Y appends it only in a
                ' special configuration. Example: stem AB- with suffix 00042 gives AB-00042.
                Select Case strGestSer
                    Case "A"
                        strCodart = strCodart & strCodnomc
                    Case "Y"
                        If bSpeciale Then strCodart = strCodart & strCodnomc
                End Select
                ' A blank code stops generation. A nested level also drops its temporary instance
                ' here.
                If Trim(strCodart) = "" Then
                    strMsg = "ATTENZIONE" & vbCrLf & _
                             "Non è stato possibile determinare un codice per l'articolo che si doveva generare " & vbCrLf & _
                             "a partire dall'articolo neutro: '" & strCodConf & "' - " & strDescArticoloConf & " -" & vbCrLf & _
                             "L'operazione di aggiornamento sarà annullata." & vbCrLf
                    strLog = strLog & strMsg
                    If nLivello > 0 Then
                        'cancellazione dati temporanei
                        strBrowse = "DELETE FROM ttcompcax WHERE instid = " & nTTCompcax_InstId
                        nRecordAff = Execute(strBrowse, 0, dbConn)
                    End If
                    Return False
                End If
            End If

            ''''''''NUOVA GESTIONE DESCRIZIONE ESTESA''''''''''

            If nFormGenDes > 0 Then
                'carico il programma
                If Not LeggiConfproc(strDitta, nFormGenDes, dbRsArtico, dbConn) Then Return False
                ' The description script uses the same dispatch as the code script. It runs even
                ' when the old code is kept, so a kept article still gets a fresh description.
                oRet = ""
                If dbRsArtico.Rows.Count > 0 Then

                    If strIstanza = "" Then
                        If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                            ' At this stage strDesArticolo still holds the neutral description, so
                            ' the .NET description script sees the same text that Script Control
                            ' receives as strDescArticoloConf.
                            If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, nFormGenDes, NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, lInstidTTCompcax, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", 0, "", 0, 0, "", 0, 0) Then Return False
                            Dim metodoFormula As System.Reflection.MethodInfo
                            metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                            If Not metodoFormula Is Nothing Then
                                oRet = metodoFormula.Invoke(oMsScriptNetCp, Nothing)
                            Else
                                strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                         "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                         "Si consiglia di verificare il NOME."
                                Return False
                            End If

                        Else
                            If IsWin64Bit() = False Then
                                If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                    RiempiVariabiliAmbiente(1, oMsScriptCp, dbConn, lInstidTTCompcax, strDitta, NTSCStr(IIf(nLivello = 0, strCodCassa, "")), 0, "", 0, "", 0, 0)
                                End If
                                RiempiVariabiliPredefinite(1, oMsScriptCp, lInstidTTCompcax, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", 0, "", 0, 0, "", 0, 0)
                                'LANCIO LO SCRIPT PASSANDOLE LE VARIABILI AMBIENTE
                                Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                    Case "E"
                                        If Not MsScriptCP_Eval(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp, oRet) Then Return False
                                    Case Else
                                        If Not MsScriptCP_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp) Then Return False
                                        If Not MsScriptCP_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp, oRet) Then Return False
                                End Select
                            Else
                                strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                         "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                         "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                         "oppure reinstallare Business NET nella versione 32 bit."
                                Return False
                            End If
                        End If

                    Else
                        If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                            If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, nFormGenDes, NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, nTTCompcax_InstId, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", 0, "", 0, 0, "", 0, 0) Then Return False
                            Dim metodoFormula As System.Reflection.MethodInfo
                            metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                            If Not metodoFormula Is Nothing Then
                                oRet = metodoFormula.Invoke(oMsScriptNetCp, Nothing)
                            Else
                                strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                         "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                         "Si consiglia di verificare il NOME."
                                Return False
                            End If
                        Else
                            If IsWin64Bit() = False Then
                                ScriptStart(2, strDitta, nHandle, oMsScriptCp2)
                                If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                    RiempiVariabiliAmbiente(2, oMsScriptCp2, dbConn, nTTCompcax_InstId, strDitta, strIstanza, 0, "", 0, "", 0, 0)
                                End If
                                RiempiVariabiliPredefinite(2, oMsScriptCp2, nTTCompcax_InstId, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", 0, "", 0, 0, "", 0, 0)
                                Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                    Case "E"
                                        If Not MsScriptCP2_Eval(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp2, oRet) Then Return False
                                    Case Else
                                        If Not MsScriptCP2_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp2) Then Return False
                                        If Not MsScriptCP2_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp2, oRet) Then Return False
                                End Select
                            Else
                                strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                         "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                         "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                         "oppure reinstallare Business NET nella versione 32 bit."
                                Return False
                            End If
                        End If
                    End If
                End If
                ' An empty description becomes one space, so ar_descr is never written empty.
                If NTSCStr(oRet) = "" Then oRet = " "
                ' From here on strDesArticolo is the generated description. It is split into the
                ' article fields, shown in messages and passed to the later .NET scripts.
                strDesArticolo = NTSCStr(oRet)
            End If

            ' For each managed language the description script runs again, receiving the language
            ' code and that language's neutral description from strArLingue, and its result
            ' replaces the slot. Without a description script the neutral texts are kept
            ' unchanged.
            For nRet = LBound(strLingueGestite) To UBound(strLingueGestite)
                If Not strLingueGestite(nRet) = "" Then
                    If nFormGenDes > 0 Then
                        ' The procedure row is read again for each language. In engine 2,
                        ' ScriptStart prepares a fresh engine on every pass.
                        If Not LeggiConfproc(strDitta, nFormGenDes, dbRsArtico, dbConn) Then Return False
                        oRet = ""
                        If dbRsArtico.Rows.Count > 0 Then
                            If strIstanza = "" Then
                                If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                    ' The language pass fills two arguments that the main pass
                                    ' leaves at 0 and "": the language code and strArLingue(nRet).
                                    ' At this point that slot still holds the neutral text in that
                                    ' language.
                                    If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, nFormGenDes, NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, lInstidTTCompcax, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", NTSCInt(strLingueGestite(nRet)), strArLingue(nRet), 0, 0, "", 0, 0) Then Return False
                                    Dim metodoFormula As System.Reflection.MethodInfo
                                    metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                    If Not metodoFormula Is Nothing Then
                                        oRet = metodoFormula.Invoke(oMsScriptNetCp, Nothing)
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                                 "Si consiglia di verificare il NOME."
                                        Return False
                                    End If
                                Else
                                    If IsWin64Bit() = False Then
                                        If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                            ' Engine 1's environment also receives the language
                                            ' code, as the last argument.
                                            RiempiVariabiliAmbiente(1, oMsScriptCp, dbConn, lInstidTTCompcax, strDitta, NTSCStr(IIf(nLivello = 0, strCodCassa, "")), 0, "", 0, "", 0, NTSCInt(strLingueGestite(nRet)))
                                        End If
                                        RiempiVariabiliPredefinite(1, oMsScriptCp, lInstidTTCompcax, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", NTSCInt(strLingueGestite(nRet)), strArLingue(nRet), 0, 0, "", 0, 0)
                                        'LANCIO LO SCRIPT PASSANDOLE LE VARIABILI AMBIENTE
                                        Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                            Case "E"
                                                If Not MsScriptCP_Eval(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp, oRet) Then Return False
                                            Case Else
                                                If Not MsScriptCP_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp) Then Return False
                                                If Not MsScriptCP_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp, oRet) Then Return False
                                        End Select
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                                 "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                                 "oppure reinstallare Business NET nella versione 32 bit."
                                        Return False
                                    End If
                                End If
                            Else
                                If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                    ' The engine-2 and .NET language passes use this level's
                                    ' instance, matching the dispatch of the main description
                                    ' pass.
                                    If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, nFormGenDes, NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, nTTCompcax_InstId, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", NTSCInt(strLingueGestite(nRet)), strArLingue(nRet), 0, 0, "", 0, 0) Then Return False
                                    Dim metodoFormula As System.Reflection.MethodInfo
                                    metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                    If Not metodoFormula Is Nothing Then
                                        oRet = metodoFormula.Invoke(oMsScriptNetCp, Nothing)
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                                 "Si consiglia di verificare il NOME."
                                        Return False
                                    End If
                                Else
                                    If IsWin64Bit() = False Then
                                        ScriptStart(2, strDitta, nHandle, oMsScriptCp2)
                                        If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                            RiempiVariabiliAmbiente(2, oMsScriptCp2, dbConn, nTTCompcax_InstId, strDitta, strIstanza, 0, "", 0, "", 0, NTSCInt(strLingueGestite(nRet)))
                                        End If
                                        RiempiVariabiliPredefinite(2, oMsScriptCp2, nTTCompcax_InstId, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", NTSCInt(strLingueGestite(nRet)), strArLingue(nRet), 0, 0, "", 0, 0)
                                        Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                            Case "E"
                                                If Not MsScriptCP2_Eval(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp2, oRet) Then Return False
                                            Case Else
                                                If Not MsScriptCP2_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp2) Then Return False
                                                If Not MsScriptCP2_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp2, oRet) Then Return False
                                        End Select
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                                 "Procedura N° " & nFormGenDes & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                                 "oppure reinstallare Business NET nella versione 32 bit."
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                        ' An empty script result leaves the slot empty, and then no artval row is
                        ' written for that language.
                        strArLingue(nRet) = NTSCStr(oRet)
                    End If
                End If
            Next nRet

            '''''''''''FINE NUOVA MODALITA DESCRIZIONE ESTESA'''''''''''''
            '
            'controlla l'articolo da inserire se è già stato generato
            If Not bArtModificato Then
                ' Only a newly numbered code is checked for clashes; a kept code is expected to
                ' exist.
                bRiutilizzato = False
                If Not LeggiArtico(strDitta, strCodart, dbRsArtico, dbConn) Then Return False
                If dbRsArtico.Rows.Count > 0 Then
                    ' An article that already has the new code may be taken over only at a nested
                    ' level, only with bRiutilizza set, and only when its ar_gesvar is not J.
                    ' Articles written by this routine get J (see the artico insert and Label7),
                    ' so a clash with an earlier generated article always stops generation.
                    If (NTSCStr(dbRsArtico.Rows(0).Item("ar_gesvar")) <> "J") And (nLivello > 0) And bRiutilizza Then
                        bRiutilizzato = True
                    Else
                        strMsg = "ATTENZIONE" & vbCrLf & _
                                 "E' impossibile creare l'articolo: '" & strCodart & "' - " & strDesArticolo & " - " & vbCrLf & _
                                 "(che si è generato dall'articolo neutro: '" & strCodConf & "' - " & strDescArticoloConf & " - )," & vbCrLf & _
                                 "in quanto già esistente." & vbCrLf & _
                                 "L'operazione di aggiornamento sarà annullata." & vbCrLf
                        strLog = strLog & strMsg
                        ' This error exit returns before Label14, so it deletes a nested level's
                        ' instance itself.
                        If nLivello > 0 Then
                            'cancellazione dati temporanei
                            strBrowse = "DELETE FROM ttcompcax WHERE instid = " & nTTCompcax_InstId
                            nRecordAff = Execute(strBrowse, 0, dbConn)
                        End If
                        Return False
                    End If
                End If
            End If
            '
Label4:
            ' This sets the option type copied to the new article. At level 0, Q becomes O; below
            ' level 0, Q becomes blank. B becomes blank at every level and sets bSostituito, which
            ' keeps the article and its configuration but skips the bill and routing. Other values
            ' are copied unchanged.
            bSostituito = False
            ' Label4 is reached both by normal flow and by the update-mode jump. In update mode
            ' the same mapping still decides whether bSostituito ends the routine early.
            If nLivello = 0 Then
                Select Case strTipoOpz
                    Case "Q"
                        strTipoOpz = "O"
                    Case "B"
                        bSostituito = True
                        strTipoOpz = " "
                End Select
            Else
                ' Example: a component of type Q becomes a new article with a blank option type.
                ' If that code later appears as a component in a bill walked by this routine, it
                ' is copied rather than configured.
                Select Case strTipoOpz
                    Case "Q"
                        strTipoOpz = " "
                    Case "B"
                        bSostituito = True
                        strTipoOpz = " "
                End Select
            End If
            '
            If bAggiorna Then
                ' In update mode an article of type B has no bill or routing to refresh, so
                ' everything up to Label14 is skipped.
                If bSostituito Then GoTo Label14
            Else
                '
                'costruisco descrizione e descrizione estesa dell'articolo
                If Not bSpezzaDescr Then
                    ' Without bSpezzaDescr the text fills three fields: the first 40 characters go
                    ' to ar_descr, the next 40 to ar_desint, and the rest to the note, breaking at
                    ' word boundaries where possible.
                    strDesart = ""
                    strDesint = ""
                    strNoteart = ""
                    ' An empty description leaves all three parts empty, and ar_descr is then
                    ' written as one space.
                    If Len(strDesArticolo) > 0 Then
                        strDesart = Left(strDesArticolo, 40)
                        If Len(strDesArticolo) > 40 Then
                            ' Mid at 41 with length 1 gives the character just past the cut. A
                            ' space there means the cut already falls between two words.
                            strFindSpace = Mid(strDesArticolo, 41, 1)
                            strToRight = ""
                            If strFindSpace <> " " Then
                                ' When character 41 is not a space, the cut moves back to the last
                                ' space within the first 40 characters, and the broken word moves
                                ' to the next field. Example: a word in columns 36 to 41 gives
                                ' nPos 6, so ar_descr keeps 34 characters and the next field
                                ' starts with the whole word. With no space in the first 40
                                ' characters the cut stays at 40, and the text past it still goes
                                ' to the next field.
                                nPos = InStr(1, StrReverse(strDesart), " ")
                                If nPos > 0 Then
                                    ' Right takes the last nPos characters, which begin with the
                                    ' space. Trim drops it, and Left keeps the text before that
                                    ' space.
                                    strToRight = Trim(Right(strDesart, nPos))
                                    strDesart = Left(strDesart, Len(strDesart) - nPos)
                                Else
                                    ' Non gestire altrimenti eliminiamo parte di descrizione
                                End If
                            End If
                            ' Example: in a 95-character text whose character 41 is a space,
                            ' ar_descr keeps 40 characters. strRestoDesart is then the 55
                            ' characters from position 41 on, beginning with that space.
                            strRestoDesart = strToRight & Mid(strDesArticolo, 41)
                            strDesint = Left(strRestoDesart, 40)
                        End If
                        ' The same word-boundary rule applies between ar_desint and the note.
                        If Len(strRestoDesart) > 40 Then
                            strFindSpace = Mid(strRestoDesart, 41, 1)
                            strToRight = ""
                            If strFindSpace <> " " Then
                                nPos = InStr(1, StrReverse(strDesint), " ")
                                If nPos > 0 Then
                                    strToRight = Trim(Right(strDesint, nPos))
                                    strDesint = Left(strDesint, Len(strDesint) - nPos)
                                Else
                                    ' Non gestire altrimenti eliminiamo parte di descrizione
                                End If
                            End If
                            strNoteart = strToRight & Mid(strRestoDesart, 41)
                        End If
                    End If
                    ' ar_descr keeps any leading spaces; ar_desint and the note are trimmed on
                    ' both sides. An empty ar_descr is written as one space.
                    strDesart = RTrim(strDesart)
                    strDesint = Trim(strDesint)
                    strNoteart = Trim(strNoteart)
                    If strDesart = "" Then
                        strDesart = " "
                    End If
                Else
                    ' With bSpezzaDescr, ar_desint stays empty and everything after the first 40
                    ' characters goes to the note.
                    strDesart = ""
                    strDesint = ""
                    strNoteart = ""
                    If Len(strDesArticolo) > 0 Then
                        strDesart = Left(strDesArticolo, 40)
                        If Len(strDesArticolo) > 40 Then
                            strFindSpace = Mid(strDesArticolo, 41, 1)
                            strToRight = ""
                            If strFindSpace <> " " Then
                                nPos = InStr(1, StrReverse(strDesart), " ")
                                If nPos > 0 Then
                                    strToRight = Trim(Right(strDesart, nPos))
                                    strDesart = Left(strDesart, Len(strDesart) - nPos)
                                Else
                                    ' Non gestire altrimenti eliminiamo parte di descrizione
                                End If
                            End If
                            ' Example: with bSpezzaDescr, a 70-character text whose character 41
                            ' is a space gives 40 characters in ar_descr. The remaining 30 go to
                            ' the note, trimmed to 29 once the leading space is dropped.
                            strNoteart = strToRight & Mid(strDesArticolo, 41)
                        End If
                    End If
                    strDesart = RTrim(strDesart)
                    strDesint = Trim(strDesint)
                    strNoteart = Trim(strNoteart)
                    If strDesart = "" Then
                        strDesart = " "
                    End If
                End If
                '
                If Not bArtModificato Then
                    ' An existing non-configured article taken over at a nested level gets no new
                    ' article, phase, warehouse or language rows. Label7 marks it and logs it
                    ' instead.
                    If bRiutilizzato Then GoTo Label7
                    ' Copies the neutral article row under the new code. Descriptions, note,
                    ' option type, update time and operator are replaced, and ar_gesvar is set to
                    ' J. The list is positional against strCampiArtico, so both must change
                    ' together.
                    strBrowse = " INSERT INTO artico (" & strCampiArtico & ")" & _
                                " SELECT codditt, " & CStrSQL(strCodart) & ", ar_codalt, " & CStrSQL(strDesart) & ", " & CStrSQL(strDesint) & _
                                " , ar_tipo, ar_unmis, ar_unmis2" & _
                                " , ar_conver, ar_confez2, ar_qtacon2, ar_forn, ar_forn2, ar_codiva, ar_gruppo" & _
                                " , ar_sotgru, ar_controp, ar_catlifo, ar_claprov, ar_clascon, ar_ubicaz, ar_scomin" & _
                                " , ar_scomax, ar_minord, ar_ggrior, ar_sostit, ar_controa, ar_reparto, ar_stalist" & _
                                " , " & CDataOraSQL(Now) & _
                                ", ar_contriva, ar_oragg, ar_datins, ar_orins, ar_tipprom, ar_famprod" & _
                                " , ar_numecr, ar_areacm3, ar_codvuo, ar_flricmar, ar_codpdon, ar_ricar1, ar_ricar2" & _
                                " , ar_garacq, ar_garven, 'J', ar_prevar, ar_prorig, ar_percvst, ar_codnomc" & _
                                " , ar_pesolor, ar_pesonet, ar_paeorig, ar_livmindb, Null, ar_stainv, ar_stasche" & _
                                " , ar_geslotti, ar_inesaur, " & CStrSQL(strNoteart) & _
                                ", " & CStrSQL(strTipoOpz) & _
                                " , ar_polriord, ar_gescomm, ar_fpfence" & _
                                " , ar_rrfence, ar_sostituito, ar_critico, ar_codroot, ar_codvar1, ar_codvar2" & _
                                " , ar_codvar3, ar_formula, ar_nummisure, ar_contros, ar_pesoca, ar_gestmatr" & _
                                " , ar_umdapr, ar_magstock, ar_magprod, ar_magvend, ar_umintra2, ar_codappr" & _
                                " , ar_codmarc, ar_tipokit, ar_perqta, ar_fcorrlt, ar_magnoconf, ar_codtipa" & _
                                " , ar_verdb, ar_blocco, ar_um4, ar_umdapra, ar_umpdapr, ar_umpdapra, " & CStrSQL(oApp.User.Nome) & _
                                " , ar_gif1, ar_gif2, ar_ggant, ar_ggpost, ar_gescon, ar_flmod, ar_codimba" & _
                                " , ar_misura1, ar_misura2, ar_misura3, ar_gesubic, ar_gesfasi, ar_ultfase" & _
                                " , ar_volume, ar_makebuy, ar_sublotto, ar_maxlotto, ar_ggragg, ar_ripriord" & _
                                " , ar_perragg, 'N', ar_tipitemcp3, ar_codtagl, ar_anno, ar_codstag, ar_cartric, ar_cartcanas" & _
                                ", ar_cartcanol, ar_scosic, ar_ubicst, ar_ubicpr, ar_ubicri, ar_ubicus, ar_staeti, ar_codgrlo" & _
                                ", ar_indrot, ar_scominpk, ar_converp, ar_staetip, ar_coddica, ar_coddicv, ar_codtcdc" & _
                                ", ar_codcla1, ar_codcla2, ar_codcla3, ar_codcla4, ar_codtlox, ar_tipscarlotx, ar_flgift, ar_codcla5" & _
                                ", ar_consmrp" & _
                                " FROM artico" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND ar_codart = " & CStrSQL(strCodConf)
                    ' The SELECT copies the neutral article row that the opening lookup found,
                    ' with the new code in place of the neutral one.
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                End If
                ' A kept code has its descriptions and note overwritten. Its artfasi, artmaga,
                ' artcona and artval rows are then deleted and copied again from the neutral
                ' article.
                If bArtModificato Then
                    'aggiorno l'articolo
                    strBrowse = " UPDATE artico " & _
                                " SET ar_descr = " & CStrSQL(strDesart) & _
                                " , ar_desint = " & CStrSQL(strDesint) & "" & _
                                " , ar_note = " & CStrSQL(strNoteart) & "" & _
                                " , ar_ultagg = " & CDataOraSQL(Now) & _
                                " , ar_opnome = " & CStrSQL(oApp.User.Nome) & "" & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND ar_codart = " & CStrSQL(strCodart)
                    ' A kept code keeps every other artico field, including its option type and
                    ' ar_gesvar, because only the descriptions, note, update time and operator are
                    ' set.
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                End If
                '
                If strGesFasi = "S" Then
                    ' Phases are copied only when the neutral article manages them, and a kept
                    ' code loses its old phases first.
                    If bArtModificato Then
                        strBrowse = " DELETE FROM artfasi " & _
                                    " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND af_codart = " & CStrSQL(strCodart)
                        nRecordAff = Execute(strBrowse, 0, dbConn)
                    End If
                    ' Phase rows are copied with the current time and operator. Every other listed
                    ' field comes from the neutral article's phases.
                    strBrowse = " INSERT INTO artfasi (" & strCampiArtfasi & ") " & _
                                " SELECT codditt, " & CStrSQL(strCodart) & _
                                ", af_fase, af_descr, " & _
                                " af_codlavo, " & CDataOraSQL(Now) & ", " & CStrSQL(oApp.User.Nome) & _
                                ", af_livmindb, af_rrfence, af_fcorrlt, " & _
                                " af_makebuy, af_coddica, af_coddicv, af_codtcdc " & _
                                " FROM artfasi " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND af_codart = " & CStrSQL(strCodConf)
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                End If
                If bArtModificato Then
                    strBrowse = " DELETE FROM artmaga " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND am_codart = " & CStrSQL(strCodart)
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                End If
                ' Warehouse rows are copied for every code, kept or new, with the current time and
                ' operator.
                strBrowse = " INSERT INTO artmaga (" & strCampiArtmaga & ")" & _
                            " SELECT codditt, " & CStrSQL(strCodart) & _
                            ", am_codmaga, am_ubicaz, am_scomin, " & _
                            " am_scomax, am_minord, am_polriord, " & CDataOraSQL(Now) & _
                            ", " & CStrSQL(oApp.User.Nome) & ", am_sublotto, am_maxlotto, " & _
                            " am_ggragg, am_perragg, am_scosic, am_fase, am_ubicst, am_ubicpr, am_ubicri, am_ubicus, " & _
                            " am_indrot, am_scominpk " & _
                            " FROM artmaga " & _
                            " WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND am_codart = " & CStrSQL(strCodConf)
                nRecordAff = Execute(strBrowse, 0, dbConn)
                If bArtModificato Then
                    strBrowse = " DELETE FROM artcona " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND ak_codart = " & CStrSQL(strCodart)
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                End If
                ' Link rows are copied unchanged apart from the article code.
                strBrowse = " INSERT INTO artcona (" & strCampiArtcona & ")" & _
                            " SELECT codditt, " & CStrSQL(strCodart) & ", ak_riga, ak_codfigli, ak_ump, ak_quant, ak_desfigli " & _
                            " FROM artcona " & _
                            " WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND ak_codart = " & CStrSQL(strCodConf)
                nRecordAff = Execute(strBrowse, 0, dbConn)
                If bArtModificato Then
                    strBrowse = " DELETE FROM artval " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND ax_codart = " & CStrSQL(strCodart)
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                End If
                ' Writes one artval row per managed language, split like the main description. A
                ' language whose three parts are all blank gets no row.
                For nRet = LBound(strLingueGestite) To UBound(strLingueGestite)
                    ' Blank entries in strLingueGestite are skipped here, matching the empty slots
                    ' left for them in strArLingue.
                    If Not strLingueGestite(nRet) = "" Then
                        If Not bSpezzaDescr Then
                            strDesart = ""
                            strDesint = ""
                            strNoteart = ""
                            strRestoDesart = ""
                            If Len(strArLingue(nRet)) > 0 Then
                                strDesart = Left(strArLingue(nRet), 40)
                                If Len(strArLingue(nRet)) > 40 Then
                                    strFindSpace = Mid(strArLingue(nRet), 41, 1)
                                    strToRight = ""
                                    If strFindSpace <> " " Then
                                        nPos = InStr(1, StrReverse(strDesart), " ")
                                        If nPos > 0 Then
                                            strToRight = Trim(Right(strDesart, nPos))
                                            strDesart = Left(strDesart, Len(strDesart) - nPos)
                                        Else
                                            ' Non gestire altrimenti eliminiamo parte di descrizione
                                        End If
                                    End If
                                    strRestoDesart = strToRight & Mid(strArLingue(nRet), 41)
                                    strDesint = Left(strRestoDesart, 40)
                                End If
                                If Len(strRestoDesart) > 40 Then
                                    strFindSpace = Mid(strRestoDesart, 41, 1)
                                    strToRight = ""
                                    If strFindSpace <> " " Then
                                        nPos = InStr(1, StrReverse(strDesint), " ")
                                        If nPos > 0 Then
                                            strToRight = Trim(Right(strDesint, nPos))
                                            strDesint = Left(strDesint, Len(strDesint) - nPos)
                                        Else
                                            ' Non gestire altrimenti eliminiamo parte di descrizione
                                        End If
                                    End If
                                    strNoteart = strToRight & Mid(strRestoDesart, 41)
                                End If
                            End If
                            ' Unlike ar_descr, an empty part here is not replaced by a space. The
                            ' blank test below decides whether a row is written.
                            strDesart = RTrim(strDesart)
                            strDesint = Trim(strDesint)
                            strNoteart = Trim(strNoteart)
                        Else
                            strDesart = ""
                            strDesint = ""
                            strNoteart = ""
                            If Len(strArLingue(nRet)) > 0 Then
                                strDesart = Left(strArLingue(nRet), 40)
                                If Len(strArLingue(nRet)) > 40 Then
                                    strFindSpace = Mid(strArLingue(nRet), 41, 1)
                                    strToRight = ""
                                    If strFindSpace <> " " Then
                                        nPos = InStr(1, StrReverse(strDesart), " ")
                                        If nPos > 0 Then
                                            strToRight = Trim(Right(strDesart, nPos))
                                            strDesart = Left(strDesart, Len(strDesart) - nPos)
                                        Else
                                            ' Non gestire altrimenti eliminiamo parte di descrizione
                                        End If
                                    End If
                                    strNoteart = strToRight & Mid(strArLingue(nRet), 41)
                                End If
                            End If
                            strDesart = RTrim(strDesart)
                            strDesint = Trim(strDesint)
                            strNoteart = Trim(strNoteart)
                        End If
                        ' Example: a language whose description script returned "" leaves all
                        ' three parts empty. No artval row is written, so the article has no text
                        ' in that language.
                        If Trim(strDesart) <> "" Or Trim(strDesint) <> "" Or Trim(strNoteart) <> "" Then
                            'aggiungo la descrizione estesa
                            strBrowse = " INSERT INTO artval (" & strCampiArtval & ")" & _
                                        " VALUES (" & CStrSQL(strDitta) & ", " & CStrSQL(strCodart) & ", " & _
                                        NTSCInt(strLingueGestite(nRet)) & " , " & _
                                        CStrSQL(strDesart) & ", " & CStrSQL(strDesint) & ", " & _
                                        CDataOraSQL(Now) & " , " & CStrSQL(strNoteart) & ")"
                            nRecordAff = Execute(strBrowse, 0, dbConn)
                        End If
                    End If
                Next nRet

                ' Only the outermost level writes a price. Components are generated without a
                ' price of their own.
                If nLivello = 0 Then
                    ' This is the same price sum as in the reuse branch, now over the instance
                    ' whose choices produced the new article.
                    strBrowse = " SELECT sum(cca_prezzo) As PrezzoTotale " & _
                                " FROM ttcompcax " & _
                                " WHERE instid = " & nTTCompcax_InstId & _
                                " And cca_selez = 'S'"
                    dbRsArtico = OpenRecordset(strBrowse, 0, dbConn)
                    If dbRsArtico.Rows.Count > 0 Then
                        dPrezzoConTot = NTSCDec(dbRsArtico.Rows(0)("PrezzoTotale"))
                    Else
                        dPrezzoConTot = 0
                    End If

                    dPrezzoConfTotale = dPrezzoConTot * dQta
                    '
                    If dPrezzoConTot > 0 Then
                        Dim strTipolist As String
                        Dim nListinoDest As Integer
                        'scrivo prezzo
                        If lCliente > 0 Then
                            nListinoDest = 0
                            strTipolist = "C"
                        Else
                            nListinoDest = nListino
                            strTipolist = " "
                        End If
                        Dim nFaseConfProduzione As Integer
                        If strGesFasi = "S" Then
                            nFaseConfProduzione = nUltFase
                        Else
                            nFaseConfProduzione = 0
                        End If
                        ScriviPrezzo(strDitta, strCodart, nFaseConfProduzione, 0, strTipolist, nListinoDest, lCliente, nValuta, strUnmisConfArticoloBase, 0, 0, dtDataValListini, dPrezzoConTot, dtFineVal, 1, 999999999, "", "N", True, "", dbConn)
                    End If
                End If

                ' The position script runs after the article, phase, warehouse, language and price
                ' rows have been written. It is the only script here that receives strCodart. In
                ' its .NET form a False result makes the routine return False without adding
                ' anything to strLog.
                If nFPosizioneCassa > 0 Then
                    'carico il programma
                    If Not LeggiConfproc(strDitta, nFPosizioneCassa, dbRsArtico, dbConn) Then Return False
                    ' oRet starts False, which matters only for the .NET form. The Script Control
                    ' result of this script is not tested afterwards.
                    oRet = False
                    If dbRsArtico.Rows.Count > 0 Then
                        If strIstanza = "" Then
                            If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                ' The .NET position script receives strCodart and the generated
                                ' description strDesArticolo. The Script Control form receives the
                                ' neutral description strDescArticoloConf instead.
                                If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, nFPosizioneCassa, NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, lInstidTTCompcax, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", 0, "", 0, 0, strCodart, 0, 0) Then Return False
                                Dim metodoFormula As System.Reflection.MethodInfo
                                metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                If Not metodoFormula Is Nothing Then
                                    ' CBool of a Nothing result is False, so a method that returns
                                    ' nothing also makes the routine return False. By then the
                                    ' article, phase, warehouse, language and price rows have
                                    ' already been written.
                                    If Not CBool(metodoFormula.Invoke(oMsScriptNetCp, Nothing)) Then Return False
                                Else
                                    strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                             "Procedura N° " & nFPosizioneCassa & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                             "Si consiglia di verificare il NOME."
                                    Return False
                                End If
                            Else
                                If IsWin64Bit() = False Then
                                    If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                        RiempiVariabiliAmbiente(1, oMsScriptCp, dbConn, lInstidTTCompcax, strDitta, NTSCStr(IIf(nLivello = 0, strCodCassa, "")), 0, "", 0, "", 0, 0)
                                    End If
                                    RiempiVariabiliPredefinite(1, oMsScriptCp, lInstidTTCompcax, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", 0, "", 0, 0, strCodart, 0, 0)
                                    'LANCIO LO SCRIPT PASSANDOLE LE VARIABILI AMBIENTE
                                    Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                        ' The E type has no branch body here, so an
                                        ' expression-type position script is not run at all.
                                        Case "E"
                                        Case Else
                                            If Not MsScriptCP_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & nFPosizioneCassa & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp) Then Return False
                                            If Not MsScriptCP_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & nFPosizioneCassa & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp, oRet) Then Return False
                                    End Select
                                Else
                                    strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                             "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                             "Procedura N° " & nFPosizioneCassa & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                             "oppure reinstallare Business NET nella versione 32 bit."
                                    Return False
                                End If
                            End If
                        Else
                            If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, nFPosizioneCassa, NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, nTTCompcax_InstId, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", 0, "", 0, 0, strCodart, 0, 0) Then Return False
                                Dim metodoFormula As System.Reflection.MethodInfo
                                metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                If Not metodoFormula Is Nothing Then
                                    If Not CBool(metodoFormula.Invoke(oMsScriptNetCp, Nothing)) Then Return False
                                Else
                                    strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                             "Procedura N° " & nFPosizioneCassa & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                             "Si consiglia di verificare il NOME."
                                    Return False
                                End If
                            Else
                                If IsWin64Bit() = False Then
                                    ' Engine 2 is prepared again with ScriptStart before this text
                                    ' is loaded, as for the code and description scripts.
                                    ScriptStart(2, strDitta, nHandle, oMsScriptCp2)
                                    If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                        RiempiVariabiliAmbiente(2, oMsScriptCp2, dbConn, nTTCompcax_InstId, strDitta, strIstanza, 0, "", 0, "", 0, 0)
                                    End If
                                    RiempiVariabiliPredefinite(2, oMsScriptCp2, nTTCompcax_InstId, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanza, "", 0, "", 0, 0, strCodart, 0, 0)
                                    Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                        ' As in engine 1, an E-type position script is skipped
                                        ' without being run.
                                        Case "E"
                                        Case Else
                                            If Not MsScriptCP2_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & nFPosizioneCassa & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp2) Then Return False
                                            If Not MsScriptCP2_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & nFPosizioneCassa & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp2, oRet) Then Return False
                                    End Select
                                Else
                                    strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                             "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                             "Procedura N° " & nFPosizioneCassa & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                             "oppure reinstallare Business NET nella versione 32 bit."
                                    Return False
                                End If
                            End If
                        End If
                    End If
                End If
                ' The total price appears only in the level-0 message. When the old code was kept,
                ' the message becomes a reuse notice.
                If nLivello = 0 Then
                    ' At level 0, dPrezzoConfTotale was computed just above, so the message shows
                    ' the new configuration's total.
                    strMsg = "Creato un nuovo Articolo configurato avente" & vbCrLf & _
                             "    codice:        " & strCodart & vbCrLf & _
                             "    descrizione:   " & strDesArticolo & vbCrLf & _
                             "    prezzo totale: " & Format(ArrDbl(dPrezzoConfTotale, TrovaNdec(nValuta)), oApp.FormatPrzUn) & vbCrLf & _
                             "                                                 " & vbCrLf
                Else
                    strMsg = "Creato un nuovo Articolo configurato avente" & vbCrLf & _
                             "    codice:        " & strCodart & vbCrLf & _
                             "    descrizione:   " & strDesArticolo & vbCrLf & _
                             "                                                 " & vbCrLf
                End If
                ' When the old code was kept, this overwrites the creation text before anything is
                ' logged, so only the reuse text reaches strLog.
                If bArtModificato Then
                    strMsg = "Riutilizzato l'Articolo configurato avente" & vbCrLf & _
                             "    codice:        " & strCodart & vbCrLf & _
                             "    descrizione:   " & strDesArticolo & vbCrLf & _
                             "    prezzo totale: " & Format(ArrDbl(dPrezzoConfTotale, TrovaNdec(nValuta)), oApp.FormatPrzUn) & vbCrLf & _
                             "                                                 " & vbCrLf
                End If
                ' strMsg is shared by reference with the component calls made later in the bill
                ' loop. When this call returns, strMsg may therefore hold the message of the last
                ' component created after this point.
                strLog = strLog & strMsg
                ' bRiciclato ends False for a newly created top-level article and True when the
                ' old code was kept.
                If nLivello = 0 Then
                    bRiciclato = False
                End If
                If bArtModificato Then
                    bRiciclato = True
                End If
' An article taken over at a nested level jumps here and skips its creation.
Label7:
                ' Label7 is also reached by normal flow, where bRiutilizzato is False and this
                ' block is skipped.
                If bRiutilizzato Then
                    ' Setting ar_gesvar to J means this article fails the takeover test on any
                    ' later run and cannot be taken over twice.
                    strBrowse = " UPDATE artico " & _
                                " SET ar_gesvar = 'J', ar_ultagg = " & CDataOraSQL(Now) & " , ar_opnome = " & CStrSQL(oApp.User.Nome) & _
                                " WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = " & CStrSQL(strCodart)
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                    strMsg = "Riutilizzato l'Articolo NON configurato avente" & vbCrLf & _
                             "    codice:        " & strCodart & vbCrLf & _
                             "    descrizione:   " & strDesArticolo & vbCrLf & _
                             "                                                 " & vbCrLf
                    strLog = strLog & strMsg
                End If
                Dim strSpeciale As String
                Dim strConfermato As String
                ' strGestSer O always stores N as the special and confirmed flags, whatever
                ' bSpeciale and bConfSpeciale say.
                If strGestSer = "O" Then
                    strSpeciale = "N"
                    strConfermato = "N"
                Else
                    strSpeciale = NTSCStr(IIf(bSpeciale, "S", "N"))
                    strConfermato = NTSCStr(IIf(bConfSpeciale, "S", "N"))
                End If
                '
                'aggiorno o creo la testata di composix dell'articolo generato
                If bArtModificato Then
                    ' A kept code removes its configuration rows and header first, so the inserts
                    ' below leave exactly one header and one set of rows.
                    strBrowse = " DELETE FROM compcax " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND cca_codart = " & CStrSQL(strCodart)
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                    strBrowse = " DELETE FROM composix " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND co_codart = " & CStrSQL(strCodart)
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                End If
                ' The values are positional against strCampiComposix. nIndiceNum is the numerator
                ' consumed for this code and stays 0 when the old code is kept. strCodartPadre
                ' links a component to its parent's generated code.
                strBrowse = " INSERT INTO composix (" & strCampiComposix & ")" & _
                            " VALUES (" & CStrSQL(strDitta) & ", " & CStrSQL(strCodart) & _
                            " , " & CStrSQL(strCodConf) & ", " & CStrSQL(strSpeciale) & " , " & CStrSQL(strStruttura) & ", " & CStrSQL(strDesconf) & "" & _
                            " , " & CDataSQL(dtInizioVal) & " , " & CDataSQL(dtFineVal) & " , " & CStrSQL(strConfermato) & ", " & lCliente & ", " & nListino & _
                            " , " & CDataOraSQL(Now) & ", " & CDblSQL(dQta) & ", " & nValuta & ", " & CDblSQL(dCambio) & _
                            " , " & CStrSQL(strCodartPadre) & ", " & nIndiceNum & ", " & CStrSQL(oApp.User.Nome) & _
                            " , " & CStrSQL(strNote) & ") "
                ' A taken-over article also reaches this insert through Label7, so it gets a
                ' composix header and compcax rows under its code. For a component, the parent
                ' passes lCliente 0, nListino 1, nValuta 0, dQta 1, dCambio 0, strDesconf " " and
                ' strNote "". Its header stores those instead of the order's values.
                nRecordAff = Execute(strBrowse, 0, dbConn)
                '
                'aggiorno le righe della compcax dell'articolo generato
                strBrowse = " INSERT INTO compcax (" & strCampiCompcax & ")" & _
                            " SELECT codditt, cca_riga, " & CStrSQL(strCodart) & ", cca_codconf, " & _
                            " cca_casid, cca_descompcas, cca_prezzo, cca_selez, cca_misura, cca_livello, " & _
                            " cca_posiz, cca_summary, cca_codcas, cca_uidpadre, cca_descase, cca_desridot, " & _
                            " cca_uid0, cca_uid1, cca_uid2, cca_uid3, cca_uid4, cca_uid5, cca_insobbcas, " & _
                            " cca_casobbcas, cca_quotaz, cca_indtesto, cca_indnum, cca_default, cca_mispred, " & _
                            " cca_fvalcas, cca_codinscorr, cca_codcascorr, cca_conssel, cca_consmis, cca_editsel, cca_edittesto, cca_editmis, cca_editprz, " & _
                            " cca_posiz0, cca_posiz1, cca_posiz2, cca_posiz3, cca_posiz4, cca_posiz5, cca_fprezzo " & _
                            " FROM ttcompcax " & _
                            " WHERE instid = " & nTTCompcax_InstId
                ' Every instance row, selected or not, is stored under the generated code.
                nRecordAff = Execute(strBrowse, 0, dbConn)
                ' B articles and taken-over articles stop here and keep whatever bill and routing
                ' they already have.
                If bSostituito Then GoTo Label14
                If bRiutilizzato Then GoTo Label14

                ' A kept code loses its routing, bill rows and bill header so they can be rebuilt
                ' from the neutral article.
                If bArtModificato Then
                    ' With the bill header deleted too, the header insert below finds no header
                    ' for the code and rebuilds it from the neutral one.
                    strBrowse = " DELETE FROM cicli " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & " AND dd_coddb = " & CStrSQL(strCodart)
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                    strBrowse = " DELETE FROM movdis " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & " AND md_coddb = " & CStrSQL(strCodart)
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                    strBrowse = " DELETE FROM distbas " & _
                                " WHERE codditt = " & CStrSQL(strDitta) & " AND db_coddb = " & CStrSQL(strCodart)
                    nRecordAff = Execute(strBrowse, 0, dbConn)
                End If
            End If
            'creazione della Testata
            strBrowse = " INSERT INTO distbas (" & strCampiDistbas & ")" & _
                        " SELECT codditt, " & CStrSQL(strCodart) & ", db_fantasma, db_fascialiv, db_gruppo FROM distbas" & _
                        " WHERE codditt = " & CStrSQL(strDitta) & " AND db_coddb = " & CStrSQL(strCodConf) & _
                        " AND NOT EXISTS ( SELECT db_coddb" & _
                        " FROM distbas " & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND db_coddb = " & CStrSQL(strCodart) & _
                        ")"
            ' NOT EXISTS makes the header insert do nothing when a header already exists, as in
            ' update mode. No header is created when the neutral article has none.
            nRecordAff = Execute(strBrowse, 0, dbConn)
            ' ar_coddb points at the new header only when a header was actually inserted.
            If nRecordAff > 0 Then
                strBrowse = " UPDATE artico " & _
                            " SET ar_coddb = " & CStrSQL(strCodart) & _
                            " , ar_ultagg = " & CDataOraSQL(Now) & _
                            " , ar_opnome = " & CStrSQL(oApp.User.Nome) & _
                            " WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND ar_codart = " & CStrSQL(strCodart)
                nRecordAff = Execute(strBrowse, 0, dbConn)
            End If
            'carico la distinta base dell'articolo neutro
            strIstanzaPadre = strIstanza
            ' strIstanza is overwritten for each component row below, to pass that component its
            ' own instance. The value this level received is kept in strIstanzaPadre, which is
            ' what the row scripts see. Rows are processed in md_riga order.
            strBrowse = " SELECT * FROM movdis " & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND md_coddb = " & CStrSQL(strCodConf) & _
                        " ORDER BY md_riga"
            ' The neutral bill is loaded once before the loop. Rows that component calls write
            ' under other codes during the loop do not change what this loop visits.
            dbRsArtconf = OpenRecordset(strBrowse, 0, dbConn)
            ' A neutral article without bill rows skips this loop, and the routing step below
            ' still runs.
            If dbRsArtconf.Rows.Count > 0 Then
                For nRet = 0 To dbRsArtconf.Rows.Count - 1
                    With dbRsArtconf.Rows(nRet)
                        ' md_fvallegame decides whether this row applies to the configuration. A
                        ' False result skips the row. In update mode it also deletes the generated
                        ' row, but only if that row is flagged md_aggcp2 S.
                        If NTSCInt(.Item("md_fvallegame")) > 0 Then
                            ' Each bill-row script loads its procedure row into dbRsArtico, so
                            ' nothing read from that table survives from one script to the next.
                            If Not LeggiConfproc(strDitta, NTSCInt(.Item("md_fvallegame")), dbRsArtico, dbConn) Then Return False
                            oRet = False
                            If dbRsArtico.Rows.Count > 0 Then
                                If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                    ' Bill-row scripts receive the caller's instance
                                    ' lInstidTTCompcax and strIstanzaPadre even at nested levels,
                                    ' plus the component code and its stored quantities.
                                    If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, NTSCInt(.Item("md_fvallegame")), NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, lInstidTTCompcax, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, NTSCStr(.Item("md_codfigli")), 0, "", NTSCDec(.Item("md_quantump")), NTSCDec(.Item("md_quant")), "", 0, 0) Then Return False
                                    Dim metodoFormula As System.Reflection.MethodInfo
                                    metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                    If Not metodoFormula Is Nothing Then
                                        If Not CBool(metodoFormula.Invoke(oMsScriptNetCp, Nothing)) Then
                                            If bAggiorna Then
                                                ' The delete targets the generated row with the same
                                                ' md_riga. A row flagged md_aggcp2 N stays in the
                                                ' generated bill even though its link now fails.
                                                strBrowse = " DELETE FROM movdis " & _
                                                            " WHERE movdis.codditt = " & CStrSQL(strDitta) & _
                                                            " AND movdis.md_coddb = " & CStrSQL(strCodart) & _
                                                            " AND movdis.md_riga = " & CDblSQL(NTSCDec(.Item("md_riga"))) & _
                                                            " AND movdis.md_aggcp2 = 'S'"
                                                nRecordAff = Execute(strBrowse, 0, dbConn)
                                            End If
                                            GoTo Label9
                                        End If
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("md_fvallegame")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                                 "Si consiglia di verificare il NOME."
                                        Return False
                                    End If
                                Else
                                    If IsWin64Bit() = False Then
                                        If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                            ' In Script Control form, bill-row scripts always use
                                            ' engine 1 with an empty environment code, at every
                                            ' level and whatever strIstanza is.
                                            RiempiVariabiliAmbiente(1, oMsScriptCp, dbConn, lInstidTTCompcax, strDitta, "", 0, "", 0, "", 0, 0)
                                        End If
                                        RiempiVariabiliPredefinite(1, oMsScriptCp, lInstidTTCompcax, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, NTSCStr(.Item("md_codfigli")), 0, "", NTSCDec(.Item("md_quantump")), NTSCDec(.Item("md_quant")), "", 0, 0)
                                        'LANCIO LO SCRIPT PASSANDOLE LE VARIABILI AMBIENTE
                                        Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                            ' The E type has no branch body here, so an
                                            ' expression-type link script leaves oRet False and
                                            ' the row is skipped every time.
                                            Case "E"
                                            Case Else
                                                If Not MsScriptCP_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("md_fvallegame")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp) Then Return False
                                                If Not MsScriptCP_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & NTSCInt(.Item("md_fvallegame")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp, oRet) Then Return False
                                        End Select
                                        ' In the Script Control form the result is tested after
                                        ' the run, with the same skip and delete.
                                        If Not CBool(oRet) Then
                                            If bAggiorna Then
                                                strBrowse = " DELETE FROM movdis " & _
                                                            " WHERE movdis.codditt = " & CStrSQL(strDitta) & _
                                                            " AND movdis.md_coddb = " & CStrSQL(strCodart) & _
                                                            " AND movdis.md_riga = " & CDblSQL(NTSCDec(.Item("md_riga"))) & _
                                                            " AND movdis.md_aggcp2 = 'S'"
                                                nRecordAff = Execute(strBrowse, 0, dbConn)
                                            End If
                                            GoTo Label9
                                        End If
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("md_fvallegame")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                                 "oppure reinstallare Business NET nella versione 32 bit."
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                        ' Each measure starts from the neutral row's value and is replaced by its
                        ' script result. The measures are computed before the quantity because the
                        ' quantity conversion uses them.
                        dMisura1 = NTSCDec(.Item("md_misura1"))
                        If NTSCInt(.Item("md_formmis1")) > 0 Then
                            If Not LeggiConfproc(strDitta, NTSCInt(.Item("md_formmis1")), dbRsArtico, dbConn) Then Return False
                            oRet = 0
                            If dbRsArtico.Rows.Count > 0 Then
                                If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                    ' In update mode the numerator step was skipped on the way to
                                    ' Label4, so strCodnomc has not been set when the bill-row
                                    ' scripts run.
                                    If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, NTSCInt(.Item("md_formmis1")), NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, lInstidTTCompcax, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, NTSCStr(.Item("md_codfigli")), 0, "", NTSCDec(.Item("md_quantump")), NTSCDec(.Item("md_quant")), "", 0, 0) Then Return False
                                    Dim metodoFormula As System.Reflection.MethodInfo
                                    metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                    If Not metodoFormula Is Nothing Then
                                        oRet = metodoFormula.Invoke(oMsScriptNetCp, Nothing)
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("md_formmis1")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                                 "Si consiglia di verificare il NOME."
                                        Return False
                                    End If
                                Else
                                    If IsWin64Bit() = False Then
                                        If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                            RiempiVariabiliAmbiente(1, oMsScriptCp, dbConn, lInstidTTCompcax, strDitta, "", 0, "", 0, "", 0, 0)
                                        End If
                                        RiempiVariabiliPredefinite(1, oMsScriptCp, lInstidTTCompcax, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, NTSCStr(.Item("md_codfigli")), 0, "", NTSCDec(.Item("md_quantump")), NTSCDec(.Item("md_quant")), "", 0, 0)
                                        'LANCIO LO SCRIPT PASSANDOLE LE VARIABILI AMBIENTE
                                        Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                            Case "E"
                                                ' Measure scripts accept the E type, unlike the link
                                                ' and position scripts.
                                                If Not MsScriptCP_Eval(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("md_formmis1")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp, oRet) Then Return False
                                            Case Else
                                                If Not MsScriptCP_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("md_formmis1")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp) Then Return False
                                                If Not MsScriptCP_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & NTSCInt(.Item("md_formmis1")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp, oRet) Then Return False
                                        End Select
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("md_formmis1")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                                 "oppure reinstallare Business NET nella versione 32 bit."
                                        Return False
                                    End If
                                End If
                                ' The measure is replaced only when the procedure row exists;
                                ' otherwise the stored value stays.
                                dMisura1 = NTSCDec(oRet)
                            End If
                        End If
                        ' dMisura2 follows the same rule as dMisura1: the stored value first,
                        ' replaced by the script's result when the procedure row exists.
                        dMisura2 = NTSCDec(.Item("md_misura2"))
                        If NTSCInt(.Item("md_formmis2")) > 0 Then
                            If Not LeggiConfproc(strDitta, NTSCInt(.Item("md_formmis2")), dbRsArtico, dbConn) Then Return False
                            oRet = 0
                            If dbRsArtico.Rows.Count > 0 Then
                                If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                    If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, NTSCInt(.Item("md_formmis2")), NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, lInstidTTCompcax, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, NTSCStr(.Item("md_codfigli")), 0, "", NTSCDec(.Item("md_quantump")), NTSCDec(.Item("md_quant")), "", 0, 0) Then Return False
                                    Dim metodoFormula As System.Reflection.MethodInfo
                                    metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                    If Not metodoFormula Is Nothing Then
                                        oRet = metodoFormula.Invoke(oMsScriptNetCp, Nothing)
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("md_formmis2")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                                 "Si consiglia di verificare il NOME."
                                        Return False
                                    End If
                                Else
                                    If IsWin64Bit() = False Then
                                        If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                            RiempiVariabiliAmbiente(1, oMsScriptCp, dbConn, lInstidTTCompcax, strDitta, "", 0, "", 0, "", 0, 0)
                                        End If
                                        RiempiVariabiliPredefinite(1, oMsScriptCp, lInstidTTCompcax, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, NTSCStr(.Item("md_codfigli")), 0, "", NTSCDec(.Item("md_quantump")), NTSCDec(.Item("md_quant")), "", 0, 0)
                                        'LANCIO LO SCRIPT PASSANDOLE LE VARIABILI AMBIENTE
                                        Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                            Case "E"
                                                If Not MsScriptCP_Eval(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("md_formmis2")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp, oRet) Then Return False
                                            Case Else
                                                If Not MsScriptCP_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("md_formmis2")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp) Then Return False
                                                If Not MsScriptCP_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & NTSCInt(.Item("md_formmis2")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp, oRet) Then Return False
                                        End Select
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("md_formmis2")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                                 "oppure reinstallare Business NET nella versione 32 bit."
                                        Return False
                                    End If
                                End If
                                dMisura2 = NTSCDec(oRet)
                            End If
                        End If
                        ' dMisura3 is settled before the quantity script, so the conversion below
                        ' sees all three final measures.
                        dMisura3 = NTSCDec(.Item("md_misura3"))
                        If NTSCInt(.Item("md_formmis3")) > 0 Then
                            If Not LeggiConfproc(strDitta, NTSCInt(.Item("md_formmis3")), dbRsArtico, dbConn) Then Return False
                            oRet = 0
                            If dbRsArtico.Rows.Count > 0 Then
                                If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                    If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, NTSCInt(.Item("md_formmis3")), NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, lInstidTTCompcax, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, NTSCStr(.Item("md_codfigli")), 0, "", NTSCDec(.Item("md_quantump")), NTSCDec(.Item("md_quant")), "", 0, 0) Then Return False
                                    Dim metodoFormula As System.Reflection.MethodInfo
                                    metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                    If Not metodoFormula Is Nothing Then
                                        oRet = metodoFormula.Invoke(oMsScriptNetCp, Nothing)
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("md_formmis3")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                                 "Si consiglia di verificare il NOME."
                                        Return False
                                    End If
                                Else
                                    If IsWin64Bit() = False Then
                                        If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                            RiempiVariabiliAmbiente(1, oMsScriptCp, dbConn, lInstidTTCompcax, strDitta, "", 0, "", 0, "", 0, 0)
                                        End If
                                        RiempiVariabiliPredefinite(1, oMsScriptCp, lInstidTTCompcax, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, NTSCStr(.Item("md_codfigli")), 0, "", NTSCDec(.Item("md_quantump")), NTSCDec(.Item("md_quant")), "", 0, 0)
                                        'LANCIO LO SCRIPT PASSANDOLE LE VARIABILI AMBIENTE
                                        Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                            Case "E"
                                                If Not MsScriptCP_Eval(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("md_formmis3")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp, oRet) Then Return False
                                            Case Else
                                                If Not MsScriptCP_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("md_formmis3")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp) Then Return False
                                                If Not MsScriptCP_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & NTSCInt(.Item("md_formmis3")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp, oRet) Then Return False
                                        End Select
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("md_formmis3")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                                 "oppure reinstallare Business NET nella versione 32 bit."
                                        Return False
                                    End If
                                End If
                                dMisura3 = NTSCDec(oRet)
                            End If
                        End If
                        ' Without a quantity script, both quantities are copied from the neutral
                        ' row unchanged, with no conversion.
                        dQuantUMd = NTSCDec(.Item("md_quant"))
                        ' dQuantUMp is taken as stored here and is recomputed only when a quantity
                        ' script runs.
                        dQuantUMp = NTSCDec(.Item("md_quantump"))
                        ' Example: a quantity script returning 2.5 sets dQuantUMd to 2.5 in
                        ' md_unmis. dQuantUMp then becomes ConvQuantUMP's result, or 0 if the
                        ' conversion fails.
                        If NTSCInt(.Item("md_formqta")) > 0 Then
                            If Not LeggiConfproc(strDitta, NTSCInt(.Item("md_formqta")), dbRsArtico, dbConn) Then Return False
                            oRet = 0
                            If dbRsArtico.Rows.Count > 0 Then
                                If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                    If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, NTSCInt(.Item("md_formqta")), NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, lInstidTTCompcax, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, NTSCStr(.Item("md_codfigli")), 0, "", NTSCDec(.Item("md_quantump")), NTSCDec(.Item("md_quant")), "", 0, 0) Then Return False
                                    Dim metodoFormula As System.Reflection.MethodInfo
                                    metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                    If Not metodoFormula Is Nothing Then
                                        oRet = metodoFormula.Invoke(oMsScriptNetCp, Nothing)
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("md_formqta")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                                 "Si consiglia di verificare il NOME."
                                        Return False
                                    End If
                                Else
                                    If IsWin64Bit() = False Then
                                        If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                            RiempiVariabiliAmbiente(1, oMsScriptCp, dbConn, lInstidTTCompcax, strDitta, "", 0, "", 0, "", 0, 0)
                                        End If
                                        RiempiVariabiliPredefinite(1, oMsScriptCp, lInstidTTCompcax, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, NTSCStr(.Item("md_codfigli")), 0, "", NTSCDec(.Item("md_quantump")), NTSCDec(.Item("md_quant")), "", 0, 0)
                                        'LANCIO LO SCRIPT PASSANDOLE LE VARIABILI AMBIENTE
                                        Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                            Case "E"
                                                If Not MsScriptCP_Eval(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("md_formqta")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp, oRet) Then Return False
                                            Case Else
                                                If Not MsScriptCP_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("md_formqta")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp) Then Return False
                                                If Not MsScriptCP_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & NTSCInt(.Item("md_formqta")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp, oRet) Then Return False
                                        End Select
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("md_formqta")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                                 "oppure reinstallare Business NET nella versione 32 bit."
                                        Return False
                                    End If
                                End If
                                dQuantUMd = NTSCDec(oRet)
                                ' The scripted quantity is in md_unmis. ConvQuantUMP derives the
                                ' production-unit quantity from it and the three measures just
                                ' computed. A failed conversion stores 0 as the production-unit
                                ' quantity and does not stop generation.
                                If ConvQuantUMP(oCldComm, strDitta, NTSCStr(.Item("md_codfigli")), NTSCStr(.Item("md_unmis")), dQuantUMd, dMisura1, dMisura2, dMisura3, dQuantConv, bConvUm, strErrConv, 5, ".", ".", -1D, ".", -1D, ".", ".", dbConn) Then
                                    dQuantUMp = dQuantConv
                                Else
                                    dQuantUMp = 0
                                End If
                            End If
                        End If

                        ' In update mode, a generated row with this md_riga flagged md_aggcp2 N,
                        ' whose neutral row still exists, is left untouched. No component is
                        ' generated for it and nothing is inserted.
                        If bAggiorna Then
                            ' The join with movdis_2 requires the neutral row with the same
                            ' md_riga, which is the row being processed. In practice it tests only
                            ' whether the generated row exists with md_aggcp2 N.
                            strBrowse = " SELECT movdis.md_riga " & _
                                        " FROM movdis, movdis as movdis_2" & _
                                        " WHERE movdis.codditt = " & CStrSQL(strDitta) & _
                                        " AND movdis.md_coddb = " & CStrSQL(strCodart) & _
                                        " AND movdis.md_riga = " & CDblSQL(NTSCDec(.Item("md_riga"))) & _
                                        " AND movdis.md_aggcp2 = 'N'" & _
                                        " AND movdis_2.codditt = " & CStrSQL(strDitta) & _
                                        " AND movdis_2.md_coddb = " & CStrSQL(strCodConf) & _
                                        " AND movdis_2.md_riga = " & CDblSQL(NTSCDec(.Item("md_riga")))
                            dbRsTmpArtico = OpenRecordset(strBrowse, 0, dbConn)
                            ' A preserved row also skips its component call, so a configurable
                            ' component under an N row is not regenerated.
                            If Not dbRsTmpArtico.Rows.Count = 0 Then GoTo Label9
                        End If

                        'leggo l'articolo figlio per sapere se è da configurare
                        If Not LeggiArtico(strDitta, NTSCStr(.Item("md_codfigli")), dbRsArtico, dbConn) Then Return False
                        ' The component's option type decides whether it is configured. strTipoOpz
                        ' is reused for this, which is safe because this article's own option type
                        ' was already written.
                        If dbRsArtico.Rows.Count > 0 Then strTipoOpz = NTSCStr(dbRsArtico.Rows(0)("ar_tipoopz"))
                        ' When the component has no artico row, strTipoOpz keeps what it held
                        ' before: this article's mapped type or the previous component's type.
                        Select Case strTipoOpz
                            ' Only components of type Q or B are configured through a recursive
                            ' call. Any other type, blank included, is copied as it stands.
                            Case "Q", "B"
                                ' Each component starts without an instance code. md_fistanza can
                                ' supply one, and a blank result means none.
                                strIstanza = ""
                                If NTSCInt(.Item("md_fistanza")) > 0 Then
                                    ' The instance script runs with the caller's instance and with
                                    ' strIstanzaPadre, the code this level received.
                                    If Not LeggiConfproc(strDitta, NTSCInt(.Item("md_fistanza")), dbRsArtico, dbConn) Then Return False
                                    oRet = ""
                                    If dbRsArtico.Rows.Count > 0 Then
                                        If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                            If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, NTSCInt(.Item("md_fistanza")), NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, lInstidTTCompcax, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, NTSCStr(.Item("md_codfigli")), 0, "", NTSCDec(.Item("md_quantump")), NTSCDec(.Item("md_quant")), "", 0, 0) Then Return False
                                            Dim metodoFormula As System.Reflection.MethodInfo
                                            metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                            If Not metodoFormula Is Nothing Then
                                                oRet = metodoFormula.Invoke(oMsScriptNetCp, Nothing)
                                            Else
                                                strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                         "Procedura N° " & NTSCInt(.Item("md_fistanza")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                                         "Si consiglia di verificare il NOME."
                                                Return False
                                            End If
                                        Else
                                            If IsWin64Bit() = False Then
                                                If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                                    RiempiVariabiliAmbiente(1, oMsScriptCp, dbConn, lInstidTTCompcax, strDitta, "", 0, "", 0, "", 0, 0)
                                                End If
                                                RiempiVariabiliPredefinite(1, oMsScriptCp, lInstidTTCompcax, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, NTSCStr(.Item("md_codfigli")), 0, "", NTSCDec(.Item("md_quantump")), NTSCDec(.Item("md_quant")), "", 0, 0)
                                                'LANCIO LO SCRIPT PASSANDOLE LE VARIABILI AMBIENTE
                                                Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                                    Case "E"
                                                        If Not MsScriptCP_Eval(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("md_fistanza")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp, oRet) Then Return False
                                                    Case Else
                                                        If Not MsScriptCP_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("md_fistanza")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp) Then Return False
                                                        If Not MsScriptCP_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & NTSCInt(.Item("md_fistanza")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp, oRet) Then Return False
                                                End Select
                                            Else
                                                strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                         "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                                         "Procedura N° " & NTSCInt(.Item("md_fistanza")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                                         "oppure reinstallare Business NET nella versione 32 bit."
                                                Return False
                                            End If
                                        End If
                                        ' A result made only of spaces is treated as no instance
                                        ' code.
                                        If Trim(NTSCStr(oRet)) = "" Then
                                            oRet = ""
                                        End If
                                        ' The recursive call after this passes the component as
                                        ' the neutral code, this level's neutral and generated
                                        ' codes as parents, and strIstanza as the instance code.
                                        ' It keeps lInstidTTCompcax, so every level copies choices
                                        ' from the original caller's instance, not from its
                                        ' parent's temporary one. A fixed validity end, no
                                        ' customer, list 1, currency 0, quantity 1, rate 0, a
                                        ' one-space description and bConfSpeciale False replace
                                        ' the order values.
                                        strIstanza = NTSCStr(oRet)
                                    End If
                                End If
                                '
                                strCodFiglio = ""
                                'carica e genera il dettaglio della distinta
                                If Not Genera_ArtConf_DistChiuse(oMsScriptCp, oMsScriptCp2, oCldComm, nHandle, dbConn, strDitta, lInstidTTCompcax, nMaxLiv, strLingueGestite, bAggiornaDistinta, bMantieniCodart, bMantieniYes, nLenghtCombin, bRiutilizza, bSpezzaDescr, bNuovaConf, NTSCStr(.Item("md_codfigli")), strCodartOld, bSpeciale, False, dtInizioVal, NTSCDate("31/12/2099"), 0, 1, 0, 1, 0, dtDataValListini, " ", "", nLivello + 1, strCodConf, strCodart, strIstanza, strCodFiglio, dPrezzoConTot, bRiciclato, strLog, strMsg) Then
                                    ' When a component fails, this level also drops its own
                                    ' temporary instance before returning False. The child's
                                    ' reason is already in strLog.
                                    If nLivello > 0 Then
                                        'cancellazione dati temporanei
                                        strBrowse = "DELETE FROM ttcompcax WHERE instid = " & nTTCompcax_InstId
                                        nRecordAff = Execute(strBrowse, 0, dbConn)
                                    End If
                                    Return False
                                End If

                            ' A non-configurable component still goes through the link, measure
                            ' and quantity scripts above, and its row is written with its own
                            ' code.
                            Case Else
                                ' A non-configurable component keeps its own code.
                                strCodFiglio = NTSCStr(.Item("md_codfigli"))
                        End Select
                        'aggiorno la riga della distinta dell'articolo generato
                        'con i dati della riga dell'articolo neutro
                        If bAggiorna Then
                            ' In update mode, the generated row flagged md_aggcp2 S is rewritten
                            ' from the neutral row with the computed code, quantities and
                            ' measures. The formula columns are set to 0 because the values are
                            ' now fixed numbers. When a row was updated, the insert below is
                            ' skipped.
                            strBrowse = " UPDATE movdis " & _
                                        " SET movdis.md_codfigli = " & CStrSQL(strCodFiglio) & _
                                        " , movdis.md_unmis = movdis_2.md_unmis, movdis.md_quant = " & CDblSQL(dQuantUMd) & _
                                        " , movdis.md_ump = movdis_2.md_ump, movdis.md_quantump = " & CDblSQL(dQuantUMp) & _
                                        " , movdis.md_tipofigl = movdis_2.md_tipofigl, movdis.md_sfrido= movdis_2.md_sfrido, movdis.md_sottopr= movdis_2.md_sottopr, movdis.md_perpz= movdis_2.md_perpz, movdis.md_note= movdis_2.md_note, " & _
                                        " movdis.md_formula= movdis_2.md_formula, movdis.md_dtinval= movdis_2.md_dtinval, movdis.md_dtfival= movdis_2.md_dtfival, movdis.md_proven= movdis_2.md_proven, movdis.md_codmaga= movdis_2.md_codmaga, movdis.md_ultmaga= movdis_2.md_ultmaga, " & _
                                        " movdis.md_commeca= movdis_2.md_commeca, movdis.md_filtart= movdis_2.md_filtart, movdis.md_filtart2= movdis_2.md_filtart2, movdis.md_perpian= movdis_2.md_perpian, movdis.md_perpian2= movdis_2.md_perpian2, movdis.md_ritardo= movdis_2.md_ritardo, " & _
                                        " movdis.md_faseiniz = movdis_2.md_faseiniz, movdis.md_coclie= movdis_2.md_coclie, movdis.md_lottoin= movdis_2.md_lottoin, movdis.md_lottofi = movdis_2.md_lottofi, movdis.md_misura1 = " & CDblSQL(dMisura1) & _
                                        " , movdis.md_misura2 = " & CDblSQL(dMisura2) & ", " & _
                                        " movdis.md_misura3 = " & CDblSQL(dMisura3) & " , movdis.md_interr = movdis_2.md_interr, movdis.md_fasefigli = movdis_2.md_fasefigli, movdis.md_formqta = 0, " & _
                                        " movdis.md_formmis1 = 0, movdis.md_formmis2 = 0, movdis.md_formmis3 = 0, movdis.md_fvallegame = 0, movdis.md_fistanza = 0, movdis.md_ultagg = " & CDataOraSQL(Now) & _
                                        ", movdis.md_opnome = " & CStrSQL(oApp.User.Nome) & _
                                        " FROM movdis, movdis as movdis_2" & _
                                        " WHERE movdis.codditt = " & CStrSQL(strDitta) & " AND movdis.md_coddb = " & CStrSQL(strCodart) & " AND movdis.md_riga = " & CDblSQL(NTSCDec(.Item("md_riga"))) & " AND movdis.md_aggcp2 = 'S'" & _
                                        " AND movdis_2.codditt = " & CStrSQL(strDitta) & " AND movdis_2.md_coddb = " & CStrSQL(strCodConf) & " AND movdis_2.md_riga = " & CDblSQL(NTSCDec(.Item("md_riga")))
                            ' The formula columns are zeroed here and in the insert below, so a
                            ' generated bill row carries fixed values and no script numbers.
                            nRecordAff = Execute(strBrowse, 0, dbConn)
                            ' A zero count means no generated row flagged S exists for this
                            ' md_riga. The insert below then adds one only if no row with that
                            ' md_riga exists at all.
                            If Not nRecordAff = 0 Then GoTo Label9
                        End If
                        'creazione delle righe
                        strBrowse = " INSERT INTO movdis (" & strCampiMovdis & ")" & _
                                    " SELECT codditt, " & CStrSQL(strCodart) & _
                                    ", md_riga, " & CStrSQL(strCodFiglio) & ", md_unmis, " & CDblSQL(dQuantUMd) & _
                                    ", md_ump, " & CDblSQL(dQuantUMp) & ", md_tipofigl, md_sfrido, md_sottopr, md_perpz, md_note, " & _
                                    " md_formula, md_dtinval, md_dtfival, md_proven, md_codmaga, md_ultmaga, " & _
                                    " md_commeca, md_filtart, md_filtart2, md_perpian, md_perpian2, md_ritardo, " & _
                                    " md_faseiniz, md_coclie, md_lottoin, md_lottofi,  " & _
                                    CDblSQL(dMisura1) & ",  " & _
                                    CDblSQL(dMisura2) & ", " & CDblSQL(dMisura3) & _
                                    ", md_interr, md_fasefigli, 0, 0, 0, 0, 0, 0, md_fllapcp3, md_flconvccp3, md_flqtavcp3, md_flqtaccp3," & _
                                    " md_moltform, md_notemolt, md_tctipo, md_tccodvar, md_tctaglia, md_tcindtagl, md_tccodtap, md_tccodtaf, " & _
                                    CDataOraSQL(Now) & ", " & _
                                    CStrSQL(oApp.User.Nome) & _
                                    ", md_aggcp2" & _
                                    " FROM movdis" & _
                                    " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND md_coddb = " & CStrSQL(strCodConf) & " AND md_riga = " & CDblSQL(NTSCDec(.Item("md_riga"))) & _
                                    " AND NOT EXISTS ( SELECT md_riga FROM movdis " & _
                                    " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND md_coddb = " & CStrSQL(strCodart) & _
                                    " AND md_riga = " & CDblSQL(NTSCDec(.Item("md_riga"))) & _
                                    ")"
                        ' The insert runs only when no row with this md_riga exists under the
                        ' generated code, so it also fills rows that update mode found missing.
                        ' md_aggcp2 is copied from the neutral row; that flag later decides which
                        ' rows update mode may rewrite or delete.
                        nRecordAff = Execute(strBrowse, 0, dbConn)
' Rows skipped by the link script, rows preserved by update mode, and rows that were updated all
' land here.
Label9:
                    End With
                Next nRet
            End If
            '
            'carico le fasi da importare
            strBrowse = " SELECT * FROM cicli " & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND dd_coddb = " & CStrSQL(strCodConf) & _
                        " ORDER BY dd_riga"
            ' Routing rows follow the same pattern as bill rows. dQuantUMd and dQuantUMp are
            ' reused for dd_tempatt and dd_tempese, and strDesart for the note.
            dbRsCicli = OpenRecordset(strBrowse, 0, dbConn)
            ' Routing scripts receive the caller's instance and strIstanzaPadre, no component
            ' code, and the stored setup and run times dd_tempatt and dd_tempese as extra
            ' arguments.
            If dbRsCicli.Rows.Count > 0 Then
                For nRet = 0 To dbRsCicli.Rows.Count - 1
                    With dbRsCicli.Rows(nRet)
                        ' dd_fvallegame decides whether this routing row applies. A False result
                        ' skips it. In update mode it also deletes the generated row, but only if
                        ' that row is flagged dd_aggcp2 S.
                        If NTSCInt(.Item("dd_fvallegame")) > 0 Then
                            If Not LeggiConfproc(strDitta, NTSCInt(.Item("dd_fvallegame")), dbRsArtico, dbConn) Then Return False
                            oRet = False
                            If dbRsArtico.Rows.Count > 0 Then
                                If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                    If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, NTSCInt(.Item("dd_fvallegame")), NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, lInstidTTCompcax, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, "", 0, "", 0, 0, "", NTSCDec(.Item("dd_tempatt")), NTSCDec(.Item("dd_tempese"))) Then Return False
                                    Dim metodoFormula As System.Reflection.MethodInfo
                                    metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                    If Not metodoFormula Is Nothing Then
                                        If Not CBool(metodoFormula.Invoke(oMsScriptNetCp, Nothing)) Then
                                            If bAggiorna Then
                                                ' Example: a generated routing row flagged dd_aggcp2
                                                ' S whose link now fails is removed, while a row
                                                ' flagged N stays.
                                                strBrowse = " DELETE FROM cicli " & _
                                                            " WHERE cicli.codditt = " & CStrSQL(strDitta) & _
                                                            " AND cicli.dd_coddb = " & CStrSQL(strCodart) & _
                                                            " AND cicli.dd_riga = " & CDblSQL(NTSCDec(.Item("dd_riga"))) & _
                                                            " AND cicli.dd_aggcp2 = 'S'"
                                                nRecordAff = Execute(strBrowse, 0, dbConn)
                                            End If
                                            GoTo Label12
                                        End If
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("dd_fvallegame")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                                 "Si consiglia di verificare il NOME."
                                        Return False
                                    End If
                                Else
                                    If IsWin64Bit() = False Then
                                        If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                            RiempiVariabiliAmbiente(1, oMsScriptCp, dbConn, lInstidTTCompcax, strDitta, "", 0, "", 0, "", 0, 0)
                                        End If
                                        RiempiVariabiliPredefinite(1, oMsScriptCp, lInstidTTCompcax, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, "", 0, "", 0, 0, "", NTSCDec(.Item("dd_tempatt")), NTSCDec(.Item("dd_tempese")))
                                        'LANCIO LO SCRIPT PASSANDOLE LE VARIABILI AMBIENTE
                                        Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                            ' As with bill links, an E-type routing link script
                                            ' leaves oRet False and skips the row every time.
                                            Case "E"
                                            Case Else
                                                If Not MsScriptCP_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("dd_fvallegame")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp) Then Return False
                                                If Not MsScriptCP_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & NTSCInt(.Item("dd_fvallegame")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp, oRet) Then Return False
                                        End Select
                                        If Not CBool(oRet) Then
                                            If bAggiorna Then
                                                strBrowse = " DELETE FROM cicli " & _
                                                            " WHERE cicli.codditt = " & CStrSQL(strDitta) & _
                                                            " AND cicli.dd_coddb = " & CStrSQL(strCodart) & _
                                                            " AND cicli.dd_riga = " & CDblSQL(NTSCDec(.Item("dd_riga"))) & _
                                                            " AND cicli.dd_aggcp2 = 'S'"
                                                nRecordAff = Execute(strBrowse, 0, dbConn)
                                            End If
                                            GoTo Label12
                                        End If
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("dd_fvallegame")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                                 "oppure reinstallare Business NET nella versione 32 bit."
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                        ' Here dQuantUMd holds the setup time dd_tempatt. The dd_ftempatt script's
                        ' result replaces it when its procedure row exists.
                        dQuantUMd = NTSCDec(.Item("dd_tempatt"))
                        If NTSCInt(.Item("dd_ftempatt")) > 0 Then
                            If Not LeggiConfproc(strDitta, NTSCInt(.Item("dd_ftempatt")), dbRsArtico, dbConn) Then Return False
                            oRet = 0
                            If dbRsArtico.Rows.Count > 0 Then
                                If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                    If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, NTSCInt(.Item("dd_ftempatt")), NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, lInstidTTCompcax, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, "", 0, "", 0, 0, "", NTSCDec(.Item("dd_tempatt")), NTSCDec(.Item("dd_tempese"))) Then Return False
                                    Dim metodoFormula As System.Reflection.MethodInfo
                                    metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                    If Not metodoFormula Is Nothing Then
                                        oRet = metodoFormula.Invoke(oMsScriptNetCp, Nothing)
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("dd_ftempatt")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                                 "Si consiglia di verificare il NOME."
                                        Return False
                                    End If
                                Else
                                    If IsWin64Bit() = False Then
                                        If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                            RiempiVariabiliAmbiente(1, oMsScriptCp, dbConn, lInstidTTCompcax, strDitta, "", 0, "", 0, "", 0, 0)
                                        End If
                                        RiempiVariabiliPredefinite(1, oMsScriptCp, lInstidTTCompcax, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, "", 0, "", 0, 0, "", NTSCDec(.Item("dd_tempatt")), NTSCDec(.Item("dd_tempese")))
                                        'LANCIO LO SCRIPT PASSANDOLE LE VARIABILI AMBIENTE
                                        Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                            Case "E"
                                                If Not MsScriptCP_Eval(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("dd_ftempatt")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp, oRet) Then Return False
                                            Case Else
                                                If Not MsScriptCP_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("dd_ftempatt")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp) Then Return False
                                                If Not MsScriptCP_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & NTSCInt(.Item("dd_ftempatt")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp, oRet) Then Return False
                                        End Select
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("dd_ftempatt")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                                 "oppure reinstallare Business NET nella versione 32 bit."
                                        Return False
                                    End If
                                End If
                                dQuantUMd = NTSCDec(oRet)
                            End If
                        End If
                        ' Here dQuantUMp holds the run time dd_tempese, with the same replacement
                        ' rule.
                        dQuantUMp = NTSCDec(.Item("dd_tempese"))
                        If NTSCInt(.Item("dd_ftempese")) > 0 Then
                            If Not LeggiConfproc(strDitta, NTSCInt(.Item("dd_ftempese")), dbRsArtico, dbConn) Then Return False
                            oRet = 0
                            If dbRsArtico.Rows.Count > 0 Then
                                If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                    If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, NTSCInt(.Item("dd_ftempese")), NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, lInstidTTCompcax, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, "", 0, "", 0, 0, "", NTSCDec(.Item("dd_tempatt")), NTSCDec(.Item("dd_tempese"))) Then Return False
                                    Dim metodoFormula As System.Reflection.MethodInfo
                                    metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                    If Not metodoFormula Is Nothing Then
                                        oRet = metodoFormula.Invoke(oMsScriptNetCp, Nothing)
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("dd_ftempese")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                                 "Si consiglia di verificare il NOME."
                                        Return False
                                    End If
                                Else
                                    If IsWin64Bit() = False Then
                                        If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                            RiempiVariabiliAmbiente(1, oMsScriptCp, dbConn, lInstidTTCompcax, strDitta, "", 0, "", 0, "", 0, 0)
                                        End If
                                        RiempiVariabiliPredefinite(1, oMsScriptCp, lInstidTTCompcax, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, "", 0, "", 0, 0, "", NTSCDec(.Item("dd_tempatt")), NTSCDec(.Item("dd_tempese")))
                                        'LANCIO LO SCRIPT PASSANDOLE LE VARIABILI AMBIENTE
                                        Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                            Case "E"
                                                If Not MsScriptCP_Eval(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("dd_ftempese")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp, oRet) Then Return False
                                            Case Else
                                                If Not MsScriptCP_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("dd_ftempese")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp) Then Return False
                                                If Not MsScriptCP_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & NTSCInt(.Item("dd_ftempese")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp, oRet) Then Return False
                                        End Select
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("dd_ftempese")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                                 "oppure reinstallare Business NET nella versione 32 bit."
                                        Return False
                                    End If
                                End If
                                dQuantUMp = NTSCDec(oRet)
                            End If
                        End If
                        '
                        strDesart = NTSCStr(.Item("dd_note"))
                        ' The note script's result replaces dd_note. Without a procedure row, the
                        ' stored note stays.
                        If NTSCInt(.Item("dd_fdesnote")) > 0 Then
                            If Not LeggiConfproc(strDitta, NTSCInt(.Item("dd_fdesnote")), dbRsArtico, dbConn) Then Return False
                            oRet = ""
                            If dbRsArtico.Rows.Count > 0 Then
                                If NTSCStr(dbRsArtico.Rows(0).Item("pr_scriptnet")) = "S" Then
                                    If Not CreaAssemblyScript(oMsScriptNetCp, oCldComm, dbConn, strDitta, NTSCInt(.Item("dd_fdesnote")), NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), False, lInstidTTCompcax, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDesArticolo, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, "", 0, "", 0, 0, "", NTSCDec(.Item("dd_tempatt")), NTSCDec(.Item("dd_tempese"))) Then Return False
                                    Dim metodoFormula As System.Reflection.MethodInfo
                                    metodoFormula = oMsScriptNetCp.GetType().GetMethod(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")))
                                    If Not metodoFormula Is Nothing Then
                                        oRet = metodoFormula.Invoke(oMsScriptNetCp, Nothing)
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("dd_fdesnote")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " non trovata." & vbCrLf & _
                                                 "Si consiglia di verificare il NOME."
                                        Return False
                                    End If
                                Else
                                    If IsWin64Bit() = False Then
                                        If NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo")) <> "X" Then
                                            RiempiVariabiliAmbiente(1, oMsScriptCp, dbConn, lInstidTTCompcax, strDitta, "", 0, "", 0, "", 0, 0)
                                        End If
                                        RiempiVariabiliPredefinite(1, oMsScriptCp, lInstidTTCompcax, strDitta, strCodConf, strCodnomc, bSpeciale, nGruppo, nSottoGruppo, strDescArticoloConf, strUnmisConfArticoloBase, nUltFase, dtDataValListini, lCliente, nListino, nValuta, dQta, 0, "", 0, "", 0, strCodconfPadre, strIstanzaPadre, "", 0, "", 0, 0, "", NTSCDec(.Item("dd_tempatt")), NTSCDec(.Item("dd_tempese")))
                                        'LANCIO LO SCRIPT PASSANDOLE LE VARIABILI AMBIENTE
                                        Select Case NTSCStr(dbRsArtico.Rows(0).Item("pr_tipo"))
                                            Case "E"
                                                If Not MsScriptCP_Eval(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("dd_fdesnote")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp, oRet) Then Return False
                                            Case Else
                                                If Not MsScriptCP_AddCode(NTSCStr(dbRsArtico.Rows(0).Item("pr_testo")), "Procedura N° " & NTSCInt(.Item("dd_fdesnote")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", oMsScriptCp) Then Return False
                                                If Not MsScriptCP_Run(NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")), "Procedura N° " & NTSCInt(.Item("dd_fdesnote")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'", aPar, oMsScriptCp, oRet) Then Return False
                                        End Select
                                    Else
                                        strLog = strLog & "ATTENZIONE" & vbCrLf & _
                                                 "In una installazione di Business NET 64 bit non possono essere eseguiti script in VB6." & vbCrLf & _
                                                 "Procedura N° " & NTSCInt(.Item("dd_fdesnote")) & " - '" & NTSCStr(dbRsArtico.Rows(0).Item("pr_nome")) & "'" & " da riscrivere in versione VB NET;" & vbCrLf & _
                                                 "oppure reinstallare Business NET nella versione 32 bit."
                                        Return False
                                    End If
                                End If
                                ' A note script that returns nothing writes an empty dd_note.
                                ' Unlike the measures, the stored note is not kept in that case.
                                strDesart = NTSCStr(oRet)
                            End If
                        End If
                        ' Routing rows get no separate preservation check. An N row is kept
                        ' because the update below matches only S rows and the insert's NOT EXISTS
                        ' finds the row already present.
                        If bAggiorna Then
                            'aggiorno la riga del ciclo dell'articolo generato
                            'con i dati della riga dell'articolo neutro
                            strBrowse = " UPDATE cicli " & _
                                        " SET cicli.dd_codrepa = cicli_2.dd_codrepa, cicli.dd_codcent = cicli_2.dd_codcent, " & _
                                        " cicli.dd_fase = cicli_2.dd_fase, cicli.dd_codlavo = cicli_2.dd_codlavo, " & _
                                        " cicli.dd_temptra = cicli_2.dd_temptra, cicli.dd_tempatt = " & CDblSQL(dQuantUMd) & _
                                        " , cicli.dd_tempese = " & CDblSQL(dQuantUMp) & _
                                        ", cicli.dd_indfraz = cicli_2.dd_indfraz, " & _
                                        " cicli.dd_indsovr = cicli_2.dd_indsovr, cicli.dd_livrecu = cicli_2.dd_livrecu, cicli.dd_disegno = cicli_2.dd_disegno, cicli.dd_dtinval = cicli_2.dd_dtinval, cicli.dd_dtfival = cicli_2.dd_dtfival, " & _
                                        " cicli.dd_tempattmo = cicli_2.dd_tempattmo, cicli.dd_tempesemo = cicli_2.dd_tempesemo, cicli.dd_note = " & CStrSQL(strDesart) & _
                                        " , cicli.dd_commeca = cicli_2.dd_commeca, cicli.dd_filtart = cicli_2.dd_filtart, cicli.dd_filtart2 = cicli_2.dd_filtart2, " & _
                                        " cicli.dd_coclie = cicli_2.dd_coclie, cicli.dd_relazsuc = cicli_2.dd_relazsuc, cicli.dd_terzista = cicli_2.dd_terzista, cicli.dd_costopz = cicli_2.dd_costopz, cicli.dd_codterz = cicli_2.dd_codterz, cicli.dd_lottoin = cicli_2.dd_lottoin, " & _
                                        " cicli.dd_lottofi = cicli_2.dd_lottofi, cicli.dd_perqta = cicli_2.dd_perqta, cicli.dd_unlav = cicli_2.dd_unlav, cicli.dd_magcent = cicli_2.dd_magcent, cicli.dd_magtran = cicli_2.dd_magtran, " & _
                                        " cicli.dd_fvallegame = 0, cicli.dd_fdesnote = 0, cicli.dd_ftempatt = 0, cicli.dd_ftempese = 0" & _
                                        " FROM cicli, cicli as cicli_2" & _
                                        " WHERE cicli.codditt = " & CStrSQL(strDitta) & " AND cicli.dd_coddb = " & CStrSQL(strCodart) & " AND cicli.dd_riga = " & CDblSQL(NTSCDec(.Item("dd_riga"))) & _
                                        " AND cicli.dd_aggcp2 = 'S' AND cicli_2.codditt = " & CStrSQL(strDitta) & " AND cicli_2.dd_coddb = " & CStrSQL(strCodConf) & " AND cicli_2.dd_riga = " & CDblSQL(NTSCDec(.Item("dd_riga")))
                            nRecordAff = Execute(strBrowse, 0, dbConn)
                            ' A routing row that was updated is not inserted again.
                            If Not nRecordAff = 0 Then GoTo Label12
                        End If
                        'creazioni delle nuove righe
                        strBrowse = " INSERT INTO cicli (" & strCampiCicli & ")" & _
                                    " SELECT codditt, dd_codrepa, dd_codcent, " & CStrSQL(strCodart) & _
                                    ", dd_riga, dd_fase, dd_codlavo, dd_temptra, " & CDblSQL(dQuantUMd) & ", " & _
                                    CDblSQL(dQuantUMp) & ", dd_indfraz, dd_indsovr, dd_livrecu, dd_disegno, dd_dtinval, dd_dtfival, dd_tempattmo, dd_tempesemo, " & _
                                    CStrSQL(strDesart) & ", " & _
                                    " dd_commeca, dd_filtart, dd_filtart2, dd_coclie, dd_relazsuc, dd_terzista," & _
                                    " dd_costopz, dd_codterz, dd_lottoin, dd_lottofi, dd_perqta," & _
                                    " dd_unlav, dd_magcent, dd_magtran, 0, 0, 0, 0, dd_aggcp2" & _
                                    " FROM cicli" & _
                                    " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND dd_coddb = " & CStrSQL(strCodConf) & " AND dd_riga = " & CDblSQL(NTSCDec(.Item("dd_riga"))) & _
                                    " AND NOT EXISTS ( SELECT dd_riga FROM cicli " & _
                                    " WHERE codditt = " & CStrSQL(strDitta) & _
                                    " AND dd_coddb = " & CStrSQL(strCodart) & _
                                    " AND dd_riga = " & CDblSQL(NTSCDec(.Item("dd_riga"))) & _
                                    ")"
                        ' NOT EXISTS prevents a duplicate dd_riga under the generated code. The
                        ' formula columns are written as 0, and dd_aggcp2 is copied for later
                        ' update runs.
                        nRecordAff = Execute(strBrowse, 0, dbConn)
' Routing rows skipped by their link script, or updated in place, come here and move on to the
' next row.
Label12:
                    End With
                Next nRet
            End If

            '
Label14:
            ' Only nested levels remove the temporary instance they created. The caller's
            ' instance, used at level 0, stays in place.
            If nLivello > 0 Then
                'cancellazione dati temporanei
                strBrowse = "DELETE FROM ttcompcax WHERE instid = " & nTTCompcax_InstId
                ' This is the only cleanup on the path to a True return. The early error exits
                ' that delete the instance do so themselves.
                nRecordAff = Execute(strBrowse, 0, dbConn)
            End If
            ' Every True return passes through Label14, including the jumps from the reuse branch
            ' and from type B in update mode.
            Return True
        Catch ex As System.Exception
            ' strMsg is emptied, so only strLog carries the exception text. The rethrown exception
            ' includes the last SQL text held in strBrowse.
            strMsg = ""
            ' ex.Message is appended to the log before rethrowing, so strLog still records the
            ' failure if the caller catches the wrapped exception.
            strLog = strLog & ex.Message & vbCrLf
            ' GestError receives the exception, this object and strBrowse, and its result is
            ' passed to the NTSException constructor that is thrown to the caller.
            Throw New SytaVan.NTSException(GestError(ex, Me, strBrowse, oApp.InfoError, "", False))
        End Try
    End Function

End Class
