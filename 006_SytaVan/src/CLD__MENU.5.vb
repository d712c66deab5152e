' Answers CRM access questions for the current user and runs a few small session and server
' queries. Four lookups start from an offer, opportunity, activity or order: each reads the
' record's lead code and asks CercaAccessiCrmDaLead about it. Only if that grants access does it
' run a permission join from the record through acccrm and accdito. CercaAccessiCrmDaTablsel skips
' the lead step. Each lookup returns the view right and reports the modify right through ByRef
' bAccmod. ValidaOpnomeInc decides whether a responsible operator may be replaced, while
' GetAccCrm, ResetTtkeys and GetSQLServerVersion are standalone reads or deletes built as
' concatenated SQL with CStrSQL for text values.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports SytaVan.CLN__STD
Partial Public Class CLD__MENU
    Inherits CLD__BASE

    '---------------------------------------------------------------------------------------
    ' Procedure : CercaAccessiCrmDaTestoff
    ' DateTime  : 13/04/2018
    ' Purpose   : Cerca gli accessi dell'utente in oggetto secondo la gestione CRM partendo da
    '             Testoff
    '---------------------------------------------------------------------------------------
    Public Function CercaAccessiCrmDaTestoff(ByVal strCodditt As String, _
                                             ByVal strTipork As String, _
                                             ByVal nAnno As Integer, _
                                             ByVal strSerie As String, _
                                             ByVal lNumord As Integer, _
                                             ByVal lVers As Integer, _
                                             Optional ByRef bAccmod As Boolean = False) As Boolean
        '---
        Dim strSQL As String = ""
        Dim rstOut As New DataTable
        Dim nLead As Integer = 0
        Dim bAccLead As Boolean = False
        '---
        Try
            ' Both outputs start False, so the early exits below and any path that does not set
            ' them report no access.
            CercaAccessiCrmDaTestoff = False
            bAccmod = False

            ' Reads the lead linked to the offer identified by company, type, year, series, number
            ' and version. If no offer matches, Rows(0) throws and the Catch rethrows it as
            ' NTSException.
            strSQL = "SELECT td_codlead FROM testoff " & _
                     " WHERE testoff.codditt = " & CStrSQL(strCodditt) & _
                     " AND testoff.td_tipork = " & CStrSQL(strTipork) & _
                     " AND testoff.td_anno = " & nAnno & _
                     " AND testoff.td_serie = " & CStrSQL(strSerie) & _
                     " AND testoff.td_numord = " & lNumord & _
                     " AND testoff.td_vers = " & lVers

            rstOut = Me.OpenRecordset(strSQL)
            nLead = CLN__STD.NTSCInt(rstOut.Rows(0).Item("td_codlead"))
            ' The same DataTable variable is reassigned by the next OpenRecordset, so it is
            ' cleared here first.
            rstOut.Clear()

            ' The lead check gates everything: if CercaAccessiCrmDaLead denies the current user
            ' the lead, the offer is denied without looking at its responsible operator. bAccmod
            ' is passed in, and whatever value it holds after this call is the first condition of
            ' the modify check further down.
            bAccLead = CercaAccessiCrmDaLead(strCodditt, oApp.User.Nome, nLead, bAccmod)
            If Not bAccLead Then
                bAccmod = False
                CercaAccessiCrmDaTestoff = False
                Exit Function
            End If

            'Aggiungere al filtro che deve avere l'utente il permesso di visualizzazioneche non è posseduto dal crm 
            'l'utente ma da tutti.    per il 27662
            strSQL = "SELECT acccrm.opcr_crmvis As VisCrm, acccrm.opcr_crmmod As ModCrm, accdito.opdi_crmvis As VisDitt, accdito.opdi_crmmod As ModDitt" & _
                     " FROM ((testoff INNER JOIN acccrm ON testoff.codditt = acccrm.codditt" & _
                     " AND testoff.td_opnomeinc = acccrm.opcr_alopnome)" & _
                     " INNER JOIN accdito ON acccrm.codditt = accdito.codditt" & _
                     " AND acccrm.opcr_opnome = accdito.opdi_opnome)" & _
                     " WHERE testoff.codditt = " & CStrSQL(strCodditt) & _
                     " AND testoff.td_tipork = " & CStrSQL(strTipork) & _
                     " AND testoff.td_anno = " & nAnno & _
                     " AND testoff.td_serie = " & CStrSQL(strSerie) & _
                     " AND testoff.td_numord = " & lNumord & _
                     " AND testoff.td_vers = " & lVers & _
                     " AND acccrm.opcr_opnome = " & CStrSQL(oApp.User.Nome) & _
                     " AND accdito.opdi_abilit = 'S' AND acccrm.opcr_crmvis = 'S' " & _
                     " ORDER BY VisCrm DESC, ModCrm DESC, VisDitt DESC, ModDitt DESC"

            ' One row comes back per acccrm/accdito pairing that links the current user
            ' (opcr_opnome) to the offer's responsible operator (opcr_alopnome), limited to
            ' enabled accdito rows and acccrm rows with view 'S'. Sorting each flag descending
            ' puts 'S' before 'N', so row 0 is the most permissive pairing: with rows (S,N,S,N)
            ' and (S,S,S,S), row 0 is the second.
            rstOut = Me.OpenRecordset(strSQL)

            ' No pairing means the user is not linked to the responsible operator, so both results
            ' are False even though the lead was granted.
            If rstOut.Rows.Count = 0 Then
                bAccmod = False
                CercaAccessiCrmDaTestoff = False
                Exit Function
            End If

            ' View needs all three grants: the lead, the acccrm view flag and the accdito view
            ' flag of the best row.
            If bAccLead And rstOut.Rows(0).Item("VisCrm").ToString = "S" And rstOut.Rows(0).Item("VisDitt").ToString = "S" Then
                CercaAccessiCrmDaTestoff = True
            End If
            ' Modify needs the modify right still set after the lead call plus both modify flags
            ' of row 0. For example, lead modify True, ModCrm 'S' and ModDitt 'N' gives bAccmod
            ' False while the view result can still be True.
            If bAccmod And rstOut.Rows(0).Item("ModCrm").ToString = "S" And rstOut.Rows(0).Item("ModDitt").ToString = "S" Then
                bAccmod = True
            Else
                bAccmod = False
            End If

        Catch ex As Exception
            ' GestError receives the last SQL text assigned, so the NTSException shows which of
            ' the queries failed.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            ' Finally clears the table on every path, including the early Exit Function branches.
            rstOut.Clear()
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : CercaAccessiCrmDaOpportun
    ' DateTime  : 26/03/2018
    ' Purpose   : Cerca gli accessi dell'utente in oggetto secondo la gestione CRM
    '---------------------------------------------------------------------------------------
    Public Function CercaAccessiCrmDaOpportun(ByVal strCodditt As String, _
                                               ByVal lOpportun As Integer, _
                                               Optional ByRef bAccmod As Boolean = False) As Boolean
        '---
        Dim strSQL As String = ""
        Dim rstOut As New DataTable
        Dim nLead As Integer = 0
        Dim bAccLead As Boolean = False
        '---
        Try
            CercaAccessiCrmDaOpportun = False
            bAccmod = False

            ' Same flow as CercaAccessiCrmDaTestoff, keyed by company and opportunity code. A
            ' missing opportunity makes Rows(0) throw into the Catch.
            strSQL = "SELECT op_codlead FROM opportun " & _
                      " WHERE codditt = " & CStrSQL(strCodditt) & _
                      " AND op_codoppo = " & lOpportun.ToString

            rstOut = Me.OpenRecordset(strSQL)
            nLead = CLN__STD.NTSCInt(rstOut.Rows(0).Item("op_codlead"))
            rstOut.Clear()

            ' A lead denial ends the check here, with both outputs False.
            bAccLead = CercaAccessiCrmDaLead(strCodditt, oApp.User.Nome, nLead, bAccmod)
            If Not bAccLead Then
                bAccmod = False
                CercaAccessiCrmDaOpportun = False
                Exit Function
            End If

            'Aggiungere al filtro che deve avere l'utente il permesso di visualizzazioneche non è posseduto dal crm 
            'l'utente ma da tutti.    per il 27662
            strSQL = "SELECT acccrm.opcr_crmvis As VisCrm, acccrm.opcr_crmmod As ModCrm, accdito.opdi_crmvis As VisDitt, accdito.opdi_crmmod As ModDitt" & _
                     " FROM ((opportun INNER JOIN acccrm ON opportun.codditt = acccrm.codditt" & _
                     " AND opportun.op_opnomeinc = acccrm.opcr_alopnome)" & _
                     " INNER JOIN accdito ON acccrm.codditt = accdito.codditt" & _
                     " AND acccrm.opcr_opnome = accdito.opdi_opnome)" & _
                     " WHERE opportun.codditt = " & CStrSQL(strCodditt) & _
                     " AND opportun.op_codoppo = " & lOpportun.ToString & _
                     " AND acccrm.opcr_opnome = " & CStrSQL(oApp.User.Nome) & _
                     " AND accdito.opdi_abilit = 'S' AND acccrm.opcr_crmvis = 'S' " & _
                     " ORDER BY VisCrm DESC, ModCrm DESC, VisDitt DESC, ModDitt DESC"

            ' Links the opportunity's op_opnomeinc to the current user through acccrm and accdito.
            ' The descending sort puts the most permissive row first.
            rstOut = Me.OpenRecordset(strSQL)

            If rstOut.Rows.Count = 0 Then
                bAccmod = False
                CercaAccessiCrmDaOpportun = False
                Exit Function
            End If

            ' View requires the lead grant and 'S' in both VisCrm and VisDitt of row 0.
            If bAccLead And rstOut.Rows(0).Item("VisCrm").ToString = "S" And rstOut.Rows(0).Item("VisDitt").ToString = "S" Then
                CercaAccessiCrmDaOpportun = True
            End If
            ' Modify stays True only when the lead call left it True and both ModCrm and ModDitt
            ' are 'S'.
            If bAccmod And rstOut.Rows(0).Item("ModCrm").ToString = "S" And rstOut.Rows(0).Item("ModDitt").ToString = "S" Then
                bAccmod = True
            Else
                bAccmod = False
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            rstOut.Clear()
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : CercaAccessiCrmDaCract
    ' DateTime  : 26/03/2018
    ' Purpose   : Cerca gli accessi dell'utente in oggetto secondo la gestione CRM
    '---------------------------------------------------------------------------------------
    Public Function CercaAccessiCrmDaCract(ByVal strCodditt As String, _
                                             ByVal lCodCract As Integer, _
                                             Optional ByRef bAccmod As Boolean = False) As Boolean
        '---
        Dim strSQL As String = ""
        Dim rstOut As New DataTable
        Dim nLead As Integer = 0
        Dim bAccLead As Boolean = False
        '---
        Try
            CercaAccessiCrmDaCract = False
            bAccmod = False

            ' Same flow for a CRM activity, keyed by company and ca_codcrac. A missing activity
            ' makes Rows(0) throw into the Catch.
            strSQL = "SELECT ca_codlead FROM cract " & _
                      " WHERE codditt = " & CStrSQL(strCodditt) & _
                      " AND ca_codcrac = " & lCodCract.ToString

            rstOut = Me.OpenRecordset(strSQL)
            nLead = CLN__STD.NTSCInt(rstOut.Rows(0).Item("ca_codlead"))
            rstOut.Clear()

            ' The activity inherits its lead's access first; without it, nothing else is checked.
            bAccLead = CercaAccessiCrmDaLead(strCodditt, oApp.User.Nome, nLead, bAccmod)
            If Not bAccLead Then
                bAccmod = False
                CercaAccessiCrmDaCract = False
                Exit Function
            End If

            'Aggiungere al filtro che deve avere l'utente il permesso di visualizzazioneche non è posseduto dal crm 
            'l'utente ma da tutti.    per il 27662
            strSQL = "SELECT acccrm.opcr_crmvis As VisCrm, acccrm.opcr_crmmod As ModCrm, accdito.opdi_crmvis As VisDitt, accdito.opdi_crmmod As ModDitt" & _
                     " FROM ((cract INNER JOIN acccrm ON cract.codditt = acccrm.codditt" & _
                     " AND cract.ca_opnomeinc = acccrm.opcr_alopnome)" & _
                     " INNER JOIN accdito ON acccrm.codditt = accdito.codditt" & _
                     " AND acccrm.opcr_opnome = accdito.opdi_opnome)" & _
                     " WHERE cract.codditt = " & CStrSQL(strCodditt) & _
                     " AND cract.ca_codcrac = " & lCodCract.ToString & _
                     " AND acccrm.opcr_opnome = " & CStrSQL(oApp.User.Nome) & _
                     " AND accdito.opdi_abilit = 'S' AND acccrm.opcr_crmvis = 'S' " & _
                     " ORDER BY VisCrm DESC, ModCrm DESC, VisDitt DESC, ModDitt DESC"

            ' Links the activity's ca_opnomeinc to the current user through acccrm and accdito,
            ' with the most permissive row first.
            rstOut = Me.OpenRecordset(strSQL)

            If rstOut.Rows.Count = 0 Then
                bAccmod = False
                CercaAccessiCrmDaCract = False
                Exit Function
            End If

            ' Row 0 decides both results, as in the other lookups.
            If bAccLead And rstOut.Rows(0).Item("VisCrm").ToString = "S" And rstOut.Rows(0).Item("VisDitt").ToString = "S" Then
                CercaAccessiCrmDaCract = True
            End If
            If bAccmod And rstOut.Rows(0).Item("ModCrm").ToString = "S" And rstOut.Rows(0).Item("ModDitt").ToString = "S" Then
                bAccmod = True
            Else
                bAccmod = False
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            rstOut.Clear()
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : CercaAccessiCrmDaTablsel
    ' DateTime  : 01/08/2018
    ' Purpose   : Cerca gli accessi dell'utente in oggetto secondo la gestione CRM in tablsel
    '---------------------------------------------------------------------------------------
    Public Function CercaAccessiCrmDaTablsel(ByVal strCodditt As String, _
                                             ByVal lCodlsel As Integer, _
                                             Optional ByRef bAccmod As Boolean = False) As Boolean
        '---
        Dim strSQL As String = ""
        Dim rstOut As New DataTable
        '---
        Try
            CercaAccessiCrmDaTablsel = False
            bAccmod = False

            ' There is no lead step here: access comes only from the list entry's tb_opnomeinc,
            ' linked to the current user through acccrm and accdito. Unlike the other lookups,
            ' this query does not require opdi_abilit or opcr_crmvis to be 'S'. Row 0 can
            ' therefore carry 'N' flags, and the checks below decide.
            strSQL = "SELECT acccrm.opcr_crmvis As VisCrm, acccrm.opcr_crmmod As ModCrm, accdito.opdi_crmvis As VisDitt, accdito.opdi_crmmod As ModDitt" & _
                     " FROM (tablsel INNER JOIN acccrm ON tablsel.codditt = acccrm.codditt" & _
                     " AND tablsel.tb_opnomeinc = acccrm.opcr_alopnome)" & _
                     " INNER JOIN accdito ON acccrm.codditt = accdito.codditt" & _
                     " AND acccrm.opcr_opnome = accdito.opdi_opnome" & _
                     " WHERE tablsel.codditt = " & CStrSQL(strCodditt) & _
                     " AND tablsel.tb_codlsel = " & lCodlsel & _
                     " AND acccrm.opcr_opnome = " & CStrSQL(oApp.User.Nome) & _
                     " ORDER BY VisCrm DESC, ModCrm DESC, VisDitt DESC, ModDitt DESC"

            rstOut = Me.OpenRecordset(strSQL)

            ' No pairing leaves both outputs False from their start values.
            If rstOut.Rows.Count = 0 Then
                CercaAccessiCrmDaTablsel = False
                Exit Function
            End If

            If rstOut.Rows(0).Item("VisCrm").ToString = "S" And rstOut.Rows(0).Item("VisDitt").ToString = "S" Then
                CercaAccessiCrmDaTablsel = True
            End If
            ' Modify is tested independently of view: a row with VisCrm 'N' but ModCrm and ModDitt
            ' 'S' returns False with bAccmod True. bAccmod only starts False and is never cleared
            ' afterwards.
            If rstOut.Rows(0).Item("ModCrm").ToString = "S" And rstOut.Rows(0).Item("ModDitt").ToString = "S" Then
                bAccmod = True
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            rstOut.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Checks the current user's CRM access to an order. It uses the lead of the order's customer
    ''' account and the order's agent code instead of a responsible operator.
    ''' </summary>
    Public Function CercaAccessiCrmDaTestord(ByVal strCodditt As String, _
                                             ByVal strTipork As String, _
                                             ByVal nAnno As Integer, _
                                             ByVal strSerie As String, _
                                             ByVal lNumord As Integer, _
                                             Optional ByRef bAccmod As Boolean = False) As Boolean
        '---
        Dim strSQL As String = ""
        Dim rstOut As New DataTable
        Dim nLead As Integer = 0
        Dim bAccLead As Boolean = False
        Dim lAgen As Integer = 0
        '---
        Try
            CercaAccessiCrmDaTestord = False
            bAccmod = False

            ' Finds the lead through the customer, because leads.le_conto must equal
            ' testord.td_conto. If the account has no lead row, the inner join returns nothing and
            ' Rows(0) throws into the Catch.
            strSQL = "SELECT le_codlead FROM testord INNER JOIN leads ON testord.codditt = leads.codditt" & _
                     " AND testord.td_conto = leads.le_conto" & _
                     " WHERE testord.codditt = " & CStrSQL(strCodditt) & _
                     " AND testord.td_tipork = " & CStrSQL(strTipork) & _
                     " AND testord.td_anno = " & nAnno & _
                     " AND testord.td_serie = " & CStrSQL(strSerie) & _
                     " AND testord.td_numord = " & lNumord

            rstOut = Me.OpenRecordset(strSQL)
            nLead = CLN__STD.NTSCInt(rstOut.Rows(0).Item("le_codlead"))
            rstOut.Clear()

            ' A lead denial ends the check with both outputs False.
            bAccLead = CercaAccessiCrmDaLead(strCodditt, oApp.User.Nome, nLead, bAccmod)
            If Not bAccLead Then
                bAccmod = False
                CercaAccessiCrmDaTestord = False
                Exit Function
            End If

            ' Reads the agent code bound to the current user in accdito, using only enabled rows
            ' with CRM view 'S'.
            strSQL = "SELECT opdi_codcage   " & _
                     "FROM accdito WHERE accdito.codditt = " & CStrSQL(strCodditt) & _
                     " AND accdito.opdi_opnome = " & CStrSQL(oApp.User.Nome) & _
                     " AND accdito.opdi_abilit = 'S' AND accdito.opdi_crmvis = 'S' "


            rstOut = Me.OpenRecordset(strSQL)
            ' No matching row leaves lAgen at 0.
            If rstOut.Rows.Count > 0 Then lAgen = CLN__STD.NTSCInt(rstOut.Rows(0).Item("opdi_codcage"))
            rstOut.Clear()

            ' A user without an agent code gets the lead result alone, which is True at this
            ' point. bAccmod stays as CercaAccessiCrmDaLead left it.
            If lAgen = 0 Then
                Return bAccLead
            End If

            'Aggiungere al filtro che deve avere l'utente il permesso di visualizzazioneche non è posseduto dal crm 
            'l'utente ma da tutti.    per il 27662
            strSQL = "SELECT acccrm.opcr_crmvis As VisCrm, acccrm.opcr_crmmod As ModCrm, accdito.opdi_crmvis As VisDitt, accdito.opdi_crmmod As ModDitt " & _
                     "FROM testord INNER JOIN accdito ON testord.codditt = accdito.codditt AND testord.td_codagen = accdito.opdi_codcage INNER JOIN acccrm ON acccrm.codditt = accdito.codditt AND acccrm.opcr_opnome = accdito.opdi_opnome " & _
                     " WHERE testord.codditt = " & CStrSQL(strCodditt) & _
                     " AND testord.td_tipork = " & CStrSQL(strTipork) & _
                     " AND testord.td_anno = " & nAnno & _
                     " AND testord.td_serie = " & CStrSQL(strSerie) & _
                     " AND testord.td_numord = " & lNumord & _
                     " AND acccrm.opcr_opnome = " & CStrSQL(oApp.User.Nome) & _
                     " AND accdito.opdi_abilit = 'S' AND acccrm.opcr_crmvis = 'S' " & _
                     " ORDER BY VisCrm DESC, ModCrm DESC, VisDitt DESC, ModDitt DESC"

            ' The join ties the order's td_codagen to an accdito agent code, then that accdito
            ' operator to the current user's acccrm row. An order whose agent does not match one
            ' of the current user's accdito agent codes therefore yields no row and is denied
            ' below.
            rstOut = Me.OpenRecordset(strSQL)

            If rstOut.Rows.Count = 0 Then
                bAccmod = False
                CercaAccessiCrmDaTestord = False
                Exit Function
            End If

            ' With an agent set, view still needs the lead grant plus both view flags of the best
            ' row.
            If bAccLead And rstOut.Rows(0).Item("VisCrm").ToString = "S" And rstOut.Rows(0).Item("VisDitt").ToString = "S" Then
                CercaAccessiCrmDaTestord = True
            End If
            ' Modify follows the same rule as the other lookups: the lead-level value and both
            ' modify flags must agree.
            If bAccmod And rstOut.Rows(0).Item("ModCrm").ToString = "S" And rstOut.Rows(0).Item("ModDitt").ToString = "S" Then
                bAccmod = True
            Else
                bAccmod = False
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            rstOut.Clear()
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : ValidaOpnomeInc
    ' DateTime  : 11/01/2018
    ' Purpose   : Controlla se il campo OpNomeInc può essere modificato
    '---------------------------------------------------------------------------------------
    Public Function ValidaOpnomeInc(ByVal strCodditt As String,
                                    ByVal strOpnomeCorrente As String,
                                    ByVal strOpnomeDigitato As String,
                                    ByVal lCodlead As Long,
                                    ByRef nErrorType As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim rstOut As New DataTable
        '---
        Try
            ' nErrorType explains a False result: 1 means the typed operator does not exist, 2
            ' means there is no CRM link with view and modify in either direction, and 3 means the
            ' typed operator lacks rights on the lead. It stays 0 on success.
            ValidaOpnomeInc = False
            nErrorType = 0

            strSQL = "SELECT OpNome FROM OPERAT WHERE OpNome = " & CStrSQL(strOpnomeDigitato)
            ' Operators are read through the DBTIPO.DBAZI connection. The acccrm and acclead
            ' queries use OpenRecordset's default.
            rstOut = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)

            ' An unknown operator name fails before any CRM table is read.
            If rstOut.Rows.Count = 0 Then
                nErrorType = 1
                Return False
            Else
                rstOut.Clear()
                rstOut.Dispose()
                ' Keeping the same operator is accepted at once, without the lead check below.
                If strOpnomeCorrente = strOpnomeDigitato Then
                    Return True
                End If

                ' Accepted when the typed operator has view and modify over the current one in
                ' acccrm. This path also returns before the lead check.
                strSQL = "SELECT opcr_opnome FROM acccrm WHERE codditt = " & CStrSQL(strCodditt) & _
                         " AND opcr_opnome = " & CStrSQL(strOpnomeDigitato) & _
                         " AND opcr_alopnome = " & CStrSQL(strOpnomeCorrente) & _
                         " AND opcr_crmvis = 'S' AND opcr_crmmod = 'S'"
                rstOut = Me.OpenRecordset(strSQL)
                If rstOut.Rows.Count <> 0 Then
                    Return True
                End If
                ' se non è presente l'utente digitato nell'accesso crm con l'utente corrente
                rstOut.Clear()
                rstOut.Dispose()
                ' Otherwise the reverse grant is tried: the current operator with view and modify
                ' over the typed one. Only this path goes on to the lead check.
                strSQL = "SELECT opcr_opnome FROM acccrm WHERE codditt = " & CStrSQL(strCodditt) & _
                         " AND opcr_opnome = " & CStrSQL(strOpnomeCorrente) & _
                         " AND opcr_alopnome = " & CStrSQL(strOpnomeDigitato) & _
                         " AND opcr_crmvis = 'S' AND opcr_crmmod = 'S'"
                rstOut = Me.OpenRecordset(strSQL)
                If rstOut.Rows.Count = 0 Then
                    nErrorType = 2
                    Return False
                End If
            End If

            rstOut.Clear()
            rstOut.Dispose()

            ' A lead code of 0 skips the lead check. Otherwise the typed operator must reach an
            ' acclead entry for this lead through an acccrm link to the operator owning that
            ' entry, with view and modify 'S' in acclead, acccrm and accdito alike.
            If lCodlead <> 0 Then
                strSQL = "SELECT acclead.opcr_codlead FROM (acclead INNER JOIN" & _
                         " acccrm ON acclead.codditt = acccrm.codditt" & _
                         " AND acclead.opcr_opnome = acccrm.opcr_alopnome)" & _
                         " INNER JOIN accdito ON acccrm.codditt = accdito.codditt" & _
                         " AND acccrm.opcr_opnome = accdito.opdi_opnome" & _
                         " WHERE acclead.codditt = " & CStrSQL(strCodditt) & _
                         " AND acclead.opcr_codlead = " & lCodlead & _
                         " AND acccrm.opcr_opnome = " & CStrSQL(strOpnomeDigitato) & _
                         " AND acclead.opcr_crmvis = 'S' AND acclead.opcr_crmmod = 'S'" & _
                         " AND acccrm.opcr_crmvis = 'S' AND acccrm.opcr_crmmod = 'S'" & _
                         " AND accdito.opdi_crmvis = 'S' AND accdito.opdi_crmmod = 'S'"
                rstOut = Me.OpenRecordset(strSQL)
                If rstOut.Rows.Count = 0 Then
                    nErrorType = 3
                    Return False
                End If
            End If

            ' Reached only through the reverse-grant path, when either no lead is given or the
            ' lead check found a row.
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            ' Finally runs after every Return inside the Try, so the table is cleared and disposed
            ' on each path.
            rstOut.Clear()
            rstOut.Dispose()
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetAccCrm
    ' DateTime  : 06/02/2018
    ' Purpose   : Recupera gli accessi Crm dell'agente in oggetto
    '---------------------------------------------------------------------------------------
    Public Overridable Function GetAccCrm(ByVal strDitta As String, _
                                     ByVal strOpnome As String, _
                                     ByRef dttOut As DataTable) As Boolean
        '---
        Dim strSQL As String = ""
        '---
        Try
            ' Returns every acccrm column for the given operator in the given company. The
            ' caller's dttOut is replaced by the new table.
            strSQL = "SELECT * FROM acccrm" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND opcr_opnome = " & CStrSQL(strOpnome)

            dttOut = Me.OpenRecordset(strSQL)

            ' True whenever the query runs, even when it finds no rows. Failures throw instead of
            ' returning False.
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : ResetTtkeys
    ' DateTime  : 28/09/2011
    ' Purpose   : elimina i riferimenti sulla tabella ttkeys sul codice personale
    '             	metodo virtuale override nel customizzatore
    '---------------------------------------------------------------------------------------
    Public Overridable Function ResetTtkeys() As Boolean
        '---
        Dim strSQL As String = ""
        '---
        Try
            ' Names over 18 characters skip the delete and still count as success.
            If oApp.User.Nome.Length > 18 Then
                Return True
            End If

            ' Deletes the ttkeys rows whose instid is -1 and whose ke_codart holds the current
            ' user name.
            strSQL = "DELETE FROM ttkeys " & _
                     " WHERE instid = -1 AND ke_codart = " & CStrSQL(oApp.User.Nome)

            ' Narrows the delete to this session: ke_rigaa must equal the web message id in a web
            ' app, or the operating system process id otherwise.
            If IsWebApp() Then
                strSQL += " AND ke_rigaa = " & oApp.WebIDMsg
            Else
                strSQL += " AND ke_rigaa = " & Process.GetCurrentProcess().Id.ToString
            End If

            ' Only a successful Execute reaches Return True. Any exception is swallowed by the
            ' empty Catch, and the function then returns its default value, False.
            Call Execute(strSQL)
            Return True

        Catch
            '---
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetSQLServerVersion
    ' DateTime  : 26/04/2010 17:01
    ' Purpose   : Ritorna la vezione di SQL Server
    '---------------------------------------------------------------------------------------
    Public Overridable Function GetSQLServerVersion(ByVal bArcproc As Boolean) As String
        '--
        Dim strVersion As String = "9.0" 'SQL SERVER 2005
        Dim strSQL As String = ""
        Dim dt As New DataTable
        '--
        Try

            ' SERVERPROPERTY('productversion') yields one row with one column holding the server's
            ' dotted version text.
            strSQL = "SELECT SERVERPROPERTY('productversion')"

            ' bArcproc selects the DBTIPO.DBAZI connection instead of the default one.
            If bArcproc Then
                dt = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)
            Else
                dt = Me.OpenRecordset(strSQL)
            End If

            ' Returns the first column of the first row as a string. Any query failure is rethrown
            ' as NTSException carrying this SQL text.
            strVersion = dt.Rows(0).Item(0).ToString
            '--

            Return strVersion

        Catch exc As Exception
            Throw New NTSException(GestError(exc, Me, strSQL, oApp.InfoError))
        End Try

    End Function

End Class
