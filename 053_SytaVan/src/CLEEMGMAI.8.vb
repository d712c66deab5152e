' Classifies an incoming e-mail's sender and recipients against the organisation chart and the
' lead and customer records, decodes encoded header text, and loads per-address rules. CercaMitt
' fills the sender fields of the first e-mail row and sets the shared strDittaInCorso. CercaDest
' then stamps that company on each recipient row and uses it to filter its lookups, so CercaMitt
' must run first. Both methods let a custom class take over through CheckInvokeCustomFunction,
' which copies the ByRef tables back. All lookups go through oCldGmai, and bPrecedenzaEsterno
' forces the lead and customer search even when an org-chart entry was found. Exceptions go to
' GestioneErroriThread, and the Boolean function then returns its default, False.
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLD__BASE
Imports SytaVan.CLE__BASE
Imports SytaVan.CLE__BASN

Partial Public Class CLEEMGMAI
    Inherits CLE__BASN

    ''' <summary>
    ''' Works only on row 0 of dttEmail1; dttInfo1 is only handed to the custom hook. Returns False
    ''' when the org-chart lookup fails or an exception occurs, and True otherwise, even when
    ''' nothing matched.
    ''' </summary>
    Public Overridable Function CercaMitt(ByRef dttEmail1 As DataTable, ByRef dttInfo1 As DataTable) As Boolean
        Dim ris() As DataRow
        Dim dttOrganig As New DataTable
        Dim dttDettagliLead As New DataTable
        Try
            Dim objSearchResult As Object = Nothing
            Dim args As New ArrayList(New Object() {dttEmail1, dttInfo1})
            ' When a custom implementation handles the call, its possibly replaced tables are
            ' copied back into the ByRef parameters and its result becomes the return value,
            ' skipping the standard logic below.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), args, objSearchResult) Then
                dttEmail1 = CType(args(0), DataTable)
                dttInfo1 = CType(args(1), DataTable)
                CercaMitt = CBool(objSearchResult)
                Exit Function
            End If

            Dim l As Integer
            Dim c As Integer

            'Questa funzione effettua la ricerca e legame del mittente della mail
            'NOTA: il legame con dottori/clienti è inutile, perchè il campo 
            'em_tipomitt puo essere solo E,P o X.

            If Not oCldGmai.OrganigDaEmail(NTSCStr(dttEmail1.Rows(0)("em_mitt")), dttOrganig, "") Then Return False
            '
            With dttEmail1.Rows(0)
                ' These defaults mark the sender as unknown ("X"), with no org entry, lead,
                ' account or operator; each branch below overwrites only what it finds, so an
                ' unmatched sender keeps them.
                .Item("em_ogprogr") = 0
                .Item("em_tipomitt") = "X"
                .Item("em_leadmitt") = "0"
                .Item("em_contomitt") = "0"
                .Item("em_opmitt") = " "
                If dttOrganig.Rows.Count <> 0 Then
                    ' Only the first org-chart row decides between external and internal: a
                    ' non-zero lead or account code there means a company or client sender.
                    If NTSCInt(dttOrganig.Rows(0).Item("og_codlead")) <> 0 Or NTSCInt(dttOrganig.Rows(0).Item("og_conto")) <> 0 Then
                        'mail da azienda/cliente
                        If NTSCStr(.Item("codditt")).Trim = "" Then
                            'Ricerca su piu ditte (ci sarà sempre almeno ditta ricevente)
                            For l = 0 To dttDittePossibili.Rows.Count - 1
                                ' The outer loop runs over the possible companies, so their order
                                ' sets the priority. Example: possible companies A then B, with
                                ' org rows for B then A, gives A.
                                For c = 0 To dttOrganig.Rows.Count - 1
                                    If NTSCStr(dttOrganig.Rows(c).Item("codditt")) = NTSCStr(dttDittePossibili.Rows(l).Item("codditt")) Then
                                        strDittaInCorso = NTSCStr(dttOrganig.Rows(c).Item("codditt"))
                                        .Item("codditt") = strDittaInCorso
                                        .Item("em_tipomitt") = "E"
                                        .Item("em_leadmitt") = NTSCInt(dttOrganig.Rows(c).Item("og_codlead"))
                                        .Item("em_contomitt") = NTSCInt(dttOrganig.Rows(c).Item("og_conto"))
                                        .Item("em_ogprogr") = NTSCInt(dttOrganig.Rows(c).Item("og_progr"))
                                        ' Pushing l to the row count ends the outer loop once Next
                                        ' increments it, while Exit For leaves the inner one; if
                                        ' no company matches, the row keeps the "X" defaults.
                                        l = dttDittePossibili.Rows.Count
                                        Exit For
                                    End If
                                Next
                            Next
                        Else
                            'Ricerca sulla ditta (so già qual'è)
                            ris = dttOrganig.Select("codditt = " & CStrSQL(.Item("codditt")))
                            ' With the company already known, only the first org row of that
                            ' company is used; with none, the sender stays "X" even though the
                            ' first org row had a lead or account.
                            If ris.Length <> 0 Then
                                strDittaInCorso = NTSCStr(ris(0).Item("codditt"))
                                .Item("codditt") = strDittaInCorso
                                .Item("em_tipomitt") = "E"
                                .Item("em_leadmitt") = NTSCInt(ris(0).Item("og_codlead"))
                                .Item("em_contomitt") = NTSCInt(ris(0).Item("og_conto"))
                                .Item("em_ogprogr") = NTSCInt(ris(0).Item("og_progr"))
                            End If
                        End If
                        ' Completes the missing half of the link: a lead without an account looks
                        ' up its account, and an account without a lead looks up a lead.
                        If NTSCInt(.Item("em_leadmitt")) <> 0 _
                        And NTSCInt(.Item("em_contomitt")) = 0 Then
                            'Non devo fare la ricerca dei leads, perchè li mando in conflitto uno ad uno

                            If NTSCInt(dttOrganig.Rows(0).Item("og_coddest")) = 0 Then
                                ' The branch is picked by og_coddest on the first org row: zero
                                ' takes the account from the lead (le_conto), otherwise from the
                                ' lead's destination (dd_conto).
                                oCldGmai.CercaContoDaLead(NTSCStr(.Item("codditt")), NTSCInt(.Item("em_leadmitt")), dttDettagliLead)
                                If dttDettagliLead.Rows.Count <> 0 Then
                                    .Item("em_contomitt") = NTSCInt(dttDettagliLead.Rows(0).Item("le_conto"))
                                Else
                                    .Item("em_contomitt") = 0
                                End If
                            Else
                                oCldGmai.CercaDestdivDaLead(NTSCStr(.Item("codditt")), NTSCInt(.Item("em_leadmitt")), NTSCInt(dttOrganig.Rows(0).Item("og_coddest")), dttDettagliLead)
                                If dttDettagliLead.Rows.Count <> 0 Then
                                    .Item("em_contomitt") = NTSCInt(dttDettagliLead.Rows(0).Item("dd_conto"))
                                Else
                                    .Item("em_contomitt") = 0
                                End If
                            End If

                        ElseIf NTSCInt(.Item("em_leadmitt")) = 0 And NTSCInt(.Item("em_contomitt")) <> 0 Then
                            ' When several leads belong to the account, only the first returned
                            ' row's le_codlead is kept.
                            oCldGmai.CercaLeadsDaConto(NTSCStr(.Item("codditt")), NTSCInt(.Item("em_contomitt")), dttDettagliLead)
                            If dttDettagliLead.Rows.Count <> 0 Then
                                .Item("em_leadmitt") = NTSCInt(dttDettagliLead.Rows(0).Item("le_codlead"))
                            Else
                                .Item("em_leadmitt") = 0
                            End If
                        End If
                    Else
                        'mail di natura interna
                        .Item("em_ogprogr") = dttOrganig.Rows(0).Item("og_progr")
                        ' Internal sender: the operator code is copied only when non-blank, so
                        ' otherwise em_opmitt stays " ".
                        .Item("em_tipomitt") = "I"
                        If NTSCStr(dttOrganig.Rows(0).Item("og_coperat")).Trim <> "" Then
                            .Item("em_opmitt") = NTSCStr(dttOrganig.Rows(0).Item("og_coperat"))
                        End If
                    End If
                End If
                ' VB's Or does not short-circuit, so both CercaLeadDaEmail and CercaContoDaEmail
                ' always run here. Lead results, written into the reused dttOrganig, take
                ' precedence over account-only results.
                If dttOrganig.Rows.Count = 0 Or bPrecedenzaEsterno Then
                    'Il mittente non è organigrammizzato lo cerco tra le amagent...
                    If oCldGmai.CercaLeadDaEmail(NTSCStr(.Item("em_mitt")), dttOrganig, dttDittePossibili, "") Or _
                    oCldGmai.CercaContoDaEmail(NTSCStr(.Item("em_mitt")), dttDettagliLead, dttDittePossibili, "") Then
                        ' dd_conto is preferred over an_conto; if both are zero, em_contomitt
                        ' keeps whatever the earlier steps set.
                        If dttOrganig.Rows.Count <> 0 Then
                            .Item("em_tipomitt") = "E"
                            .Item("em_leadmitt") = NTSCInt(dttOrganig.Rows(0).Item("le_codlead"))
                            If NTSCInt(dttOrganig.Rows(0).Item("dd_conto")) <> 0 Then
                                .Item("em_contomitt") = NTSCInt(dttOrganig.Rows(0).Item("dd_conto"))
                            ElseIf NTSCInt(dttOrganig.Rows(0).Item("an_conto")) <> 0 Then
                                .Item("em_contomitt") = NTSCInt(dttOrganig.Rows(0).Item("an_conto"))
                            End If
                            .Item("em_opmitt") = " "
                            .Item("em_ogprogr") = 0
                            ' strDittaInCorso is refreshed from the row's company so that
                            ' CercaDest works in the same company.
                            strDittaInCorso = NTSCStr(.Item("codditt"))
                        ElseIf dttDettagliLead.Rows.Count <> 0 Then
                            .Item("em_tipomitt") = "E"
                            .Item("em_contomitt") = NTSCInt(dttDettagliLead.Rows(0).Item("an_conto"))
                            ' Account-only match: the lead is set only when the account row
                            ' carries a non-zero le_codlead.
                            If NTSCInt(dttDettagliLead.Rows(0).Item("le_codlead")) <> 0 Then .Item("em_leadmitt") = NTSCInt(dttDettagliLead.Rows(0).Item("le_codlead")) Else .Item("em_leadmitt") = 0
                            .Item("em_opmitt") = " "
                            .Item("em_ogprogr") = 0
                            strDittaInCorso = NTSCStr(.Item("codditt"))
                        End If
                    End If
                End If
            End With
            Return True
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the full overload on the class-level dttEmail, dttDest and dttInfo tables.
    ''' </summary>
    Public Overridable Function CercaDest() As Boolean
        Try
            Return CercaDest(dttEmail, dttDest, dttInfo)
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Function
    ''' <summary>
    ''' Relies on strDittaInCorso from CercaMitt, so recipients are searched within the sender's
    ''' company. A failed org-chart lookup returns False at once and leaves the later rows
    ''' unprocessed.
    ''' </summary>
    Public Overridable Function CercaDest(ByRef dttEmail1 As DataTable, ByRef dttDest1 As DataTable, ByRef dttInfo1 As DataTable) As Boolean
        Dim i As Integer
        Dim ris() As DataRow
        Dim dttOrganig As New DataTable
        Dim dttDettagliLead As New DataTable

        Try
            Dim objSearchResult As Object = Nothing
            Dim args As New ArrayList(New Object() {dttEmail1, dttDest1, dttInfo1})
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod(), args, objSearchResult) Then
                dttEmail1 = CType(args(0), DataTable)
                dttDest1 = CType(args(1), DataTable)
                dttInfo1 = CType(args(2), DataTable)
                CercaDest = CBool(objSearchResult)
                Exit Function
            End If

            'In dtt.InfoMail deve esserci solo un 
            'destinatario.. 
            For i = 0 To dttDest1.Rows.Count - 1
                With dttDest1.Rows(i)
                    ' Every row, copies included, is tied to the e-mail id and the current company
                    ' before the "B" check skips classification.
                    .Item("emd_id") = dttEmail1.Rows(0).Item("em_id")
                    .Item("codditt") = strDittaInCorso
                    'i Destinatari in copia sono "non trattati", devono More la mail, ma in conflitto non devono essere legati
                    If NTSCStr(.Item("emd_tipodes")) = "B" Then Continue For
                    'Aggiorno le informazioni del Destinatario....
                    .Item("emd_ogprogr") = 0
                    .Item("emd_contodest") = 0
                    .Item("emd_tipodest") = "X"
                    .Item("emd_leaddest") = 0
                    .Item("emd_opdest") = " "
                    ' Unlike the sender search, this lookup is filtered by strDittaInCorso.
                    If Not oCldGmai.OrganigDaEmail(NTSCStr(dttDest1.Rows(i).Item("emd_dest")), dttOrganig, strDittaInCorso) Then Return False
                    'Se il destinatario è della mia azienda o del cliente devo 
                    'assegnare subito il lead/conto
                    If dttOrganig.Rows.Count <> 0 Then
                        .Item("emd_ogprogr") = NTSCInt(dttOrganig.Rows(0).Item("og_progr"))
                        ' A lead or account on the first org row makes the recipient external;
                        ' otherwise it is treated as an internal user.
                        If NTSCInt(dttOrganig.Rows(0).Item("og_codlead")) <> 0 _
                        Or NTSCInt(dttOrganig.Rows(0).Item("og_conto")) <> 0 Then
                            .Item("emd_tipodest") = "E"
                            .Item("emd_leaddest") = NTSCInt(dttOrganig.Rows(0).Item("og_codlead"))
                            .Item("emd_contodest") = NTSCInt(dttOrganig.Rows(0).Item("og_conto"))
                            .Item("emd_opdest") = " "
                        Else
                            If NTSCInt(dttOrganig.Rows(0).Item("og_conto")) = 0 Then
                                'Solo utenti
                                .Item("emd_tipodest") = "I"
                                .Item("emd_leaddest") = 0
                                .Item("emd_contodest") = 0
                                ' Internal users get the og_coperat operator code, copied even
                                ' when it is blank.
                                .Item("emd_opdest") = NTSCStr(dttOrganig.Rows(0).Item("og_coperat"))
                            End If
                        End If

                        ' The same completion as for the sender: a missing account is derived from
                        ' the lead, and a missing lead from the account.
                        If NTSCInt(.Item("emd_leaddest")) <> 0 And NTSCInt(.Item("emd_contodest")) = 0 Then
                            If NTSCInt(dttOrganig.Rows(0).Item("og_coddest")) = 0 Then
                                oCldGmai.CercaContoDaLead(NTSCStr(.Item("codditt")), NTSCInt(.Item("emd_leaddest")), dttDettagliLead)
                                If dttDettagliLead.Rows.Count <> 0 Then
                                    .Item("emd_contodest") = NTSCInt(dttDettagliLead.Rows(0).Item("le_conto"))
                                Else
                                    .Item("emd_contodest") = 0
                                End If
                            Else
                                ' The destination code here is read from the first row of
                                ' dttInfo1, while the branch itself was chosen by og_coddest on
                                ' the org-chart row.
                                oCldGmai.CercaDestdivDaLead(NTSCStr(.Item("codditt")), NTSCInt(.Item("emd_leaddest")), NTSCInt(dttInfo1.Rows(0).Item("og_coddest")), dttDettagliLead)
                                If dttDettagliLead.Rows.Count <> 0 Then
                                    .Item("emd_contodest") = NTSCInt(dttDettagliLead.Rows(0).Item("dd_conto"))
                                Else
                                    .Item("emd_contodest") = 0
                                End If
                            End If
                        ElseIf NTSCInt(.Item("emd_leaddest")) = 0 And NTSCInt(.Item("emd_contodest")) <> 0 Then
                            ' Only the first lead returned for the account is kept.
                            oCldGmai.CercaLeadsDaConto(NTSCStr(.Item("codditt")), NTSCInt(.Item("emd_contodest")), dttDettagliLead)
                            If dttDettagliLead.Rows.Count <> 0 Then
                                .Item("emd_leaddest") = NTSCInt(dttDettagliLead.Rows(0).Item("le_codlead"))
                            Else
                                .Item("emd_leaddest") = 0
                            End If
                        End If

                    End If

                    'Serve per trovare tutti i contatti a cui il lead potrebbe essere riferito
                    If dttOrganig.Rows.Count = 0 Or bPrecedenzaEsterno Then
                        ' Both searches run, because Or does not short-circuit; no list of
                        ' possible companies is passed, only strDittaInCorso as the filter.
                        If oCldGmai.CercaLeadDaEmail(NTSCStr(.Item("emd_dest")), dttOrganig, Nothing, strDittaInCorso) _
                        Or oCldGmai.CercaContoDaEmail(NTSCStr(.Item("emd_dest")), dttDettagliLead, Nothing, strDittaInCorso) Then
                            'tipo = em_ta e resetta l'organigramma
                            If dttOrganig.Rows.Count <> 0 Then
                                .Item("emd_ogprogr") = 0
                                .Item("emd_tipodest") = "E"
                                .Item("emd_leaddest") = NTSCInt(dttOrganig.Rows(0).Item("le_codlead"))
                                .Item("emd_opdest") = " "
                                'Prendo il riferimento alla ditta a cui è legato il primo
                                'conto trovato e le setto il riferimento contabile..
                                ris = dttOrganig.Select("codditt = " & CStrSQL(dttOrganig.Rows(0).Item("codditt")))
                                ' Uses the rows that share the first lead row's company,
                                ' preferring dd_conto over an_conto, and sets zero when neither is
                                ' non-zero.
                                If ris.Length <> 0 Then
                                    If NTSCInt(ris(0).Item("dd_conto")) <> 0 Then
                                        .Item("emd_contodest") = NTSCInt(ris(0).Item("dd_conto"))
                                    ElseIf NTSCInt(ris(0).Item("an_conto")) <> 0 Then
                                        .Item("emd_contodest") = NTSCInt(ris(0).Item("an_conto"))
                                    Else
                                        .Item("emd_contodest") = 0
                                    End If
                                End If
                                strDittaInCorso = NTSCStr(.Item("codditt"))
                            ElseIf dttDettagliLead.Rows.Count <> 0 Then
                                ' Account-only match: the lead is kept only when non-zero, and the
                                ' org link is cleared.
                                .Item("emd_ogprogr") = 0
                                .Item("emd_tipodest") = "E"
                                .Item("emd_contodest") = NTSCInt(dttDettagliLead.Rows(0).Item("an_conto"))
                                If NTSCInt(dttDettagliLead.Rows(0).Item("le_codlead")) <> 0 Then
                                    .Item("emd_leaddest") = NTSCInt(dttDettagliLead.Rows(0).Item("le_codlead"))
                                Else
                                    .Item("emd_leaddest") = 0
                                End If
                                .Item("emd_opdest") = " "
                                strDittaInCorso = NTSCStr(.Item("codditt"))
                            End If
                        Else
                            'Non trovo loggetto, provo a lasciare dest e vedo con l'anzione cosa posso fare..
                        End If
                    End If

                    'Resetto se non trova e altro per poi trovarlo in un alta ditta..
                    If NTSCStr(.Item("emd_dest")) = "" Then .Item("emd_dest") = " "
                End With
            Next
            ' An empty dttDest1 returns True straight away.
            Return True
        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Function

    ''' <summary>
    ''' Decodes encoded-words of the form =?charset?Q?text?= or =?charset?B?text?= into strOut. Text
    ''' with no "=?" before a "?=" is copied unchanged. On error, strOut may hold partial output and
    ''' the function returns False.
    ''' </summary>
    Public Overridable Function CodificaTesto(ByVal strIn As String, ByRef strOut As String) As Boolean
        Dim blk() As String
        Dim txt() As String
        Dim i As Integer
        Dim txtValido As Boolean
        Dim byteArray() As Byte

        Try

            strOut = ""
            ' Needs an "=?" that comes before the first "?="; for "abc" both indexes are -1, so
            ' the text is copied as is.
            If Not strIn.IndexOf("=?") = -1 And strIn.IndexOf("=?") < strIn.IndexOf("?=") Then 'serve per vedere se il testo è codificato
                ' The inserted spaces stop "=?" or "?=" inside Q or B payloads from being taken as
                ' delimiters, for a payload ending in "=" before the terminator or starting with
                ' "=" after "?Q?". The B branch trims the extra space.
                strIn = strIn.Replace("=?=", "= ?=")
                strIn = strIn.Replace("?Q?=", "?Q? =")
                ' Example: "=?utf-8?B?SGk=?=" becomes "...SGk= ?=" and splits into "",
                ' "utf-8?B?SGk= " and "". The empty blocks add nothing, and the middle one splits
                ' on '?' into charset, encoding letter and payload.
                blk = strIn.Split(New String() {"=?", "?="}, StringSplitOptions.None)
                For i = 0 To blk.Length - 1
                    txt = blk(i).Split("?"c)
                    If txt.Length > 1 Then
                        ' txt(0) is always taken as the charset; the scan stops at the first
                        ' recognised token through Exit For.
                        For j As Integer = 0 To txt.Length - 2
                            If txt(j).ToLower = "q" Then
                                If txtValido Then
                                    strOut = ""
                                    txtValido = False
                                End If

                                ' Q encoding: DecodeQP decodes the payload, and underscores then
                                ' stand for spaces.
                                Dim strQP As String = DecodeQP(txt(j + 1).ToCharArray).Replace("_"c, " "c)
                                Try
                                    ' The decoded text is turned back into bytes with the default
                                    ' encoding, read as the declared charset and converted to the
                                    ' default encoding. If the charset is unknown or the
                                    ' conversion fails, strQP is appended as decoded.
                                    byteArray = System.Text.Encoding.Convert(System.Text.Encoding.GetEncoding(txt(0)), System.Text.Encoding.Default, System.Text.Encoding.Default.GetBytes(strQP.ToCharArray))
                                    strQP = New String(System.Text.Encoding.Default.GetChars(byteArray))
                                Catch ex As Exception

                                End Try
                                strOut = strOut & strQP
                                Exit For
                            ElseIf txt(j).ToLower = "b" Then
                                If txtValido Then
                                    strOut = ""
                                    txtValido = False
                                End If
                                ' Trim removes the space added above; a malformed base64 payload
                                ' throws and ends the method through the outer handler with False.
                                byteArray = Convert.FromBase64String(txt(j + 1).Trim)
                                Try
                                    ' If the conversion fails, the raw decoded bytes are kept and
                                    ' read with the default encoding.
                                    byteArray = System.Text.Encoding.Convert(System.Text.Encoding.GetEncoding(txt(0)), System.Text.Encoding.Default, byteArray)
                                Catch ex As Exception

                                End Try
                                strOut = strOut & New String(System.Text.Encoding.Default.GetChars(byteArray))
                                Exit For
                            ElseIf (txt(j).Length = 1) Then
                                If txtValido Then
                                    strOut = ""
                                    txtValido = False
                                End If
                                strOut = strOut & txt(j + 1)
                                Exit For
                            End If
                        Next
                    Else
                        If txtValido Then
                            strOut = ""
                            txtValido = False
                        End If
                        ' Blank blocks are skipped, so whitespace between adjacent encoded-words
                        ' is dropped: "=?utf-8?Q?a?= =?utf-8?Q?b?=" yields the two decoded parts
                        ' joined with no space.
                        If Not txt(0).Trim = "" Then strOut = strOut & txt(0)
                    End If

                Next



            Else
                ' Text without encoded-words passes through unchanged.
                strOut = strIn
            End If
            Return True

        Catch ex As Exception
            GestioneErroriThread(ex)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds dttRegole from the settings of every operator linked to the address. Returns False
    ''' when the operator lookup fails or on error.
    ''' </summary>
    Public Overridable Function Caricaregole(ByVal strIndirizzo As String) As Boolean
        Dim dttUppa As New DataTable
        Dim strRegola As String
        Dim strteperla() As String
        Dim i As Integer
        Dim regola As Integer
        ' The saved name is restored in Finally, so the user swap made in the loop never outlasts
        ' the call, even after an error or an early return.
        Dim strUser As String = oApp.User.Nome
        Try
            dttRegole.Clear()
            dttRegole.Columns.Clear()
            ' A fresh table replaces the old one; columns added by name alone are strings.
            dttRegole = New DataTable
            dttRegole.Columns.Add("cond")
            dttRegole.Columns.Add("valcond")
            dttRegole.Columns.Add("azione")
            dttRegole.Columns.Add("valazione")
            If Not oCldGmai.OperatoriDaEmail(strIndirizzo, dttUppa) Then Return False
            For i = 0 To dttUppa.Rows.Count - 1
                ' The user name is switched to each operator's em_user before reading the
                ' OPZIONIUT settings, so the reads are made under that operator's name.
                oApp.User.Nome = NTSCStr(dttUppa.Rows(i).Item("em_user"))
                regola = 0
                ' Keys run Regola000, Regola001 and so on. Reading stops at the first key that
                ' returns "", so a gap in the numbering hides all later rules.
                strRegola = oCldGmai.GetSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" & regola.ToString.PadLeft(3, "0"c), "", ".", "")
                Do While Not strRegola = ""
                    strteperla = strRegola.Split("|"c)
                    ' A value like "addr|cond|v|act|w" has the required five parts. Values with
                    ' any other part count, or whose first part is not exactly strIndirizzo, are
                    ' skipped. Rules from all operators accumulate, duplicates included.
                    If strteperla.Length = 5 Then
                        If strteperla(0) = strIndirizzo Then
                            dttRegole.Rows.Add()
                            With dttRegole.Rows(dttRegole.Rows.Count - 1)
                                .Item("cond") = strteperla(1)
                                .Item("valcond") = strteperla(2)
                                .Item("azione") = strteperla(3)
                                .Item("valazione") = strteperla(4)
                            End With
                        End If
                    End If
                    regola = regola + 1
                    strRegola = oCldGmai.GetSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" & regola.ToString.PadLeft(3, "0"c), "", ".", "")
                Loop
            Next
            Return True
        Catch ex As Exception
            GestioneErroriThread(ex)
        Finally
            oApp.User.Nome = strUser

        End Try
    End Function
End Class
