' Looks up the contacts of one company for a lookup grid and returns them in a DataSet table named
' ORGANIG. GetData reads the company name, then joins the SELECT list, the joins and the WHERE
' pieces built by the helper functions into two queries merged by UNION. The first query takes
' contacts that have a matching tabcont row, and the second takes every contact with its
' description taken from organig. Each helper must get the same flags, because the filters refer
' to tables that only CreaJoin adds. At the end, rows whose description starts with a configured
' prefix are removed.
#Region "Imports"
Imports System.Data.Common
Imports SOLNONEX.DataBase
Imports System.Data
Imports System.text
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
#End Region

Public Class CLDPMHLOG
    Inherits CLD__BASE
    ''' <summary>
    ''' Same lookup without the CRM restriction, since it passes bCrmUser False. If an exception
    ''' reaches this level, GestError is called and the result stays False, because the function
    ''' value is never assigned.
    ''' </summary>
    Public Overridable Function GetData(ByVal strDitta As String, _
                            ByVal strCognome As String, _
                            ByVal strCodruaz As String, _
                            ByVal strTipork As String, _
                            ByVal lConto As Integer, _
                            ByVal boptSelOrg0 As Boolean, _
                            ByVal boptSelOrg1 As Boolean, _
                            ByVal boptSelOrg2 As Boolean, _
                            ByVal bOptEnable As Boolean, _
                            ByVal lLead As Integer, _
                            ByRef dsHlog As DataSet) As Boolean
        Try
            GetData = GetData(strDitta, strCognome, strCodruaz, strTipork, lConto, boptSelOrg0, boptSelOrg1, boptSelOrg2, bOptEnable, lLead, dsHlog, False)
        Catch ex As Exception
            Dim objErr As Exception = ex
            GestError(objErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    ''' <summary>
    ''' Returns True when dsHlog has been filled. On failure it throws an NTSException built by
    ''' GestError, which is given strSQL so the query being built or run travels with the error.
    ''' </summary>
    Public Overridable Function GetData(ByVal strDitta As String, _
                            ByVal strCognome As String, _
                            ByVal strCodruaz As String, _
                            ByVal strTipork As String, _
                            ByVal lConto As Integer, _
                            ByVal boptSelOrg0 As Boolean, _
                            ByVal boptSelOrg1 As Boolean, _
                            ByVal boptSelOrg2 As Boolean, _
                            ByVal bOptEnable As Boolean, _
                            ByVal lLead As Integer, _
                            ByRef dsHlog As DataSet, _
                            ByVal bCrmUser As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim strRagSoc As String = ""
        Dim dsTemp As DataSet = Nothing
        ' Read from the AttivaRuoliMultipli option, which defaults to "0" (off). The same value
        ' drives both the orgaruoli join and the role filter, so the filter never refers to a
        ' table that was not joined.
        Dim bRuoliMultipli As Boolean

        Try
            ' The arguments go in parameter order so that a custom implementation can read and
            ' replace them; index 10 holds dsHlog.
            Dim args As New ArrayList(New Object() {strDitta, strCognome, strCodruaz, strTipork, lConto, boptSelOrg0, boptSelOrg1, boptSelOrg2, bOptEnable, lLead, dsHlog, bCrmUser})
            Dim objRes
            ' When a custom function handles the call, its dataset is copied back from args(10)
            ' and its result is returned, skipping all the code below.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod(), args, objRes) Then
                dsHlog = args(10) : Return CBool(objRes)
            End If

            'leggo se è attiva la gestione ruoli multipli
            bRuoliMultipli = CBool(GetSettingBus("OPZIONI", ".", ".", "AttivaRuoliMultipli", "0", ".", "0"))

            'se il cognome è vuoto oppure non finisce con % lo completo con questo carattere
            If Len(strCognome) > 0 Then
                ' Turns the name into a prefix pattern: "Ros" becomes "Ros%", and an empty name
                ' becomes "%". FiltroPerOperatore treats a bare "%" as no name filter.
                If Right(strCognome, 1) <> "%" Then
                    strCognome += "%"
                End If
            Else
                strCognome = "%"
            End If

            'ricavo la ragione sociale
            strSQL = "SELECT tb_azrags1 FROM tabanaz WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            dsTemp = Me.OpenRecordset(strSQL, , "TABANAZ")
            If dsTemp.Tables("TABANAZ").Rows.Count > 0 Then
                strRagSoc = CLN__STD.NTSCStr(dsTemp.Tables("TABANAZ").Rows(0).Item("tb_azrags1"))
            End If

            'creo la query
            strSQL = CreaSelect(strRagSoc) & _
                     ", tabcont.tb_descont, tabcont.tb_descont2 " & _
                     " FROM organig   INNER JOIN tabcont ON tabcont.codditt = organig.codditt AND tabcont.tb_codcont = organig.og_codcont " & _
                     CreaJoin(bRuoliMultipli, bCrmUser) & _
                     " WHERE tabcont.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     FiltroPerTipo(strTipork, lConto, lLead) & _
                     FiltroPerOperatore(strDitta, bOptEnable, boptSelOrg0, boptSelOrg1, bCrmUser, "tabcont.tb_descont", strTipork, strCognome, lConto) & _
                     FiltroRuoliMultipli(strCodruaz, bRuoliMultipli)
            ' The second branch aliases og_descont and og_descont2 to the tabcont names, so the
            ' column lists of both branches match in number and order. UNION also drops rows that
            ' are duplicated across the two branches.
            strSQL = strSQL & " UNION " & _
                     CreaSelect(strRagSoc) & _
                     ", og_descont As tb_descont, og_descont2 As tb_descont2 FROM organig " & _
                     CreaJoin(bRuoliMultipli, bCrmUser) & _
                     " WHERE organig.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     FiltroPerTipo(strTipork, lConto, lLead) & _
                     FiltroPerOperatore(strDitta, bOptEnable, boptSelOrg0, boptSelOrg1, bCrmUser, "og_descont", strTipork, strCognome, lConto) & _
                     FiltroRuoliMultipli(strCodruaz, bRuoliMultipli)

            ' ORDER BY uses the shared alias names, which is why the second branch renames its
            ' columns.
            strSQL = strSQL & " ORDER BY tb_descont, tb_descont2"
            dsHlog = Me.OpenRecordset(strSQL, , "ORGANIG")

            'prendo in considerazione un prefisso della descrizione di un contatto
            If oApp.oGvar.strZoomScartaDescrPrefix <> "" Then
                ' The prefix test ignores case: with prefix "zz", a description "ZZ old contact"
                ' is dropped. AcceptChanges afterwards commits the deletions, so the table only
                ' holds the rows that were kept.
                For Each dr As DataRow In dsHlog.Tables("ORGANIG").Rows
                    If CLN__STD.NTSCStr(dr.Item("tb_descont")).StartsWith(oApp.oGvar.strZoomScartaDescrPrefix, StringComparison.CurrentCultureIgnoreCase) Then
                        dr.Delete()
                    End If
                Next dr
                dsHlog.AcceptChanges()
            End If

            Return True
        Catch ex As Exception
            Dim objErr As Exception = ex
            Throw New NTSException(GestError(objErr, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Supplies defaults when no anagra row matches: xx_conto becomes 0 and xx_ragSoc becomes the
    ''' company name. DISTINCT removes the repeated rows that the orgaruoli join can add, because no
    ''' orgaruoli column is selected.
    ''' </summary>
    Public Overridable Function CreaSelect(ByVal strRagSoc As String) As String
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT DISTINCT " & _
                        "CASE WHEN anagra.an_conto IS NULL THEN 0 ELSE anagra.an_conto END AS xx_conto, " & _
                        "      CASE WHEN anagra.an_descr1 IS NULL THEN " & CLN__STD.CStrSQL(strRagSoc) & " ELSE anagra.an_descr1 END AS xx_ragSoc, " & _
                        "      anagra.an_descr1, organig.og_conto, organig.og_progr, organig.og_sede, " & _
                        "      organig.og_divis, organig.og_rep, tabruaz.tb_desruaz, organig.og_telef, organig.og_fax, organig.og_email, organig.og_cell, " & _
                        "       le_codlead, le_descr1, dd_coddest, dd_nomdest "
        Catch ex As Exception
            Dim objErr As Exception = ex
            Throw New NTSException(GestError(objErr, Me, strSQL, oApp.InfoError, "", False))
        End Try
        Return strSQL
    End Function

    ''' <summary>
    ''' tabruaz is an INNER JOIN, so a contact whose role code has no tabruaz row is left out. The
    ''' other tables are optional, so their columns come back NULL when nothing matches.
    ''' </summary>
    Public Overridable Function CreaJoin(ByVal bRuoliMultipli As Boolean, ByVal bCrmUser As Boolean) As String
        Dim strSQL As String = ""
        Try
            strSQL = strSQL & _
                        " INNER JOIN tabruaz ON tabruaz.tb_codruaz = organig.og_codruaz " & _
                        " LEFT JOIN anagra ON organig.codditt = anagra.codditt AND organig.og_conto = anagra.an_conto " & _
                        " LEFT JOIN leads ON organig.codditt = leads.codditt AND organig.og_codlead = leads.le_codlead " & _
                        " LEFT JOIN destdiv ON organig.codditt = destdiv.codditt AND organig.og_coddest = destdiv.dd_coddest AND organig.og_conto = destdiv.dd_conto "

            If bRuoliMultipli Then
                strSQL = strSQL & " LEFT JOIN orgaruoli ON organig.codditt = orgaruoli.codditt AND organig.og_progr = orgaruoli.og_progr "
            End If

            ' acclead and acccrm are needed by the CRM condition that FiltroPerOperatore adds when
            ' bCrmUser is set.
            If bCrmUser Then
                strSQL = strSQL & _
                    " LEFT JOIN acclead ON acclead.codditt = organig.codditt AND acclead.opcr_codlead = organig.og_codlead " & _
                    " LEFT JOIN acccrm ON acclead.codditt = acccrm.codditt AND acccrm.opcr_alopnome = acclead.opcr_opnome"
            End If

        Catch ex As Exception
            Dim objErr As Exception = ex
            Throw New NTSException(GestError(objErr, Me, strSQL, oApp.InfoError, "", False))
        End Try
        Return strSQL
    End Function

    ''' <summary>
    ''' An empty strTipork adds no condition, so every contact type is returned.
    ''' </summary>
    Public Overridable Function FiltroPerTipo(ByVal strTipork As String, ByVal lConto As Integer, ByVal lLead As Integer) As String
        Dim strSQL As String = ""
        Try
            'in base al tipo di rubrica imposto un filtro di conto appropriato
            If strTipork <> "" Then
                Select Case strTipork
                    Case "L"
                        strSQL = strSQL & " AND organig.og_tipork IN ('L', 'I')"
                    Case "E"
                        strSQL = strSQL & " AND " & "og_nomeserv != ''"
                    Case "O"
                        strSQL = strSQL & " AND " & "og_conto = 0 AND og_codlead = 0 "
                    Case "D"
                        ' With lLead 5 this gives "og_codlead != 0 AND og_codlead = 5". With lLead
                        ' 0 it matches any contact linked to a lead.
                        strSQL = strSQL & " AND " & "og_codlead != 0 " & CLN__STD.NTSCStr(IIf(lLead <> 0, "AND og_codlead = " & lLead, ""))
                    Case "C"
                        strSQL = strSQL & " AND " & "og_conto = " & lConto
                    Case "A"
                        ' Each side excludes zero, so with lConto 0 and lLead 7 only contacts of
                        ' lead 7 match. With both set to 0, nothing matches.
                        strSQL = strSQL & " AND " & "((og_conto = " & lConto & " AND og_conto != 0) " & _
                                                                "OR (og_codlead = " & lLead & " AND og_codlead != 0))"
                    ' An unknown code gives the same filter as "O", which keeps only contacts with
                    ' no account and no lead.
                    Case Else
                        strSQL = strSQL & " AND og_conto = 0 AND og_codlead = 0 "
                End Select
            End If
        Catch ex As Exception
            Dim objErr As Exception = ex
            Throw New NTSException(GestError(objErr, Me, strSQL, oApp.InfoError, "", False))
        End Try
        Return strSQL
    End Function

    Public Overridable Function FiltroRuoliMultipli(ByVal strCodruaz As String, ByVal bRuoliMultipli As Boolean) As String
        Dim strSQL As String = ""
        Try
            'filtro per codice ruolo
            If strCodruaz.Trim <> "" Then
                If bRuoliMultipli Then
                    strSQL = strSQL & " AND (organig.og_codruaz = " & CLN__STD.CStrSQL(strCodruaz) & " OR orgaruoli.og_codruaz = " & CLN__STD.CStrSQL(strCodruaz) & ")"
                Else
                    strSQL = strSQL & " AND organig.og_codruaz = " & CLN__STD.CStrSQL(strCodruaz)
                End If
            End If
        Catch ex As Exception
            Dim objErr As Exception = ex
            Throw New NTSException(GestError(objErr, Me, strSQL, oApp.InfoError, "", False))
        End Try
        Return strSQL
    End Function

    Public Overridable Function FiltroPerOperatore(ByVal strDitta As String, _
                                    ByVal bOptEnable As Boolean, _
                                    ByVal boptSelOrg0 As Boolean, ByVal boptSelOrg1 As Boolean, ByVal bCrmUser As Boolean, _
                                    ByVal strCampo As String, ByVal strTipork As String, ByVal strCognome As String, lConto As Integer) As String
        Dim strSQL As String = ""
        Dim tbVal As New DataTable
        Try
            'filtro sul nome selezionato SOLO SE al filtro "solo gli enabled" è presente il flag "enabled"
            If bOptEnable Then
                If boptSelOrg0 Then
                    strSQL = strSQL & " AND " & CLN__STD.NTSCStr(IIf(strTipork = "L", "og_codlead", "og_conto")) & " = " & lConto
                    If strCognome <> "%" Then
                        strSQL = strSQL & " AND " & strCampo & " LIKE " & CLN__STD.CStrSQL(strCognome)
                    End If
                Else
                    If boptSelOrg1 Then
                        strSQL = strSQL & " AND (" & CLN__STD.NTSCStr(IIf(strTipork = "L", "og_codlead", "og_conto")) & " = " & lConto & " OR (og_conto = 0 AND og_tipork = 'I'))"
                        If strCognome <> "%" Then
                            strSQL = strSQL & " AND " & strCampo & " LIKE " & CLN__STD.CStrSQL(strCognome)
                        End If
                    Else
                        'aggiungo il filtro sulla descrizione del contatto
                        If strCognome <> "%" Then
                            strSQL = strSQL & " AND " & strCampo & " LIKE " & CLN__STD.CStrSQL(strCognome)
                        End If
                    End If
                End If
            Else
                'qui non è spuntato l'enabled e devo appilcare il filtro sul campo DESCRIZIONE del contatto
                If strCognome <> "%" Then
                    strSQL = strSQL & " AND " & strCampo & " LIKE " & CLN__STD.CStrSQL(strCognome)
                End If
            End If

            ' Limits the rows to those the current operator may see in the CRM. strAmm starts at
            ' "N" and becomes "S" only when all of these hold: strTipork is not "L", lConto is
            ' non-zero, the anagra row has an_tipo "F", and accdito marks the user with opdi_amm
            ' "S".
            If bCrmUser Then
                Dim strAmm As String = "N"
                Dim strOpNomeCliPot As String = ""

                'When searching for prospect or customers
                'applying the control on sales managers:
                'If the user is administrator the control is skipped,
                'otherwise the salesmanager of the customer/prospect is used
                '20/11/2017
                If strTipork <> "L" AndAlso lConto <> 0 Then
                    Me.ValCodiceDb(lConto.ToString, strDitta, "ANAGRA", "N", "", tbVal, "", "", "")
                    ' If the lookup leaves tbVal empty, or an_tipo is anything other than "F",
                    ' strAmm stays "N" and strOpNomeCliPot stays empty.
                    If tbVal.Rows.Count > 0 AndAlso CLN__STD.NTSCStr(tbVal.Rows(0).Item("an_tipo")) = "F" Then
                        Dim tbAccDito As DataTable
                        Dim strSQL_accdito As String = "SELECT opdi_amm FROM accdito WHERE codditt = " & _
                                                       CLN__STD.CStrSQL(strDitta) & _
                                                       " AND opdi_opnome = " & CLN__STD.CStrSQL(oApp.User.Nome)
                        tbAccDito = Me.OpenRecordset(strSQL_accdito)
                        If tbAccDito.Rows.Count > 0 AndAlso CLN__STD.NTSCStr(tbAccDito.Rows(0).Item("opdi_amm")) = "S" Then
                            strAmm = "S"
                            strOpNomeCliPot = oApp.User.Nome
                        End If
                    End If
                End If

                ' Contacts with no account and no lead always pass. Any other contact passes
                ' through acclead or acccrm when the operator name equals the current user and
                ' crmvis is "S". When a join found no row, ISNULL substitutes strOpNomeCliPot and
                ' strAmm. For a user marked "S", a missing access row therefore counts as visible.
                ' Otherwise the empty name does not match the user name, so the row fails.
                strSQL = strSQL & " AND ((og_codlead = 0 AND og_conto = 0) " & _
                   "   OR (ISNULL(acclead.opcr_opnome, " & CLN__STD.CStrSQL(strOpNomeCliPot) & ") = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                   " AND ISNULL(acclead.opcr_crmvis, '" & strAmm & "') = 'S') " & _
                   "   OR (ISNULL(acccrm.opcr_opnome, " & CLN__STD.CStrSQL(strOpNomeCliPot) & ") = " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                   " AND ISNULL(acccrm.opcr_crmvis, '" & strAmm & "') = 'S'))"

            End If

        Catch ex As Exception
            Dim objErr As Exception = ex
            Throw New NTSException(GestError(objErr, Me, strSQL, oApp.InfoError, "", False))
        End Try
        Return strSQL
    End Function
End Class
