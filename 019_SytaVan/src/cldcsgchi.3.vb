' Deletes a service call together with the rows that depend on it, and reads the lookup data that
' the call-handling logic needs. Every method builds its SQL by concatenation and runs it through
' Me.Execute or Me.OpenRecordset, which it inherits from CLD__BASE. DeleteChiamata runs the whole
' cascade from the first NNCHIAM row of the DataSet it is given. When the state is "D" it also
' writes the activity log, clears more tables and finally calls AggiornaNnmatrdate. The lookup
' methods report success as a Boolean and return their data through ByRef parameters. Twelve of
' them wrap failures in an NTSException that carries the failing SQL, while LeggiTabpecs,
' LeggiTabtsla and LeggiContoScarico catch every error and return False.
Imports System.Data.Common

Partial Public Class CLDCSGCHI
    Inherits CLD__BASE

    ''' <summary>
    ''' Takes codditt and op_codchia from row 0 of ds.Tables("NNCHIAM"), so that table must exist
    ''' and hold at least one row. It returns False only when the activity log write fails;
    ''' otherwise it returns True or throws. The order of the DELETEs matters: priana, attconscd and
    ''' attprevcd are chosen through subqueries on attconsc and attprevc, so those child deletes
    ''' must run while the parent rows still exist.
    ''' </summary>
    Public Overridable Function DeleteChiamata(ByVal strState As String, ByRef ds As DataSet, ByVal dbConn As DbConnection) As Boolean
        Dim strSQL As String = "", lRetVal As Integer = 0, strValue As String = ""
        Dim bScrivi As Boolean

        ' LA CANCELLAZIONE DELLA CHIAMATA VIA SCRIPT PERMETTE DI NON AVER PIU' DEI CASINI RIGUARDO ANAEXT. ANAEXT VERRA' CANCELLATO DAL TRIGGER QUINDI NON VA PIU' CANCELLATO A MANO DA ORA IN POI

        Try

            ' Cancello tutto anche il log
            ' AUTOMATICO IN SCRIVIACTLOG
            strSQL = "DELETE FROM nnchiam WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & " AND op_codchia = " & ds.Tables("NNCHIAM").Rows(0).Item("op_codchia").ToString
            ' op_codchia is concatenated without CStrSQL, so it is treated as a numeric key.
            ' strSQL keeps this statement until the log step below, which passes it to
            ' ScriviActLog as the logged command.
            lRetVal = Me.Execute(strSQL:=strSQL, dbConn:=dbConn)

            ' The " " default marks the setting as missing. In that case the toolbar flag decides:
            ' ScriviActlogD True gives "-1", which CBool turns into True.
            strValue = GetSettingBus("BSCSGCHI", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
            If strValue = " " Then
                ' Legge la variabile determinata al caricamento della toolbar
                If oApp.ScriviActlogD = True Then
                    strValue = "-1"
                Else
                    strValue = "0"
                End If
            End If
            ' CBool accepts numeric text, so "0" gives False and any other number gives True. Text
            ' that is neither a number nor a boolean throws, and the Catch below turns that into
            ' an NTSException.
            bScrivi = CBool(strValue)

            ' Runs only for the "D" state with logging enabled. The nnchiam row has already been
            ' deleted at this point, so on a log failure the open transaction is rolled back
            ' before returning False. Outside a transaction, that delete stays in place.
            If strState = "D" And bScrivi = True Then
                If ScriviActLog(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString, "BSCSGCHI", "nnchiam", "nnchiam", "", "M", "D", strSQL) = False Then
                    If IsInTrans = True Then AnnullaTrans()
                    Return False
                End If
            End If

            ' uso la query DELETE perchè eventuali passi di trai-scripting cancella a mano passo passo le 2 tabelle
            strSQL = "DELETE FROM nnricambi WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & " AND ri_codchia = " & ds.Tables("NNCHIAM").Rows(0).Item("op_codchia").ToString
            ' Spare parts are linked to the call through ri_codchia rather than op_codchia.
            lRetVal = Me.Execute(strSQL:=strSQL, dbConn:=dbConn)

            ' The priana, priana2 and lavmano cleanup runs only for the "D" state. The other
            ' states still remove activities, estimates and materials.
            If strState = "D" Then
                ' Selects the priana rows referenced through acd_paprogr by the detail lines of
                ' this call's activities, skipping zero progressives. It has to run before the
                ' attconscd and attconsc deletes further down, or the subquery would match
                ' nothing.
                strSQL = "DELETE FROM priana WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & " AND pa_progr IN (" & _
                         "SELECT DISTINCT acd_paprogr FROM attconscd INNER JOIN attconsc ON attconscd.codditt = attconsc.codditt " & _
                         "AND attconscd.acd_codattc = attconsc.ac_codattc WHERE attconsc.codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & _
                         " AND attconsc.ac_codchia = " & ds.Tables("NNCHIAM").Rows(0).Item("op_codchia").ToString & " AND attconscd.acd_paprogr <> 0)"
                lRetVal = Me.Execute(strSQL:=strSQL, dbConn:=dbConn)

                ' cancello priana2
                CancellaPriana2(ds, dbConn)

                ' 21/02/2013 - C_01_056_21
                CancellaLavmano(ds, dbConn)
            End If


            ' Detail lines are found through attconsc, so this must run before the attconsc delete
            ' just below.
            strSQL = "DELETE FROM attconscd WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & _
                     " AND acd_codattc IN (" & _
                     "SELECT ac_codattc FROM attconsc WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & _
                     " AND ac_codchia = " & ds.Tables("NNCHIAM").Rows(0).Item("op_codchia").ToString & ")"
            lRetVal = Me.Execute(strSQL:=strSQL, dbConn:=dbConn)

            ' Removes the activity headers of the call once their detail lines are gone.
            strSQL = "DELETE FROM attconsc WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & _
                     " AND ac_codchia = " & ds.Tables("NNCHIAM").Rows(0).Item("op_codchia").ToString
            lRetVal = Me.Execute(strSQL:=strSQL, dbConn:=dbConn)

            ' Same parent-after-child order as the activities: attprevcd is selected through
            ' attprevc, so it is deleted first.
            strSQL = "DELETE FROM attprevcd WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & _
                     " AND apd_codattp IN " & _
                     " (SELECT ap_codattp FROM attprevc WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & _
                     " AND ap_codchia = " & ds.Tables("NNCHIAM").Rows(0).Item("op_codchia").ToString & ")"
            lRetVal = Me.Execute(strSQL:=strSQL, dbConn:=dbConn)
            strSQL = "DELETE FROM attprevc WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & _
                     " AND ap_codchia = " & ds.Tables("NNCHIAM").Rows(0).Item("op_codchia").ToString
            lRetVal = Me.Execute(strSQL:=strSQL, dbConn:=dbConn)


            ' cancellazione materiale
            strSQL = "DELETE FROM nnchimat WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0).Item("codditt").ToString) & " AND cm_codchia = " & ds.Tables("NNCHIAM").Rows(0).Item("op_codchia").ToString
            ' Last of the per-call tables, keyed by cm_codchia.
            lRetVal = Me.Execute(strSQL:=strSQL, dbConn:=dbConn)


            ' 16/02/2012 - Cancellando la chiamata non può più ripartire l'aggiornamento
            If strState = "D" Then
                ' devo tornare al valore originale, non all'ultimo con data di chiusura inferiore a quella della chiamata cancellata
                AggiornaNnmatrdate(CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0).Item("codditt")), CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0).Item("op_codart", DataRowVersion.Original)), CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0).Item("op_matric1", DataRowVersion.Original)), CLN__STD.NTSCInt(ds.Tables("NNCHIAM").Rows(0).Item("op_codtchi", DataRowVersion.Original)), dbConn, False)
            End If

            Return True

        Catch exc As Exception
            ' Passing the current strSQL means the error report shows the statement that was
            ' running when the failure happened.
            Throw New NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the single nnmatrdate row for a company, article, serial and call type. It deletes
    ''' the existing row, then, unless bDeleteOnly is set, copies in the closed call with the latest
    ''' op_datchiu. DeleteChiamata passes the Original values of article, serial and call type, so
    ''' the key the call was loaded with is used even if those fields were edited. Its nnchiam row
    ''' is already deleted by then, so it cannot be picked.
    ''' </summary>
    Public Overridable Function AggiornaNnmatrdate(ByVal strDitta As String, ByVal strCodart As String, ByVal strMatric As String, ByVal nCodtchi As Integer, ByVal dbConn As DbConnection, ByVal bDeleteOnly As Boolean) As Boolean
        Dim strSQL As String = ""

        Try

            ' A blank article or serial has no date row to maintain, so the call reports success
            ' without touching the table.
            If strCodart.Trim = "" Or strMatric.Trim = "" Then Return True

            ' Clearing every row for the key before the TOP 1 insert leaves at most one row for
            ' that key afterwards.
            strSQL = "DELETE FROM nnmatrdate  WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND rl_codart = " & CLN__STD.CStrSQL(strCodart) & " AND rl_matric = " & CLN__STD.CStrSQL(strMatric) & " AND rl_codtchi = " & nCodtchi.ToString
            Me.Execute(strSQL, dbConn:=dbConn)

            ' With bDeleteOnly the key is left with no row at all.
            If bDeleteOnly Then Return True

            ' Only status 'C' calls with a non-null, non-empty closure date qualify. The newest
            ' date wins, and ties go to the lowest call code. For example, calls 5 and 8 closed on
            ' the same latest date give call 5. If no call qualifies, nothing is inserted.
            strSQL = "INSERT INTO nnmatrdate (codditt, rl_codart, rl_matric, rl_codtchi, rl_dteseg, rl_codchia) " & _
                     " SELECT TOP 1 codditt, op_codart, op_matric1, op_codtchi, op_datchiu, op_codchia " & _
                     " FROM nnchiam WHERE op_status in ('C') AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND op_codart = " & CLN__STD.CStrSQL(strCodart) & _
                     " AND op_matric1 = " & CLN__STD.CStrSQL(strMatric) & _
                     " AND op_codtchi = " & nCodtchi.ToString & _
                     " AND isnull(op_datchiu, '') <> '' ORDER BY op_datchiu DESC, op_codchia ASC "
            Me.Execute(strSQL, dbConn:=dbConn)

            Return True

        Catch exc As Exception
            Throw New NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

    End Function


    ' CONTROLLO CHE IL CONTO NON SIA BLOCCATO
    Public Overridable Function ContoLeadBloccato(ByVal strDitta As String, ByVal lCodlead As Integer) As Boolean
        ' Returns True when the account linked to the lead has an_blocco = 'B'. It returns False
        ' when the lead is missing, has no matching anagra account, or the account is not blocked.
        Dim strSQL As String = ""
        Dim dttRicerca As New DataTable

        Try

            strSQL = "SELECT an_conto FROM anagra INNER JOIN leads " & _
                     "ON anagra.codditt = leads.codditt AND anagra.an_conto = leads.le_conto " & _
                     "WHERE leads.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND leads.le_codlead = " & lCodlead & _
                     " AND an_blocco = 'B'"
            dttRicerca = Me.OpenRecordset(strSQL)

            If dttRicerca.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If
        Catch exc As Exception
            Throw New NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))
        Finally
            ' The Finally block runs after the Return value has been decided, so the table is
            ' always released whatever the outcome.
            dttRicerca.Clear()
            dttRicerca.Dispose()
        End Try
    End Function

    Public Overridable Function LeggiOrganig(ByVal strDitta As String, ByVal lProgr As Integer, ByVal strTipork As String, ByRef strOut As String) As Boolean
        Dim dttTabOrg As New DataTable
        Dim strSQL As String = ""

        Try

            ' strOut is cleared first so that every False path leaves it empty.
            strOut = ""

            ' Progressive 0 means no contact, so no query is run.
            If lProgr = 0 Then Return False

            strSQL = "SELECT og_codcont, tb_descont, tb_descont2, og_descont, og_descont2 FROM organig LEFT JOIN tabcont" & _
                     " ON organig.codditt = tabcont.codditt AND organig.og_codcont = tabcont.tb_codcont" & _
                     " WHERE organig.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND og_progr = " & CStr(lProgr)

            ' A blank strTipork drops the type filter, so any og_tipork with that progressive
            ' matches.
            If strTipork.Trim <> "" Then
                strSQL = strSQL & " AND og_tipork = " & CLN__STD.CStrSQL(strTipork)
            End If

            dttTabOrg = Me.OpenRecordset(strSQL)

            ' Only row 0 is used when the filter matches more than one row.
            If dttTabOrg.Rows.Count = 0 Then Return False

            ' Returns False when all four descriptions are blank, whether the contact type is
            ' coded or free text.
            If CLN__STD.NTSCStr(dttTabOrg.Rows(0).Item("tb_descont")).Trim = "" And _
               CLN__STD.NTSCStr(dttTabOrg.Rows(0).Item("tb_descont2")).Trim = "" And _
               CLN__STD.NTSCStr(dttTabOrg.Rows(0).Item("og_descont")).Trim = "" And _
               CLN__STD.NTSCStr(dttTabOrg.Rows(0).Item("og_descont2")).Trim = "" Then Return False

            ' A zero og_codcont means the contact's own free-text description is used; otherwise
            ' the description from tabcont applies. The two parts are always joined with a space.
            ' For example, tb_descont "Sales" with an empty tb_descont2 gives "Sales ".
            If CLN__STD.NTSCInt(dttTabOrg.Rows(0).Item("og_codcont")) = 0 Then
                strOut = CLN__STD.NTSCStr(dttTabOrg.Rows(0).Item("og_descont")).Trim & " " & CLN__STD.NTSCStr(dttTabOrg.Rows(0).Item("og_descont2")).Trim
            Else
                strOut = CLN__STD.NTSCStr(dttTabOrg.Rows(0).Item("tb_descont")).Trim & " " & CLN__STD.NTSCStr(dttTabOrg.Rows(0).Item("tb_descont2")).Trim
            End If

            Return True

        Catch exc As Exception
            Throw New NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))
        Finally
            dttTabOrg.Clear()
            dttTabOrg.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the tb_codpecs = 1 row through dttTmp. The table is not disposed here, so the caller
    ''' owns it. Any exception is swallowed into False, so a failed query looks the same as a
    ''' missing row.
    ''' </summary>
    Public Overridable Function LeggiTabpecs(ByVal strDitta As String, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM tabpecs WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_codpecs = 1"
            dttTmp = Me.OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then Return False

        Catch
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Unlike the other lookups, this query has no codditt filter. When tabpeve has no row,
    ''' lConclpriv keeps the caller's value, so the caller's initial value acts as the default. The
    ''' result is True unless the query throws.
    ''' </summary>
    Public Overridable Function LeggiTabpeve(ByRef lConclpriv As Integer) As Boolean
        Dim dttTabpeve As New DataTable
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT tb_conclpriv FROM tabpeve WHERE tb_codpeve = 1"
            dttTabpeve = Me.OpenRecordset(strSQL)
            If dttTabpeve.Rows.Count > 0 Then lConclpriv = CLN__STD.NTSCInt(dttTabpeve.Rows(0).Item("tb_conclpriv"))

            Return True

        Catch exc As Exception
            Throw New NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))
        Finally
            dttTabpeve.Clear()
            dttTabpeve.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' With a contract, takes the SLA code of the contract's type, if that SLA has at least one
    ''' non-zero hour count, and writes it to nCodSLA. It returns True even when no row is found,
    ''' leaving nCodSLA unchanged. Without a contract (lNumcontr = 0), it only checks that
    ''' nSLADefault exists with a non-zero count and never assigns nCodSLA. Any error returns False.
    ''' </summary>
    Public Overridable Function LeggiTabtsla(ByVal strDitta As String, ByVal lNumcontr As Integer, ByVal nSLADefault As Integer, ByRef nCodSLA As Integer) As Boolean
        Dim dttTmp As New DataTable
        Dim strSQL As String = ""

        Try

            If lNumcontr <> 0 Then
                strSQL = "SELECT TOP 1 tabtsla.tb_codtsla FROM nncontras " & _
                         "INNER JOIN tabnntc ON nncontras.codditt = tabnntc.codditt AND nncontras.nnc_codnntc = tabnntc.tb_codnntc " & _
                         "INNER JOIN tabtsla ON tabnntc.codditt = tabtsla.codditt AND tabnntc.tb_codtsla = tabtsla.tb_codtsla " & _
                         "WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND nncontras.nnc_numcontr = " & lNumcontr & _
                         " AND tabnntc.tb_codtsla <> 0 AND (tabtsla.tb_ngioorebas <> 0 OR tabtsla.tb_ngiooremed <> 0 OR tabtsla.tb_ngioorealt <> 0)"

                dttTmp = Me.OpenRecordset(strSQL)
                If dttTmp.Rows.Count <> 0 Then nCodSLA = CLN__STD.NTSCInt(dttTmp.Rows(0).Item("tb_codtsla"))

            Else

                strSQL = "SELECT tb_codtsla FROM tabtsla WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND tb_codtsla = " & nSLADefault & " AND (tb_ngioorebas <> 0 OR tb_ngiooremed <> 0 OR tb_ngioorealt <> 0)"
                dttTmp = Me.OpenRecordset(strSQL)
                ' For example, lNumcontr 0 with an nSLADefault whose three hour counts are all
                ' zero returns False.
                If dttTmp.Rows.Count = 0 Then Return False

            End If

            Return True

        Catch
            Return False
        Finally
            dttTmp.Clear()
            dttTmp.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Finds the default warehouse and stock cause of an account through its tabtpbf type. The
    ''' account must not be blocked ('B') and must have a type and a payment code. The type must
    ''' define both a warehouse and a cause. Errors and missing rows both return False, and dttTmp
    ''' is left for the caller to dispose.
    ''' </summary>
    Public Overridable Function LeggiContoScarico(ByVal strDitta As String, ByVal lContoScarico As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tb_tmagazz, tb_tcaumag, tb_desmaga, tb_descaum FROM " & _
                     "((anagra INNER JOIN tabtpbf ON anagra.codditt = tabtpbf.codditt AND anagra.an_codtpbf = tabtpbf.tb_codtpbf)" & _
                     " INNER JOIN tabmaga ON tabtpbf.codditt = tabmaga.codditt AND tabtpbf.tb_tmagazz = tabmaga.tb_codmaga)" & _
                     " INNER JOIN tabcaum ON tabtpbf.tb_tcaumag = tabcaum.tb_codcaum " & _
                     "WHERE anagra.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND anagra.an_conto = " & lContoScarico & _
                     " AND anagra.an_codtpbf <> 0 AND anagra.an_blocco <> 'B' AND anagra.an_codpag <> 0" & _
                     " AND tabtpbf.tb_tmagazz <> 0 AND tabtpbf.tb_tcaumag <> 0"

            dttTmp = Me.OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then Return False

        Catch
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Returns the billing account of the lead's account and that account's description, read
    ''' through a second anagra alias. A zero an_contfatt or an unknown lead gives False; query
    ''' errors are thrown rather than swallowed.
    ''' </summary>
    Public Overridable Function RitornaContoFatturazione(ByVal strDitta As String, ByVal lCodlead As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT anagra.an_contfatt As Contofat, anagra_1.an_descr1 As Descontofat" & _
                     " FROM anagra INNER JOIN leads ON anagra.codditt = leads.codditt AND anagra.an_conto = leads.le_conto" & _
                     " INNER JOIN anagra As anagra_1 ON anagra.codditt = anagra_1.codditt AND anagra.an_contfatt = anagra_1.an_conto" & _
                     " WHERE leads.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND leads.le_codlead = " & lCodlead & _
                     " AND anagra.an_contfatt <> 0"

            dttTmp = Me.OpenRecordset(strSQL)
            If dttTmp.Rows.Count = 0 Then Return False

        Catch exc As Exception
            Throw New NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

        Return True

    End Function

    ''' <summary>
    ''' strDataTmp stays "" when the article and serial have no nnmatrics row, and the method still
    ''' returns True. An empty result therefore means either no row or an empty release date.
    ''' </summary>
    Public Overridable Function RitornaDataRilascio(ByVal strDitta As String, ByVal strCodart As String, ByVal strMatric As String, ByRef strDataTmp As String) As Boolean
        Dim dttCliAna As New DataTable
        Dim strSQL As String = ""

        Try
            strDataTmp = ""

            strSQL = "SELECT rl_dtrilascio FROM nnmatrics WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND rl_codart = " & CLN__STD.CStrSQL(strCodart) & _
                     " AND rl_matric = " & CLN__STD.CStrSQL(strMatric)
            dttCliAna = Me.OpenRecordset(strSQL)

            If dttCliAna.Rows.Count > 0 Then
                strDataTmp = CLN__STD.NTSCStr(dttCliAna.Rows(0).Item("rl_dtrilascio"))
            End If

            Return True

        Catch exc As Exception
            Throw New NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))
        Finally
            dttCliAna.Clear()
            dttCliAna.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Reads the extra-data rows of type 'L' for a lead, with account and destination both zero.
    ''' strLead is converted to an integer before it goes into the SQL. ds is replaced by a new
    ''' DataSet with an ANAEXT table, which may be empty; the result is still True.
    ''' </summary>
    Public Overridable Function GetAnaext(ByVal strDitta As String, ByVal strLead As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM anaext WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ax_conto = 0" & _
                     " AND ax_coddest = 0 AND ax_codlead = " & CLN__STD.NTSCInt(strLead).ToString & " AND ax_tipork = 'L'"
            ds = Me.OpenRecordset(strSQL, strTable:="ANAEXT", dsIn:=Nothing)

            Return True
        Catch exc As Exception
            Throw New NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Loads the serial record with its article description and the assigned contact's
    ''' descriptions, read from organig through rl_incarass. Both joins are LEFT, so the serial row
    ''' comes back even without a matching article or contact. ds is replaced by a new DataSet
    ''' holding NNMATRICS.
    ''' </summary>
    Public Overridable Function VdmgGetNnmatrics(ByVal strDitta As String, ByVal strVdmgCodart As String, ByVal strVdmgMatric As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT nnmatrics.*, ar_descr, og_descont, og_descont2 FROM (nnmatrics LEFT JOIN artico ON nnmatrics.codditt = artico.codditt" & _
                     " AND nnmatrics.rl_codart = artico.ar_codart) LEFT JOIN organig ON nnmatrics.codditt = organig.codditt" & _
                     " AND nnmatrics.rl_incarass = organig.og_progr" & _
                     " WHERE nnmatrics.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND nnmatrics.rl_codart = " & CLN__STD.CStrSQL(strVdmgCodart) & _
                     " AND nnmatrics.rl_matric = " & CLN__STD.CStrSQL(strVdmgMatric)

            ds = Me.OpenRecordset(strSQL, strTable:="NNMATRICS", dsIn:=Nothing)

            Return True
        Catch exc As Exception
            Throw New NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Lists the contracts with status A, C or S whose renewals have nnr_statusp 'C' and whose
    ''' movement lines cover this article and serial. Inner joins drop contracts that lack an
    ''' account or contract type. One row is returned per matching movement line, so a contract can
    ''' appear more than once.
    ''' </summary>
    Public Overridable Function GetDataVdmg(ByVal strDitta As String, ByVal strVdmgCodart As String, ByVal strVdmgMatric As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT nnc_numcontr, nnc_clifor, nnc_conto, nnc_datascan, nnc_status, nnc_codnntc, nnc_note, an_descr1, nnr_datascad, tb_desnntc" & _
                     " FROM (((nncontras INNER JOIN nnrinnovi ON nncontras.codditt = nnrinnovi.codditt" & _
                     " AND nncontras.nnc_numcontr = nnrinnovi.nnr_numcontr)" & _
                     " INNER JOIN nnmovctra ON nnmovctra.codditt = nnrinnovi.codditt AND nnmovctra.nnr_numcontr = nnrinnovi.nnr_numcontr" & _
                     " AND nnmovctra.nnr_rinnid = nnrinnovi.nnr_rinnid) INNER JOIN anagra ON nncontras.codditt = anagra.codditt" & _
                     " AND nncontras.nnc_conto = anagra.an_conto) INNER JOIN tabnntc ON nncontras.codditt = tabnntc.codditt" & _
                     " AND nncontras.nnc_codnntc = tabnntc.tb_codnntc" & _
                     " WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND nncontras.nnc_status IN ('A', 'C', 'S') AND nnrinnovi.nnr_statusp = 'C'" & _
                     " AND nnmovctra.nnr_codart = " & CLN__STD.CStrSQL(strVdmgCodart) & _
                     " AND nnmovctra.nnr_matric = " & CLN__STD.CStrSQL(strVdmgMatric) & _
                     " ORDER BY nncontras.nnc_numcontr, nnmovctra.nnr_codart, nnmovctra.nnr_matric"

            ds = Me.OpenRecordset(strSQL, strTable:="NNCONTRAS", dsIn:=Nothing)

            Return True
        Catch exc As Exception
            Throw New NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Counterpart of GetAnaext for article and serial data: type 'M' rows with lead, account and
    ''' destination all zero. The result goes into a fresh ANAEXT table.
    ''' </summary>
    Public Overridable Function GetAnaext2(ByVal strDitta As String, ByVal strVdmgCodart As String, ByVal strVdmgMatric As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM anaext WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ax_conto = 0" & _
                     " AND ax_coddest = 0 AND ax_codlead = 0 AND ax_tipork = 'M'" & _
                     " AND ax_codart = " & CLN__STD.CStrSQL(strVdmgCodart) & " AND ax_matric = " & CLN__STD.CStrSQL(strVdmgMatric)
            ds = Me.OpenRecordset(strSQL, strTable:="ANAEXT", dsIn:=Nothing)

            Return True
        Catch exc As Exception
            Throw New NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' An lCodattp of -1 removes the activity filter, so any offer for the call matches.
    ''' </summary>
    Public Overridable Function GetOfferta(ByVal strDitta As String, ByVal lCodchia As Integer, ByVal lCodattp As Integer, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 * FROM testoff WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND td_codchia = " & lCodchia
            If lCodattp <> -1 Then strSQL = strSQL & " AND td_codattp = " & lCodattp

            ' The ascending keys come first, so TOP 1 picks the highest number and version only
            ' among offers that share the first type, year and series. For example, number 12 in
            ' versions 1 and 2 of the same series gives version 2.
            strSQL += " ORDER BY codditt, td_tipork, td_anno, td_serie, td_numord DESC, td_vers DESC"

            ds = Me.OpenRecordset(strSQL, strTable:="TESTOFF", dsIn:=Nothing)

            Return True
        Catch exc As Exception
            Throw New NTSException(CLN__STD.GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

    End Function

End Class
