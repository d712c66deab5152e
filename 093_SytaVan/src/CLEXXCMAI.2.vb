' Moves e-mails between folders and accounts, links a message's sender or recipient to an operator
' or lead, counts messages in a folder, and refreshes the mail list. Every method hands data
' access to oCldCmai and uses class-level filter fields (strFiltroEmail, strTipoFiltro, lAnno,
' lConto and the others) set elsewhere in the class. Errors go to GestError. When
' GestErrorCallThrow is true they are rethrown as NTSException. Otherwise they are raised as a
' remote event and the function returns its default False. Moving mail checks IMAP rules first,
' then either hands all rows to ImapSpostaMails or moves each row locally.
Option Strict Off
Option Explicit On

Partial Public Class CLEXXCMAI
    Inherits CLE__BASE


#Region "Legge/Raffinisce, ecc."

    ''' <summary>
    ''' Either dtrRow or dtrSingle must be supplied; dtrSingle is used only when dtrRow is Nothing.
    ''' Rows may come from two table shapes, told apart by whether the em_id column exists
    ''' (otherwise emi_ columns are read). Only the first row decides whether the source account is
    ''' IMAP.
    ''' </summary>
    Public Overridable Function SpostaEmailCartella(ByVal strCartella As String, _
                                                    ByVal strDitta As String, _
                                                    ByVal strEmail As String, _
                                                    Optional ByVal dtrRow() As DataRow = Nothing, _
                                                    Optional ByVal dtrSingle As DataRow = Nothing) As Boolean

        ' Set before the Try so the error path, which sets no value, still returns False.
        SpostaEmailCartella = False

        Dim dtr As DataRow
        Dim dttBase As New DataTable
        Dim bEmailImap As Boolean = False

        Dim lId As Integer
        Dim strEmailPartenza As String = ""
        Try
            'IN CASO CI TROVASSIMTO DI UN ACCOUNT IMAP NON POSSO SPOSTARE LE MESSAGGI
            If dtrRow Is Nothing Then
                ' The id is used only to look up the mail record and learn its server and IMAP
                ' flag.
                If dtrSingle.Table.Columns.Contains("em_id") Then
                    lId = NTSCInt(dtrSingle("em_id"))
                Else
                    lId = NTSCInt(dtrSingle("emi_id"))
                End If
            Else
                ' An empty array returns False before any lookup.
                If dtrRow.Length > 0 Then
                    If dtrRow(0).Table.Columns.Contains("em_id") Then
                        lId = NTSCInt(dtrRow(0)("em_id"))
                    Else
                        lId = NTSCInt(dtrRow(0)("emi_id"))
                    End If
                Else
                    Return False
                End If
            End If
            ' Looks in the main mail table first and falls back to the other-accounts lookup only
            ' when no row came back.
            If Not oCldCmai.GetMail(lId, dttBase) Then Return False
            If dttBase.Rows.Count = 0 Then
                If Not oCldCmai.GetMailAltriAccount(lId, dttBase) Then Return False
            End If
            If dttBase.Rows.Count > 0 Then
                strEmailPartenza = NTSCStr(dttBase.Rows(0).Item("em_mailserver"))
                ' IMAP handling applies only when em_useimap is "S" and the folder, compared in
                ' lower case, is none of the three local folders. For example, an IMAP message
                ' stored in "Posta in uscita" leaves bEmailImap False and takes the local move
                ' path.
                If NTSCStr(dttBase.Rows(0).Item("em_useimap")) = "S" Then
                    If Not NTSCStr(dttBase.Rows(0).Item("em_cartella")).ToLower() = "archivio storico business" _
                    AndAlso Not NTSCStr(dttBase.Rows(0).Item("em_cartella")).ToLower() = "bozze business" _
                    AndAlso Not NTSCStr(dttBase.Rows(0).Item("em_cartella")).ToLower() = "posta in uscita" Then
                        bEmailImap = True
                    End If
                End If
            End If
            ' The table is needed only for the three values read above; Finally clears it again on
            ' every exit.
            dttBase.Clear()

            If bEmailImap Then

                ' An IMAP source may only move within its own account: a non-empty destination
                ' address that differs from em_mailserver is rejected. An empty strEmail counts as
                ' "same account".
                If Not strEmailPartenza = strEmail And Not strEmail = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129846753490510607, "Non è possibile spostare e-mail tra account quanto l'account di partenza o di destinazione sono di tipo IMAP")))
                    Return False
                End If

                ' The destination check is an exact, case-sensitive match on "Bozze Business".
                If strCartella = "Bozze Business" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129862946413322343, "Non è possibile spostare e-mail se la cartella di partenza o di destinazione è 'Bozze Business'")))
                    Return False
                End If

                ' The source folder is checked on the first row only, reading em_cartella or
                ' emi_cartella to match the row shape.
                If dtrRow Is Nothing Then
                    If dtrSingle.Table.Columns.Contains("em_id") Then
                        If NTSCStr(dtrSingle("em_cartella")) = "Bozze Business" Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129863226498572828, "Non è possibile spostare e-mail se la cartella di partenza o di destinazione è 'Bozze Business'")))
                            Return False
                        End If
                    Else
                        If NTSCStr(dtrSingle("emi_cartella")) = "Bozze Business" Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129863226529102889, "Non è possibile spostare e-mail se la cartella di partenza o di destinazione è 'Bozze Business'")))
                            Return False
                        End If
                    End If
                Else
                    If dtrRow(0).Table.Columns.Contains("em_id") Then
                        If NTSCStr(dtrRow(0)("em_cartella")) = "Bozze Business" Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129863226545546921, "Non è possibile spostare e-mail se la cartella di partenza o di destinazione è 'Bozze Business'")))
                            Return False
                        End If
                    Else
                        If NTSCStr(dtrRow(0)("emi_cartella")) = "Bozze Business" Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129862948174875468, "Non è possibile spostare e-mail se la cartella di partenza o di destinazione è 'Bozze Business'")))
                            Return False
                        End If
                    End If
                End If
            Else
                ' For a non-IMAP source, the move is rejected when the destination account is
                ' IMAP. With an empty strEmail there is no destination account to check.
                If Not strEmail = "" Then
                    If oCldCmai.IsMailServerImap(strDitta, strEmail, New DataTable) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129846756241405444, "Non è possibile spostare e-mail tra account quanto l'account di partenza o di destinazione sono di tipo IMAP")))
                        Return False
                    End If
                End If
            End If

            'SE IL FILTRO DI PARTENZA è  UN ACCOUNT IMAP OPPURE POSTA IN ARRIVO ALLORA LE AZIONI VANNO COMPI IN maicompu

            '----COMPRENDERE LO SPOSTAMENTO DELLE MAIL TRA ACCOUNT DI TIPO IMAP PER SINGOLA EMAIL -------------------
            '----- BUG 83807 -- 86215 -------
            If bEmailImap Then
                ' A single row is wrapped in a one-element array so ImapSpostaMails always
                ' receives the same array shape.
                If dtrRow Is Nothing Then
                    Dim dtrTemp(0) As DataRow
                    dtrTemp(0) = dtrSingle

                    If Not ImapSpostaMails(strDitta, strEmailPartenza, dtrTemp, strCartella) Then Return False
                Else
                    If Not ImapSpostaMails(strDitta, strEmailPartenza, dtrRow, strCartella) Then Return False
                End If
                ' The IMAP path returns here, so none of the local per-row moves below run for it.
                Return True
            End If
            ' Local move: each message is moved by id, passing both the target ditta and the row's
            ' own codditt.
            If dtrRow Is Nothing Then
                Dim strMitt As String
                If dtrSingle.Table.Columns.Contains("em_id") Then
                    lId = NTSCInt(dtrSingle("em_id"))
                    strMitt = NTSCStr(dtrSingle("em_mitt"))
                Else
                    lId = NTSCInt(dtrSingle("emi_id"))
                    strMitt = NTSCStr(dtrSingle("emi_mitt"))
                End If
                If Not oCldCmai.SpostaEmailCartella(strEmail, strCartella, strDitta, NTSCStr(dtrSingle("codditt")), lId) Then Return False
            Else
                Dim strMitt As String
                For Each dtr In dtrRow
                    If dtr.Table.Columns.Contains("em_id") Then
                        lId = NTSCInt(dtr("em_id"))
                        strMitt = NTSCStr(dtr("em_mitt"))
                    Else
                        lId = NTSCInt(dtr("emi_id"))
                        strMitt = NTSCStr(dtr("emi_mitt"))
                    End If
                    ' The loop stops at the first failed move and returns False. Rows moved before
                    ' the failure are not undone here.
                    If Not oCldCmai.SpostaEmailCartella(strEmail, strCartella, strDitta, NTSCStr(dtr("codditt")), lId) Then Return False
                Next
            End If
            Return True

        Catch ex As Exception
            ' With rethrow off, the event is raised and the function ends returning False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            dttBase.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Links the message lId to whoever owns strEmail, as sender when bMitt is True and as
    ''' recipient otherwise. The order is: an operator with a lead gives type "E" with lead and
    ''' progr; an operator with no conto gives type "I" with the operator code; an operator with a
    ''' conto falls through to the lead lookup; a lead gives "E" with progr 0; no match gives "X".
    ''' The function returns False only when a lookup fails.
    ''' </summary>
    Public Overridable Function RielaboraMittentiDest(ByVal strDitta As String, ByVal lId As Integer, ByVal strEmail As String, ByVal bMitt As Boolean) As Boolean
        Dim dtr As DataRow
        Dim dtt As New DataTable
        Try
            If Not oCldCmai.OperatoreDaEmail(strDitta, strEmail, dtt) Then Return False
            ' Only the first matching operator row is considered.
            If dtt.Rows.Count <> 0 Then
                dtr = dtt.Rows(0)
                If NTSCInt(dtr("og_codlead")) <> 0 Then
                    If bMitt Then
                        oCldCmai.AggiornaDatiMitt(NTSCInt(dtr("og_codlead")), NTSCInt(dtr("og_progr")), "E", " ", strDitta, lId)
                    Else
                        oCldCmai.AggiornaDatiDest(NTSCInt(dtr("og_codlead")), NTSCInt(dtr("og_progr")), "E", " ", strDitta, lId)
                    End If
                    Return True
                ElseIf NTSCInt(dtr("og_conto")) = 0 Then
                    If bMitt Then
                        ' An empty og_coperat is replaced by a single space, the same placeholder
                        ' the other calls pass for "no operator".
                        oCldCmai.AggiornaDatiMitt(0, NTSCInt(dtr("og_progr")), "I", NTSCStr(IIf(NTSCStr(dtr("og_coperat")) = "", " ", NTSCStr(dtr("og_coperat")))), strDitta, lId)
                    Else
                        oCldCmai.AggiornaDatiDest(0, NTSCInt(dtr("og_progr")), "I", NTSCStr(IIf(NTSCStr(dtr("og_coperat")) = "", " ", NTSCStr(dtr("og_coperat")))), strDitta, lId)
                    End If
                    Return True
                Else
                    ' An operator with a non-zero conto is not linked directly; the lead lookup
                    ' decides instead.
                    dtr = Nothing
                End If
            End If

            If Not oCldCmai.LeadDaEmail(strDitta, strEmail, dtt) Then
                Return False
            Else
                If dtt.Rows.Count <> 0 Then
                    If bMitt Then
                        ' The lead match carries the lead code with progr 0, because no operator
                        ' row exists.
                        oCldCmai.AggiornaDatiMitt(NTSCInt(dtt.Rows(0)("le_codlead")), 0, "E", " ", strDitta, lId)
                    Else
                        oCldCmai.AggiornaDatiDest(NTSCInt(dtt.Rows(0)("le_codlead")), 0, "E", " ", strDitta, lId)
                    End If
                    Return True
                End If
            End If
            ' With no operator or lead found, both codes are zero and the type is "X", so the
            ' message is still updated.
            If bMitt Then
                oCldCmai.AggiornaDatiMitt(0, 0, "X", " ", strDitta, lId)
            Else
                oCldCmai.AggiornaDatiDest(0, 0, "X", " ", strDitta, lId)
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Adds the number of messages found to lNew rather than overwriting it, so the caller must
    ''' start it at zero or deliberately keep a running total. A strUser without "@" is taken as an
    ''' operator and replaced by that operator's address. Ditta is passed empty, and the search uses
    ''' the class filters plus the caller's strDate.
    ''' </summary>
    Public Overridable Function ContaPostaInArrivo(ByVal strUser As String, ByVal strFolder As String, ByRef lNew As Integer, ByVal strDate As String) As Boolean
        Dim dttFirstLevel As New DataTable
        Try
            If strUser.IndexOf("@") = -1 Then
                If Not CercaIndirizzoDaOperat("", strUser, strUser) Then Return False
            End If

            If Not oCldCmai.ControlloEmailPresenti("", strUser, strFolder, strFiltroEmail, strTipoFiltro, strCod, oApp.User.Nome, _
                                                    strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChia, _
                                                    lConto, bNoCartelle, dttFirstLevel, lUltimiMesi, strDate, lCampagna) Then Return False
            '(REINSERITA PER EVITARE FORZATURE MANDAIMAP)
            lNew += dttFirstLevel.Rows.Count
            ' For example, lNew = 3 and five rows found leaves lNew = 8.
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Reloads the shared dttTutteThread for the folder, then redraws the grid with
    ''' AggiornaGriglia. Unlike ContaPostaInArrivo it passes the fixed date "01/01/1900" rather than
    ''' a caller-supplied one.
    ''' </summary>
    Public Overridable Function AggiornaNuoveEmail(ByVal strDitta As String, ByVal strUser As String, ByVal strFolder As String, ByVal bCmai As Boolean) As Boolean
        Try
            If strUser.IndexOf("@") = -1 Then
                If Not CercaIndirizzoDaOperat(strDitta, strUser, strUser) Then Return False
            End If

            ' The folder is compared with the translated "Posta in arrivo" label, so the match
            ' follows the current UI language. For that folder ditta is cleared both for the
            ' search and for AggiornaGriglia.
            If strFolder = oApp.Tr(Me, 128977576507463315, "Posta in arrivo") Then strDitta = ""

            If Not oCldCmai.ControlloEmailPresenti(strDitta, strUser, strFolder, strFiltroEmail, strTipoFiltro, strCod, oApp.User.Nome, _
                                                   strTipoRk, lAnno, strSerie, lNum, lVers, lRata, lOppo, lAtt, lContr, lChia, _
                                                   lConto, bNoCartelle, dttTutteThread, lUltimiMesi, "01/01/1900", lCampagna) Then Return False
            AggiornaGriglia(bCmai, strDitta, strUser, strFolder)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

#End Region

End Class
