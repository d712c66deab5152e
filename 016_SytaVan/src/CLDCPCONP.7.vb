' Publishes the state of one configuration instance into a Microsoft Script Control as named
' variables, so that scripts run by that control can read which items are chosen and with what
' measure, price, descriptions and translated texts. The single routine works in two phases on the
' same instance. First, when a group code is given, it picks the chosen top-level row and writes
' the I-prefixed variables for that code. Then it walks every row, writing C-prefixed variables
' per row code, plus I-prefixed variables for the children of rows flagged as summaries. In both
' phases the row identified by lCasid takes its selection, measure, description and price from the
' arguments instead of the stored columns, and any read returning False ends the routine with the
' variables assigned so far left as they are.
Imports System.Data.Common
Imports SytaVan.CLN__STD

Partial Public Class CLDCPCONP
    Inherits CLD__BASE

    ''' <summary>
    ''' Every variable name is a two-letter prefix, "_" and a row code; for example, with strCodcas
    ''' = "K1" the first phase writes AI_K1, MI_K1, SI_K1, PI_K1, DI_K1, RI_K1, CI_K1, LI_K1 and
    ''' TI_K1. nMsScriptControl and oMsScriptCp are only passed through to the
    ''' ScriptAssegnaVariabile helpers, lInstidTTCompcax and strDitta select the rows read, and
    ''' nLinguaCorrente = 0 skips every translation lookup, leaving the LI_, TI_, LC_ and TC_
    ''' variables empty.
    ''' </summary>
    Public Overridable Sub RiempiVariabiliAmbiente(ByVal nMsScriptControl As Integer, ByRef oMsScriptCp As MSScriptControl.ScriptControl, _
                                                        ByVal dbConn As Common.DbConnection, _
                                                        ByVal lInstidTTCompcax As Integer, _
                                                        ByVal strDitta As String, _
                                                        ByVal strCodcas As String, _
                                                        ByVal lCasid As Integer, _
                                                        ByVal strSelez As String, _
                                                        ByVal dMisura As Decimal, _
                                                        ByVal strDescompcas As String, _
                                                        ByVal dPrezzo As Decimal, _
                                                        ByVal nLinguaCorrente As Integer)
        ' dt holds the rows of the first phase and is then reused for the full ordered list of the
        ' second phase; dtga receives the translation of whichever row of dt is being handled.
        Dim dt As New DataTable
        Dim dtga As New DataTable
        ' Children of a summary row and their translations get their own tables because the outer
        ' loop over dt is still running while these are filled; reading into dt or dtga there
        ' would replace the rows being iterated.
        Dim dtgparent As New DataTable
        Dim dtgparentga As New DataTable
        Try
            ' Records whether the current scan chose a row; when it stays False, every I-variable
            ' for that code is still assigned, with empty text or zero.
            Dim bIfMarked As Boolean = False
            ' The first phase runs only for a non-empty group code, because all of its variable
            ' names are built from strCodcas.
            If strCodcas <> "" Then
                ' Passes 0 as the third argument, the same read that the summary branch below
                ' makes with a row's cca_casid; the rows returned are the candidates for
                ' strCodcas.
                If Not LeggiTTCompcaxPadre(lInstidTTCompcax, strDitta, 0, dt, dbConn) Then Exit Sub
                ' With no rows, nothing at all is assigned for strCodcas in this phase, not even
                ' the empty defaults further down.
                If dt.Rows.Count <> 0 Then
                    bIfMarked = False
                    ' Scans in the order the read returns and stops at the first chosen row, so
                    ' exactly one row, or none, fills the I-variables. Example: rows A (casid 5,
                    ' cca_selez "S") then B (casid 7); with lCasid = 7 and strSelez = "S", A is
                    ' met first and wins, and the argument values meant for B are never used.
                    For lNr As Integer = 0 To dt.Rows.Count - 1
                        With dt.Rows(lNr)
                            ' For the row being edited, the stored cca_selez is ignored and
                            ' strSelez decides; if strSelez is not "S", that row is passed over
                            ' and the scan continues even if it is stored as selected.
                            If NTSCInt(.Item("cca_casid")) = lCasid Then
                                If strSelez = "S" Then
                                    ' AI_ carries the chosen row's code as text, while MI_, SI_
                                    ' and PI_ come from dMisura, strDescompcas and dPrezzo rather
                                    ' than from the row.
                                    ScriptAssegnaVariabile(nMsScriptControl, "AI_" & strCodcas, NTSCStr(.Item("cca_codcas")), oMsScriptCp)
                                    ScriptAssegnaVariabileDouble(nMsScriptControl, "MI_" & strCodcas, dMisura, oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "SI_" & strCodcas, strDescompcas, oMsScriptCp)
                                    ScriptAssegnaVariabileDouble(nMsScriptControl, "PI_" & strCodcas, dPrezzo, oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "DI_" & strCodcas, NTSCStr(.Item("cca_descase")), oMsScriptCp)
                                    ' A cca_desridot of a single space is published as empty text;
                                    ' IIf evaluates both branches, which here are only conversions
                                    ' of the same column.
                                    ScriptAssegnaVariabile(nMsScriptControl, "RI_" & strCodcas, NTSCStr(IIf(NTSCStr(.Item("cca_desridot")) = " ", "", NTSCStr(.Item("cca_desridot")))), oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "CI_" & strCodcas, NTSCStr(.Item("cca_codcascorr")), oMsScriptCp)
                                    bIfMarked = True
                                    ' Translations come from the first row that LeggiCaseling
                                    ' returns for the row's cca_codconf and cca_casid in the given
                                    ' language; no row, or language 0, gives empty LI_ and TI_.
                                    If Not nLinguaCorrente = 0 Then
                                        If Not LeggiCaseling(strDitta, NTSCStr(.Item("cca_codconf")), NTSCInt(.Item("cca_casid")), nLinguaCorrente, dtga, dbConn) Then Exit Sub
                                        If dtga.Rows.Count <> 0 Then
                                            ScriptAssegnaVariabile(nMsScriptControl, "LI_" & strCodcas, NTSCStr(IIf(NTSCStr(dtga.Rows(0).Item("cal_descase")) = " ", "", NTSCStr(dtga.Rows(0).Item("cal_descase")))), oMsScriptCp)
                                            ScriptAssegnaVariabile(nMsScriptControl, "TI_" & strCodcas, NTSCStr(IIf(NTSCStr(dtga.Rows(0).Item("cal_desridot")) = " ", "", NTSCStr(dtga.Rows(0).Item("cal_desridot")))), oMsScriptCp)
                                        Else
                                            ScriptAssegnaVariabile(nMsScriptControl, "LI_" & strCodcas, "", oMsScriptCp)
                                            ScriptAssegnaVariabile(nMsScriptControl, "TI_" & strCodcas, "", oMsScriptCp)
                                        End If
                                    Else
                                        ScriptAssegnaVariabile(nMsScriptControl, "LI_" & strCodcas, "", oMsScriptCp)
                                        ScriptAssegnaVariabile(nMsScriptControl, "TI_" & strCodcas, "", oMsScriptCp)
                                    End If
                                    ' Leaving the loop here is what keeps the first match; without
                                    ' it, a later chosen row would overwrite the I-variables.
                                    Exit For
                                End If
                            Else
                                ' Every other row counts as chosen only through its stored
                                ' cca_selez, and then all its values come from the stored columns.
                                If NTSCStr(.Item("cca_selez")) = "S" Then
                                    ScriptAssegnaVariabile(nMsScriptControl, "AI_" & strCodcas, NTSCStr(.Item("cca_codcas")), oMsScriptCp)
                                    ScriptAssegnaVariabileDouble(nMsScriptControl, "MI_" & strCodcas, NTSCDec(.Item("cca_misura")), oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "SI_" & strCodcas, NTSCStr(.Item("cca_descompcas")), oMsScriptCp)
                                    ScriptAssegnaVariabileDouble(nMsScriptControl, "PI_" & strCodcas, NTSCDec(.Item("cca_prezzo")), oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "DI_" & strCodcas, NTSCStr(.Item("cca_descase")), oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "RI_" & strCodcas, NTSCStr(IIf(NTSCStr(.Item("cca_desridot")) = " ", "", NTSCStr(.Item("cca_desridot")))), oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "CI_" & strCodcas, NTSCStr(.Item("cca_codcascorr")), oMsScriptCp)
                                    bIfMarked = True
                                    If Not nLinguaCorrente = 0 Then
                                        If Not LeggiCaseling(strDitta, NTSCStr(.Item("cca_codconf")), NTSCInt(.Item("cca_casid")), nLinguaCorrente, dtga, dbConn) Then Exit Sub
                                        If dtga.Rows.Count <> 0 Then
                                            ScriptAssegnaVariabile(nMsScriptControl, "LI_" & strCodcas, NTSCStr(IIf(NTSCStr(dtga.Rows(0).Item("cal_descase")) = " ", "", NTSCStr(dtga.Rows(0).Item("cal_descase")))), oMsScriptCp)
                                            ScriptAssegnaVariabile(nMsScriptControl, "TI_" & strCodcas, NTSCStr(IIf(NTSCStr(dtga.Rows(0).Item("cal_desridot")) = " ", "", NTSCStr(dtga.Rows(0).Item("cal_desridot")))), oMsScriptCp)
                                        Else
                                            ScriptAssegnaVariabile(nMsScriptControl, "LI_" & strCodcas, "", oMsScriptCp)
                                            ScriptAssegnaVariabile(nMsScriptControl, "TI_" & strCodcas, "", oMsScriptCp)
                                        End If
                                    Else
                                        ScriptAssegnaVariabile(nMsScriptControl, "LI_" & strCodcas, "", oMsScriptCp)
                                        ScriptAssegnaVariabile(nMsScriptControl, "TI_" & strCodcas, "", oMsScriptCp)
                                    End If
                                    Exit For
                                End If
                            End If
                        End With
                    Next lNr
                    ' Reached when no row was chosen, including the case where the edited row was
                    ' the only one stored as selected and strSelez is not "S"; AI_ is then empty,
                    ' and MI_ and PI_ are zero.
                    If Not bIfMarked Then
                        ScriptAssegnaVariabile(nMsScriptControl, "AI_" & strCodcas, "", oMsScriptCp)
                        ScriptAssegnaVariabileDouble(nMsScriptControl, "MI_" & strCodcas, NTSCDec("0"), oMsScriptCp)
                        ScriptAssegnaVariabile(nMsScriptControl, "SI_" & strCodcas, "", oMsScriptCp)
                        ScriptAssegnaVariabileDouble(nMsScriptControl, "PI_" & strCodcas, NTSCDec("0"), oMsScriptCp)
                        ScriptAssegnaVariabile(nMsScriptControl, "DI_" & strCodcas, "", oMsScriptCp)
                        ScriptAssegnaVariabile(nMsScriptControl, "RI_" & strCodcas, "", oMsScriptCp)
                        ScriptAssegnaVariabile(nMsScriptControl, "CI_" & strCodcas, "", oMsScriptCp)
                        ScriptAssegnaVariabile(nMsScriptControl, "LI_" & strCodcas, "", oMsScriptCp)
                        ScriptAssegnaVariabile(nMsScriptControl, "TI_" & strCodcas, "", oMsScriptCp)
                    End If
                End If
            End If

            ' Rereads the whole instance ordered by cca_livello, cca_posiz and cca_casid, so
            ' variables are assigned level by level and then by position; if two rows share a
            ' code, the later row's assignments run last.
            If Not LeggiTTCompcax(lInstidTTCompcax, strDitta, " ORDER BY cca_livello, cca_posiz, cca_casid", dt, dbConn) Then Exit Sub
            If dt.Rows.Count <> 0 Then
                For lNr As Integer = 0 To dt.Rows.Count - 1
                    With dt.Rows(lNr)
                        ' Rows without a code are skipped entirely, since every variable name in
                        ' this phase is built from cca_codcas.
                        If NTSCStr(.Item("cca_codcas")) <> "" Then

                            ' Applies the same override as the first phase: the edited row's AC_
                            ' is True only when strSelez is "S", and MC_, SC_ and PC_ take
                            ' dMisura, strDescompcas and dPrezzo.
                            If NTSCInt(.Item("cca_casid")) = lCasid Then
                                ScriptAssegnaVariabileBoolean(nMsScriptControl, "AC_" & NTSCStr(.Item("cca_codcas")), IIf(strSelez = "S", True, False), oMsScriptCp)
                                ScriptAssegnaVariabileDouble(nMsScriptControl, "MC_" & NTSCStr(.Item("cca_codcas")), dMisura, oMsScriptCp)
                                ScriptAssegnaVariabile(nMsScriptControl, "SC_" & NTSCStr(.Item("cca_codcas")), strDescompcas, oMsScriptCp)
                                ScriptAssegnaVariabileDouble(nMsScriptControl, "PC_" & NTSCStr(.Item("cca_codcas")), dPrezzo, oMsScriptCp)
                            Else
                                ' Other rows publish their stored values; AC_ is a Boolean here,
                                ' unlike AI_, which holds the chosen code as text.
                                ScriptAssegnaVariabileBoolean(nMsScriptControl, "AC_" & NTSCStr(.Item("cca_codcas")), IIf(NTSCStr(.Item("cca_selez")) = "S", True, False), oMsScriptCp)
                                ScriptAssegnaVariabileDouble(nMsScriptControl, "MC_" & NTSCStr(.Item("cca_codcas")), NTSCDec(.Item("cca_misura")), oMsScriptCp)
                                ScriptAssegnaVariabile(nMsScriptControl, "SC_" & NTSCStr(.Item("cca_codcas")), NTSCStr(.Item("cca_descompcas")), oMsScriptCp)
                                ScriptAssegnaVariabileDouble(nMsScriptControl, "PC_" & NTSCStr(.Item("cca_codcas")), NTSCDec(.Item("cca_prezzo")), oMsScriptCp)
                            End If
                            ' DC_, RC_, CC_ and the translation variables always come from the
                            ' stored row, even for the edited row.
                            ScriptAssegnaVariabile(nMsScriptControl, "DC_" & NTSCStr(.Item("cca_codcas")), NTSCStr(.Item("cca_descase")), oMsScriptCp)
                            ScriptAssegnaVariabile(nMsScriptControl, "RC_" & NTSCStr(.Item("cca_codcas")), NTSCStr(IIf(NTSCStr(.Item("cca_desridot")) = " ", "", NTSCStr(.Item("cca_desridot")))), oMsScriptCp)
                            ' dtga is filled again for each row, so its content belongs to the row
                            ' of the current pass.
                            If Not nLinguaCorrente = 0 Then
                                If Not LeggiCaseling(strDitta, NTSCStr(.Item("cca_codconf")), NTSCInt(.Item("cca_casid")), nLinguaCorrente, dtga, dbConn) Then Exit Sub
                                If dtga.Rows.Count <> 0 Then
                                    ScriptAssegnaVariabile(nMsScriptControl, "LC_" & NTSCStr(.Item("cca_codcas")), NTSCStr(IIf(NTSCStr(dtga.Rows(0).Item("cal_descase")) = " ", "", NTSCStr(dtga.Rows(0).Item("cal_descase")))), oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "TC_" & NTSCStr(.Item("cca_codcas")), NTSCStr(IIf(NTSCStr(dtga.Rows(0).Item("cal_desridot")) = " ", "", NTSCStr(dtga.Rows(0).Item("cal_desridot")))), oMsScriptCp)
                                Else
                                    ScriptAssegnaVariabile(nMsScriptControl, "LC_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "TC_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                End If
                            Else
                                ScriptAssegnaVariabile(nMsScriptControl, "LC_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                ScriptAssegnaVariabile(nMsScriptControl, "TC_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                            End If
                            ScriptAssegnaVariabile(nMsScriptControl, "CC_" & NTSCStr(.Item("cca_codcas")), NTSCStr(.Item("cca_codcascorr")), oMsScriptCp)
                            ' Each edit flag becomes True only for "S"; any other value, including
                            ' empty, gives False.
                            ScriptAssegnaVariabileBoolean(nMsScriptControl, "EP_" & NTSCStr(.Item("cca_codcas")), IIf(NTSCStr(.Item("cca_editprz")) = "S", True, False), oMsScriptCp)
                            ScriptAssegnaVariabileBoolean(nMsScriptControl, "ET_" & NTSCStr(.Item("cca_codcas")), IIf(NTSCStr(.Item("cca_edittesto")) = "S", True, False), oMsScriptCp)
                            ScriptAssegnaVariabileBoolean(nMsScriptControl, "EM_" & NTSCStr(.Item("cca_codcas")), IIf(NTSCStr(.Item("cca_editmis")) = "S", True, False), oMsScriptCp)
                            ScriptAssegnaVariabileBoolean(nMsScriptControl, "ES_" & NTSCStr(.Item("cca_codcas")), IIf(NTSCStr(.Item("cca_editsel")) = "S", True, False), oMsScriptCp)
                            ' A summary row gets its own I-variables, built from its children with
                            ' the same first-chosen rule as the first phase, but named with the
                            ' summary row's code instead of strCodcas.
                            If NTSCStr(.Item("cca_summary")) = "S" Then
                                ' Children are read by passing this row's cca_casid where the
                                ' first phase passed 0.
                                If Not LeggiTTCompcaxPadre(lInstidTTCompcax, strDitta, NTSCInt(.Item("cca_casid")), dtgparent, dbConn) Then Exit Sub
                                If dtgparent.Rows.Count <> 0 Then
                                    ' Reset for each summary row, so that a choice found under an
                                    ' earlier summary row does not suppress the defaults for this
                                    ' one.
                                    bIfMarked = False
                                    For lNr2 As Integer = 0 To dtgparent.Rows.Count - 1
                                        ' Example: summary row "S1" has children C1 (casid 9,
                                        ' cca_selez "S") and C2 (casid 10 = lCasid), with strSelez
                                        ' = "S". C1 is met first, so AI_S1 = "C1" with C1's stored
                                        ' measure and price, and the loop ends before C2.
                                        If NTSCInt(dtgparent.Rows(lNr2).Item("cca_casid")) = lCasid Then
                                            If strSelez = "S" Then
                                                ScriptAssegnaVariabile(nMsScriptControl, "AI_" & NTSCStr(.Item("cca_codcas")), NTSCStr(dtgparent.Rows(lNr2).Item("cca_codcas")), oMsScriptCp)
                                                ScriptAssegnaVariabileDouble(nMsScriptControl, "MI_" & NTSCStr(.Item("cca_codcas")), dMisura, oMsScriptCp)
                                                ScriptAssegnaVariabile(nMsScriptControl, "SI_" & NTSCStr(.Item("cca_codcas")), strDescompcas, oMsScriptCp)
                                                ScriptAssegnaVariabileDouble(nMsScriptControl, "PI_" & NTSCStr(.Item("cca_codcas")), dPrezzo, oMsScriptCp)
                                                ScriptAssegnaVariabile(nMsScriptControl, "DI_" & NTSCStr(.Item("cca_codcas")), NTSCStr(dtgparent.Rows(lNr2).Item("cca_descase")), oMsScriptCp)
                                                ' In this branch RI_ receives cca_desridot as
                                                ' stored, without turning a single space into empty
                                                ' text as the desridot assignments outside the
                                                ' summary branch do.
                                                ScriptAssegnaVariabile(nMsScriptControl, "RI_" & NTSCStr(.Item("cca_codcas")), NTSCStr(dtgparent.Rows(lNr2).Item("cca_desridot")), oMsScriptCp)
                                                ScriptAssegnaVariabile(nMsScriptControl, "CI_" & NTSCStr(.Item("cca_codcas")), NTSCStr(dtgparent.Rows(lNr2).Item("cca_codcascorr")), oMsScriptCp)
                                                bIfMarked = True
                                                If Not nLinguaCorrente = 0 Then
                                                    ' The lookup uses the child's cca_codconf and
                                                    ' cca_casid and fills dtgparentga, so dtga keeps the
                                                    ' translation of the outer row.
                                                    If Not LeggiCaseling(strDitta, NTSCStr(dtgparent.Rows(lNr2).Item("cca_codconf")), NTSCInt(dtgparent.Rows(lNr2).Item("cca_casid")), nLinguaCorrente, dtgparentga, dbConn) Then Exit Sub
                                                    If dtgparentga.Rows.Count <> 0 Then
                                                        ScriptAssegnaVariabile(nMsScriptControl, "LI_" & NTSCStr(.Item("cca_codcas")), NTSCStr(IIf(NTSCStr(dtgparentga.Rows(0).Item("cal_descase")) = " ", "", NTSCStr(dtgparentga.Rows(0).Item("cal_descase")))), oMsScriptCp)
                                                        ScriptAssegnaVariabile(nMsScriptControl, "TI_" & NTSCStr(.Item("cca_codcas")), NTSCStr(IIf(NTSCStr(dtgparentga.Rows(0).Item("cal_desridot")) = " ", "", NTSCStr(dtgparentga.Rows(0).Item("cal_desridot")))), oMsScriptCp)
                                                    Else
                                                        ScriptAssegnaVariabile(nMsScriptControl, "LI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                                        ScriptAssegnaVariabile(nMsScriptControl, "TI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                                    End If
                                                Else
                                                    ScriptAssegnaVariabile(nMsScriptControl, "LI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                                    ScriptAssegnaVariabile(nMsScriptControl, "TI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                                End If
                                                Exit For
                                            End If
                                        Else
                                            ' Children other than the edited one count as chosen
                                            ' only through their stored cca_selez.
                                            If NTSCStr(dtgparent.Rows(lNr2).Item("cca_selez")) = "S" Then
                                                ScriptAssegnaVariabile(nMsScriptControl, "AI_" & NTSCStr(.Item("cca_codcas")), NTSCStr(dtgparent.Rows(lNr2).Item("cca_codcas")), oMsScriptCp)
                                                ScriptAssegnaVariabileDouble(nMsScriptControl, "MI_" & NTSCStr(.Item("cca_codcas")), NTSCDec(dtgparent.Rows(lNr2).Item("cca_misura")), oMsScriptCp)
                                                ScriptAssegnaVariabile(nMsScriptControl, "SI_" & NTSCStr(.Item("cca_codcas")), NTSCStr(dtgparent.Rows(lNr2).Item("cca_descompcas")), oMsScriptCp)
                                                ScriptAssegnaVariabileDouble(nMsScriptControl, "PI_" & NTSCStr(.Item("cca_codcas")), NTSCDec(dtgparent.Rows(lNr2).Item("cca_prezzo")), oMsScriptCp)
                                                ScriptAssegnaVariabile(nMsScriptControl, "DI_" & NTSCStr(.Item("cca_codcas")), NTSCStr(dtgparent.Rows(lNr2).Item("cca_descase")), oMsScriptCp)
                                                ScriptAssegnaVariabile(nMsScriptControl, "RI_" & NTSCStr(.Item("cca_codcas")), NTSCStr(dtgparent.Rows(lNr2).Item("cca_desridot")), oMsScriptCp)
                                                ScriptAssegnaVariabile(nMsScriptControl, "CI_" & NTSCStr(.Item("cca_codcas")), NTSCStr(dtgparent.Rows(lNr2).Item("cca_codcascorr")), oMsScriptCp)
                                                bIfMarked = True
                                                If Not nLinguaCorrente = 0 Then
                                                    If Not LeggiCaseling(strDitta, NTSCStr(dtgparent.Rows(lNr2).Item("cca_codconf")), NTSCInt(dtgparent.Rows(lNr2).Item("cca_casid")), nLinguaCorrente, dtgparentga, dbConn) Then Exit Sub
                                                    If dtgparentga.Rows.Count <> 0 Then
                                                        ScriptAssegnaVariabile(nMsScriptControl, "LI_" & NTSCStr(.Item("cca_codcas")), NTSCStr(IIf(NTSCStr(dtgparentga.Rows(0).Item("cal_descase")) = " ", "", NTSCStr(dtgparentga.Rows(0).Item("cal_descase")))), oMsScriptCp)
                                                        ScriptAssegnaVariabile(nMsScriptControl, "TI_" & NTSCStr(.Item("cca_codcas")), NTSCStr(IIf(NTSCStr(dtgparentga.Rows(0).Item("cal_desridot")) = " ", "", NTSCStr(dtgparentga.Rows(0).Item("cal_desridot")))), oMsScriptCp)
                                                    Else
                                                        ScriptAssegnaVariabile(nMsScriptControl, "LI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                                        ScriptAssegnaVariabile(nMsScriptControl, "TI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                                    End If
                                                Else
                                                    ScriptAssegnaVariabile(nMsScriptControl, "LI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                                    ScriptAssegnaVariabile(nMsScriptControl, "TI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                                End If
                                                Exit For
                                            End If
                                        End If
                                    Next lNr2
                                    ' When no child was chosen, the summary row's I-variables get
                                    ' empty text and zeros.
                                    If Not bIfMarked Then
                                        ScriptAssegnaVariabile(nMsScriptControl, "AI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                        ScriptAssegnaVariabileDouble(nMsScriptControl, "MI_" & NTSCStr(.Item("cca_codcas")), NTSCDec("0"), oMsScriptCp)
                                        ScriptAssegnaVariabile(nMsScriptControl, "SI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                        ScriptAssegnaVariabileDouble(nMsScriptControl, "PI_" & NTSCStr(.Item("cca_codcas")), NTSCDec("0"), oMsScriptCp)
                                        ScriptAssegnaVariabile(nMsScriptControl, "DI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                        ScriptAssegnaVariabile(nMsScriptControl, "RI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                        ScriptAssegnaVariabile(nMsScriptControl, "CI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                        ScriptAssegnaVariabile(nMsScriptControl, "LI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                        ScriptAssegnaVariabile(nMsScriptControl, "TI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                    End If
                                Else
                                    ' A summary row with no children also gets the empty defaults,
                                    ' unlike the first phase, which assigns nothing when its read
                                    ' returns no rows.
                                    ScriptAssegnaVariabile(nMsScriptControl, "AI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                    ScriptAssegnaVariabileDouble(nMsScriptControl, "MI_" & NTSCStr(.Item("cca_codcas")), NTSCDec("0"), oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "SI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                    ScriptAssegnaVariabileDouble(nMsScriptControl, "PI_" & NTSCStr(.Item("cca_codcas")), NTSCDec("0"), oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "DI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "RI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "CI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "LI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                    ScriptAssegnaVariabile(nMsScriptControl, "TI_" & NTSCStr(.Item("cca_codcas")), "", oMsScriptCp)
                                End If
                            End If

                        End If
                    End With
                Next lNr
            End If
        Catch ex As Exception
            ' Any exception is passed to GestError with this object and oApp.InfoError and
            ' rethrown as NTSException; a read returning False, by contrast, leaves the sub with
            ' no error raised.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub

End Class
