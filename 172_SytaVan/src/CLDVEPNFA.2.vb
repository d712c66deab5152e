' Runs the database checks that decide whether a document's effect registrations can be tested or
' re-processed, plus two lookups on the scaden and tabnuma tables. The three TestrielabAndRielab
' overloads first offer the call to a custom class, and if it is not handled each passes False for
' the parameters it lacks to the next, so only the 17-parameter overload builds SQL. That overload
' finds the partita (account, year, series, number) of the registration in prinot. It then queries
' scaden, moviva, prinot, princpag and tabprcr, and on the first hit returns False with a code in
' strErr. Any exception is wrapped in an NTSException built by GestError.
#Region "Imports"

Imports System
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLI
Imports SytaVan.CLDB__TABCDC

#End Region ' Imports

Partial Public Class CLDVEPNFA
    Inherits CLD__BASE

#Region " Testriel/Riel comune "

    ' EPRI
    ' TRUE se eseguibile
    ' Routine unica testriel e rielab
    Public Overridable Overloads Function TestrielabAndRielab(ByVal strDitta As String, ByRef dtrTm As DataRow, ByVal lConto As Integer, ByVal strAnscaden As String, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer, ByVal bInt As Boolean, ByVal bGestStanziamenti As Boolean, ByRef lContOld As Integer, ByRef nAnnoOld As Integer, ByRef strSerieOld As String, ByRef lNumdocOld As Integer, ByRef strErr As String, ByVal bIncassiAnticipatuSuDDT As Boolean) As Boolean

        Try

            ' mycoll carries the arguments in parameter order so the custom handler can read and
            ' change them; index 1 is dtrTm and indexes 9 to 13 are the ByRef outputs copied back
            ' below.
            Dim mycoll As ArrayList
            Dim myRit As Object = Nothing

            ' CUSTOM 
            mycoll = New ArrayList(New Object() {strDitta, dtrTm, lConto, strAnscaden, nAnnpar, strAlfpar, lNumpar, bInt, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, strErr, bIncassiAnticipatuSuDDT})
            ' When the custom class handles the call, only the ByRef arguments are taken back from
            ' mycoll, and myRit is converted with CType to the Boolean result. The standard logic
            ' below is skipped.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), mycoll, myRit) Then
                dtrTm = CType(mycoll.Item(1), DataRow)
                lContOld = CLN__STD.NTSCInt(mycoll.Item(9))
                nAnnoOld = CLN__STD.NTSCInt(mycoll.Item(10))
                strSerieOld = CLN__STD.NTSCStr(mycoll.Item(11))
                lNumdocOld = CLN__STD.NTSCInt(mycoll.Item(12))
                strErr = CLN__STD.NTSCStr(mycoll.Item(13))
                TestrielabAndRielab = CType(myRit, Boolean)
                Exit Function
            End If

            ' Delegates with bGiroEffettiNoChisCli and bProfes set to False. The ByRef arguments
            ' pass straight through, so the caller receives the partita and strErr set by the full
            ' overload.
            TestrielabAndRielab = Me.TestrielabAndRielab(strDitta, dtrTm, lConto, strAnscaden, nAnnpar, strAlfpar, lNumpar, bInt, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, strErr, bIncassiAnticipatuSuDDT, False, False)

        Catch ex As Exception

            ' Exceptions raised here or by the delegated call are rethrown as an NTSException
            ' built by GestError; no SQL text is passed because this overload builds none.
            Throw New NTSException(GestError(ex, Me))

        End Try

    End Function

    ' EPRI
    ' TRUE se eseguibile
    ' Routine unica testriel e rielab
    Public Overridable Overloads Function TestrielabAndRielab(ByVal strDitta As String, ByRef dtrTm As DataRow, ByVal lConto As Integer, ByVal strAnscaden As String, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer, ByVal bInt As Boolean, ByVal bGestStanziamenti As Boolean, ByRef lContOld As Integer, ByRef nAnnoOld As Integer, ByRef strSerieOld As String, ByRef lNumdocOld As Integer, ByRef strErr As String, ByVal bIncassiAnticipatuSuDDT As Boolean, ByVal bGiroEffettiNoChisCli As Boolean) As Boolean

        Try

            Dim mycoll As ArrayList
            Dim myRit As Object = Nothing

            'CUSTOM 
            mycoll = New ArrayList(New Object() {strDitta, dtrTm, lConto, strAnscaden, nAnnpar, strAlfpar, lNumpar, bInt, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, strErr, bIncassiAnticipatuSuDDT, bGiroEffettiNoChisCli})
            ' Same custom hook as the shorter overload, with bGiroEffettiNoChisCli added at index
            ' 15; the copied-back indexes do not change.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), mycoll, myRit) Then
                dtrTm = CType(mycoll.Item(1), DataRow)
                lContOld = CLN__STD.NTSCInt(mycoll.Item(9))
                nAnnoOld = CLN__STD.NTSCInt(mycoll.Item(10))
                strSerieOld = CLN__STD.NTSCStr(mycoll.Item(11))
                lNumdocOld = CLN__STD.NTSCInt(mycoll.Item(12))
                strErr = CLN__STD.NTSCStr(mycoll.Item(13))
                TestrielabAndRielab = CType(myRit, Boolean)
                Exit Function
            End If
            'CUSTOM 

            TestrielabAndRielab = Me.TestrielabAndRielab(strDitta, dtrTm, lConto, strAnscaden, nAnnpar, strAlfpar, lNumpar, bInt, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, strErr, bIncassiAnticipatuSuDDT, bGiroEffettiNoChisCli, False)

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me))

        End Try

    End Function

    ' EPRI
    ' TRUE se eseguibile
    ' Routine unica testriel e rielab
    Public Overridable Overloads Function TestrielabAndRielab(ByVal strDitta As String, ByRef dtrTm As DataRow, ByVal lConto As Integer, ByVal strAnscaden As String, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer, ByVal bInt As Boolean, ByVal bGestStanziamenti As Boolean, ByRef lContOld As Integer, ByRef nAnnoOld As Integer, ByRef strSerieOld As String, ByRef lNumdocOld As Integer, ByRef strErr As String, ByVal bIncassiAnticipatuSuDDT As Boolean, ByVal bGiroEffettiNoChisCli As Boolean, ByVal bProfes As Boolean) As Boolean
        ' strSQL is declared outside the Try so the Catch can pass the last statement built to
        ' GestError.
        Dim strSQL As String = ""
        ' One DataTable is reused for every query and cleared after each; the Finally also clears
        ' it on every exit path.
        Dim dtb As New DataTable
        Dim nPnFllg As Integer = 0

        Try

            Dim mycoll As ArrayList
            Dim myRit As Object = Nothing

            ' CUSTOM 
            mycoll = New ArrayList(New Object() {strDitta, dtrTm, lConto, strAnscaden, nAnnpar, strAlfpar, lNumpar, bInt, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, strErr, bIncassiAnticipatuSuDDT, bGiroEffettiNoChisCli, bProfes})
            ' Custom hook with all 17 arguments; if it handles the call, none of the checks below
            ' run and strErr comes only from the handler.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), mycoll, myRit) Then
                dtrTm = CType(mycoll.Item(1), DataRow)
                lContOld = CLN__STD.NTSCInt(mycoll.Item(9))
                nAnnoOld = CLN__STD.NTSCInt(mycoll.Item(10))
                strSerieOld = CLN__STD.NTSCStr(mycoll.Item(11))
                lNumdocOld = CLN__STD.NTSCInt(mycoll.Item(12))
                strErr = CLN__STD.NTSCStr(mycoll.Item(13))
                TestrielabAndRielab = CType(myRit, Boolean)
                Exit Function
            End If
            ' CUSTOM 

            strErr = ""

            ' pn_riga = 1 takes the first line of a single registration, which gives the partita
            ' the later scaden queries are keyed on.
            strSQL = "SELECT pn_conto, pn_annpar, pn_alfpar, pn_numpar FROM prinot WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND pn_riga = 1"
            ' Because And is not short-circuiting, tm_tipork is read even when
            ' bIncassiAnticipatuSuDDT is False. For tipork "B" with the flag set, the
            ' tm_datregin/tm_numrgin registration is used; otherwise tm_datregef/tm_numregef is
            ' used.
            If bIncassiAnticipatuSuDDT And CLN__STD.NTSCStr(dtrTm("tm_tipork")) = "B" Then
                strSQL = strSQL & " AND pn_datreg = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTm("tm_datregin"))) & " AND pn_numreg = " & dtrTm("tm_numrgin").ToString
            Else
                strSQL = strSQL & " AND pn_datreg = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTm("tm_datregef"))) & " AND pn_numreg = " & dtrTm("tm_numregef").ToString
            End If
            dtb = OpenRecordset(strSQL)
            ' If the registration is found, its partita becomes the output. If it is not found,
            ' the partita passed in is returned unchanged, e.g. lConto, nAnnpar, strAlfpar and
            ' lNumpar become lContOld, nAnnoOld, strSerieOld and lNumdocOld.
            If dtb.Rows.Count > 0 Then
                lContOld = CLN__STD.NTSCInt(dtb.Rows(0).Item("pn_conto"))
                nAnnoOld = CLN__STD.NTSCInt(dtb.Rows(0).Item("pn_annpar"))
                strSerieOld = CLN__STD.NTSCStr(dtb.Rows(0).Item("pn_alfpar"))
                lNumdocOld = CLN__STD.NTSCInt(dtb.Rows(0).Item("pn_numpar"))
            Else
                lContOld = lConto
                nAnnoOld = nAnnpar
                strSerieOld = strAlfpar
                lNumdocOld = lNumpar
            End If
            dtb.Clear()


            ' N.p.2 - Verifico che effetto attivo non abbia segnato sullo scaden almeno un incasso o nota di credito oltre il giro effetto
            If strAnscaden = "N" Then
                ' Se effetto non attivo scadenze o se integrazione dopo il conto apertura
                ' salto il controllo delle note di credito
            Else
                ' Runs only when strAnscaden is not "N", and so do the checks up to the moviva
                ' query. Any scaden row of the partita with the same integration flag that was not
                ' written by the registration chosen at the prinot step returns error "9".
                strSQL = "SELECT sc_conto FROM scaden WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                    " AND sc_conto=" & lContOld & " AND sc_annpar = " & nAnnoOld & " AND sc_alfpar=" & CLN__STD.CStrSQL(strSerieOld) &
                    "  AND sc_numpar = " & lNumdocOld & " AND sc_integr = '" & IIf(bInt, "S", "N").ToString & "' "


                If bIncassiAnticipatuSuDDT And CLN__STD.NTSCStr(dtrTm("tm_tipork")) = "B" Then
                    strSQL = strSQL & " AND not ( sc_datreg=" & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTm("tm_datregin"))) & " AND sc_numreg = " & dtrTm("tm_numrgin").ToString & " )"
                Else
                    strSQL = strSQL & " AND not ( sc_datreg=" & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTm("tm_datregef"))) & " AND sc_numreg = " & dtrTm("tm_numregef").ToString & " )"
                End If
                dtb = OpenRecordset(strSQL)
                If dtb.Rows.Count > 0 Then
                    strErr = "9"
                    TestrielabAndRielab = False
                    Exit Function
                End If

                dtb.Clear()

                ' ------------------------------------------------------------------------

                ' N.p.1b - Verifico che se al giro effetto era associato un incasso, allora almeno uno
                '          dei due deve aver saldato la partita interessata

                strSQL = "SELECT sc_conto FROM scaden WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                        " AND sc_conto = " & lContOld & " AND sc_annpar = " & nAnnoOld & " AND sc_alfpar = " & CLN__STD.CStrSQL(strSerieOld) &
                        "  AND sc_numpar = " & lNumdocOld & " AND sc_integr = '" & IIf(bInt, "S", "N").ToString & "' "

                ' Opens a group that matches settled rows (sc_rgsaldato <> 0), minus those settled
                ' by the registrations tied to the document.
                strSQL = strSQL &
                           " AND ((sc_rgsaldato <> 0"

                ' The three branches cover tm_numrgin only, tm_numregom only, or both being
                ' nonzero. For example, tm_numrgin = 5 with tm_numregom = 0 excludes rows with
                ' sc_rgsaldato = 5 on tm_datregin. When both are zero, nothing is excluded and any
                ' settled row matches.
                If NTSCInt(dtrTm("tm_numrgin")) > 0 Or NTSCInt(dtrTm("tm_numregom")) > 0 Then
                    If NTSCInt(dtrTm("tm_numrgin")) > 0 And NTSCInt(dtrTm("tm_numregom")) = 0 Then
                        strSQL = strSQL & " AND not ( sc_dtsaldato=" & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTm("tm_datregin"))) & " AND sc_rgsaldato = " & dtrTm("tm_numrgin").ToString & " )"
                    End If
                    If NTSCInt(dtrTm("tm_numrgin")) = 0 And NTSCInt(dtrTm("tm_numregom")) > 0 Then
                        strSQL = strSQL & " AND not ( sc_dtsaldato=" & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTm("tm_datregom"))) & " AND sc_rgsaldato = " & dtrTm("tm_numregom").ToString & " )"
                    End If
                    If NTSCInt(dtrTm("tm_numrgin")) > 0 And NTSCInt(dtrTm("tm_numregom")) > 0 Then
                        strSQL = strSQL & " AND not ((" &
                            " sc_dtsaldato=" & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTm("tm_datregom"))) &
                            "            AND sc_rgsaldato = " & dtrTm("tm_numregom").ToString & " ) OR (" &
                            "             sc_dtsaldato=" & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTm("tm_datregin"))) &
                            "            AND sc_rgsaldato = " & dtrTm("tm_numrgin").ToString & " ))"
                    End If
                Else
                End If


                ' Closes the group, which becomes AND ((settled and not excluded) OR (sc_flsaldato
                ' = 'N' AND sc_codincdiff <> 0)). Unsettled rows with a nonzero sc_codincdiff
                ' therefore also match.
                strSQL = strSQL & ") OR (sc_flsaldato = 'N' AND sc_codincdiff <> 0))"


                dtb = OpenRecordset(strSQL)

                ' Any matching row returns error "8".
                If dtb.Rows.Count > 0 Then
                    dtb.Clear()
                    strErr = "8"
                    TestrielabAndRielab = False
                    Exit Function
                End If

                dtb.Clear()


                ' -------------------------------------------------------------------------------
                ' Giro effetto non deve essere bGiroEffettiNoChisCli = True
                If bGiroEffettiNoChisCli Then

                    ' Only when bGiroEffettiNoChisCli is set. Any unsettled debit row ('D') of the
                    ' partita with sc_fldis = 'S', no distinta number and sc_tippaga 1 or 2
                    ' returns error "3".
                    strSQL = "SELECT sc_conto FROM scaden WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                        " AND sc_conto = " & lContOld & " AND sc_annpar = " & nAnnoOld & " AND sc_alfpar = " & CLN__STD.CStrSQL(strSerieOld) &
                        "  AND sc_numpar = " & lNumdocOld & " AND sc_integr = '" & IIf(bInt, "S", "N").ToString &
                        "'  AND sc_fldis = 'S' " &
                        " AND sc_numdist = 0 " &
                        " AND sc_flsaldato = 'N' " &
                        " AND sc_darave = 'D' " &
                        " AND (sc_tippaga = 1" &
                        " OR sc_tippaga = 2)"

                    dtb = OpenRecordset(strSQL)

                    If dtb.Rows.Count > 0 Then
                        dtb.Clear()
                        strErr = "3"
                        TestrielabAndRielab = False
                        Exit Function
                    End If

                    dtb.Clear()

                End If
            End If

            ' -------------------------------------------------------------------------------

            ' Controllo se su movimenti IVA e sulla primanota registrazioni di giro effetto
            strSQL = "SELECT mi_prodef from MOVIVA WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                    " AND mi_prodef = 'D' AND mi_datreg = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTm("tm_datregef"))) &
                    " AND mi_numreg = " & dtrTm("tm_numregef").ToString &
                    " AND mi_integr = '" & IIf(bInt, "S", "N").ToString & "' "

            ' This and the prinot check below run whatever strAnscaden is, and they always use
            ' tm_datregef/tm_numregef, even in the DDT case. Any moviva row of that registration
            ' with mi_prodef = 'D' returns error "1".
            dtb = OpenRecordset(strSQL)

            If dtb.Rows.Count > 0 Then
                dtb.Clear()
                strErr = "1"
                TestrielabAndRielab = False
                Exit Function
            End If

            dtb.Clear()

            ' Any prinot line of the same registration with pn_fllg = 'S' returns error "2".
            strSQL = "SELECT pn_fllg from PRINOT WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                    " AND pn_fllg = 'S' AND pn_datreg = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTm("tm_datregef"))) &
                    " AND pn_numreg = " & dtrTm("tm_numregef").ToString &
                    " AND pn_integr = '" & IIf(bInt, "S", "N").ToString & "' "

            dtb = OpenRecordset(strSQL)

            If dtb.Rows.Count > 0 Then
                dtb.Clear()
                strErr = "2"
                TestrielabAndRielab = False
                Exit Function
            End If

            dtb.Clear()


            ' NELLA PRIMA NOTA PER LA DITTA DEL PROFESSIONISTA NON DEVE ESSERCI LA STESSA DATA DI GIRO EFFETTO SUL FAMIGLIARE
            '  QUESTO PER TUTELARE LA COMPOSIZIONE DEL PARAMETRO RESTITUITO CON IL GRID BOX DI STAMPA

            If bProfes And Not NTSCInt(dtrTm("tm_numregef")) = 0 And Not NTSCStr(dtrTm("tm_tipork")) = "3" Then
                ' Reached only for bProfes with a nonzero tm_numregef and tipork other than "3";
                ' Not applies to each whole comparison. Only the first princpag row linked through
                ' rxp_datregr/rxp_numregr is checked. It passes only if it sits on the same date
                ' with number tm_numregef + 1, e.g. 10 requires 11; otherwise error "4". When
                ' there is no linked row, the check passes.
                strSQL = "SELECT rxp_datreg, rxp_numreg FROM princpag WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND rxp_datregr = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrTm("tm_datregef"))) & " AND rxp_numregr = " & CLN__STD.NTSCInt(dtrTm("tm_numregef"))
                dtb = OpenRecordset(strSQL)
                If dtb.Rows.Count > 0 Then
                    If (NTSCDate(dtb.Rows(0).Item("rxp_datreg")) = NTSCDate(dtrTm("tm_datregef"))) And
                        (NTSCInt(dtb.Rows(0).Item("rxp_numreg")) = NTSCInt(dtrTm("tm_numregef")) + 1) Then
                    Else
                        dtb.Clear()
                        strErr = "4"
                        TestrielabAndRielab = False
                        Exit Function
                    End If
                End If
                dtb.Clear()

                ' Prendo il fil para della PcON: la codice relativa alla Pc che devo analizzare é 1
                strSQL = "SELECT " & _
                            "tb_dtulrc, tb_rgulrc, tb_dtulrip, tb_rgulrip, tb_dtulrpa, tb_rgulrpa " & _
                        " FROM tabprcr WHERE tb_codprcr = 1 AND codditt = " & CLN__STD.CStrSQL(strDitta)
                ' Reads the tabprcr row with code 1. Each of its three date/number pairs is
                ' compared with (tm_datregef, tm_numregef + 1), in the order that yields errors
                ' "5", "6" and "7". A pair fails if its date is later, or if it has the same date
                ' and a number above tm_numregef + 1: with tm_numregef 10, number 12 fails and 11
                ' passes. When there is no row, nothing is checked.
                dtb = OpenRecordset(strSQL)

                If dtb.Rows.Count > 0 Then
                    ' Controllo che la data rich non sia successiva a quella di lettura
                    If (NTSCDate(dtb.Rows(0).Item("tb_dtulrc")) > NTSCDate(dtrTm("tm_datregef"))) Or
                        (NTSCDate(dtb.Rows(0).Item("tb_dtulrc")) = NTSCDate(dtrTm("tm_datregef")) And
                        NTSCInt(dtb.Rows(0).Item("tb_rgulrc")) > (NTSCInt(dtrTm("tm_numregef")) + 1)) Then
                        dtb.Clear()
                        strErr = "5"
                        TestrielabAndRielab = False
                        Exit Function
                    End If

                    ' Controllo che la data di inserimento primanota non sia successiva a quella di lettura
                    If (NTSCDate(dtb.Rows(0).Item("tb_dtulrip")) > NTSCDate(dtrTm("tm_datregef"))) Or
                        (NTSCDate(dtb.Rows(0).Item("tb_dtulrip")) = NTSCDate(dtrTm("tm_datregef")) And
                    NTSCInt(dtb.Rows(0).Item("tb_rgulrip")) > (NTSCInt(dtrTm("tm_numregef")) + 1)) Then
                        dtb.Clear()
                        strErr = "6"
                        TestrielabAndRielab = False
                        Exit Function
                    End If

                    ' Controllo che la data di inserimento prima nota automatica non sia successiva a quella di lettura
                    If (NTSCDate(dtb.Rows(0).Item("tb_dtulrpa")) > NTSCDate(dtrTm("tm_datregef"))) Or
                        (NTSCDate(dtb.Rows(0).Item("tb_dtulrpa")) = NTSCDate(dtrTm("tm_datregef")) And
                        NTSCInt(dtb.Rows(0).Item("tb_rgulrpa")) > (NTSCInt(dtrTm("tm_numregef")) + 1)) Then
                        dtb.Clear()
                        strErr = "7"
                        TestrielabAndRielab = False
                        Exit Function
                    End If
                End If
                dtb.Clear()
            End If

            ' Reaching this point means every applicable check passed and strErr is still the
            ' empty string set before the queries.
            TestrielabAndRielab = True

        Catch ex As Exception

            ' The last statement built is passed to GestError, so the wrapped error shows which
            ' query failed.
            Throw New NTSException(GestError(ex, Me, strSQL))

        Finally

            dtb.Clear()

        End Try

    End Function

#End Region ' Testriel/Riel comune

    ' EPRI
    ' Testo che il documento che sto raggruppando non gia esiste nella tabella di appoggio. Se esiste -> wrongnum tipo 7.
    Public Overridable Function TestNewDoc(ByVal strDitta As String, ByVal lConto As Integer, ByVal bInt As Boolean, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dtb As New DataTable

        Try

            ' Matches any scaden row of the given partita with the same integration flag. The
            ' function returns True only when none exists.
            strSQL = "SELECT sc_conto FROM scaden WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                    " AND sc_conto = " & lConto & " AND sc_annpar = " & nAnnpar & " AND sc_alfpar = " & CLN__STD.CStrSQL(strAlfpar) &
                    "  AND sc_numpar = " & lNumpar & " AND sc_integr = '" & IIf(bInt, "S", "N").ToString & "' "

            dtb = OpenRecordset(strSQL)

            If dtb.Rows.Count <> 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        Finally

            dtb.Clear()

        End Try
    End Function

    ' Recupero il numero di registrazione iva gia contabilizzato (continuazione fatture)
    Public Overridable Function GetNumregivaFromTabnuma(ByVal strDitta As String, ByVal strTiponuma As String, ByVal strSerie As String, ByVal nAnno As Integer, ByRef nRegiva As Integer, ByRef strTregiva As String) As Boolean
        Dim strSQL As String = ""
        Dim dtb As New DataTable

        Try

            ' The outputs are reset first, so a missing tabnuma row leaves 0 and an empty string
            ' alongside the False result.
            nRegiva = 0
            strTregiva = ""

            ' tabnuma is keyed by company, numbering type, series and tb_numcodl, which receives
            ' the year.
            strSQL = "SELECT " &
                        "tb_numval, tb_numflag" &
                    " FROM tabnuma WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                    " AND tb_numtipo = " & CLN__STD.CStrSQL(strTiponuma) &
                    " AND tb_numserie = " & CLN__STD.CStrSQL(strSerie) &
                    " AND tb_numcodl = " & nAnno.ToString

            dtb = OpenRecordset(strSQL)

            ' Only the first matching row is read; tb_numval becomes nRegiva and tb_numflag
            ' becomes strTregiva.
            If dtb.Rows.Count > 0 Then
                nRegiva = CLN__STD.NTSCInt(dtb.Rows(0).Item("tb_numval"))
                strTregiva = CLN__STD.NTSCStr(dtb.Rows(0).Item("tb_numflag"))
                Return True
            Else
                dtb.Clear()
                Return False
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        Finally

            dtb.Clear()

        End Try
    End Function

End Class
