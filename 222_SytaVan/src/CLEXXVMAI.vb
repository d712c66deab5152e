' Business layer for viewing one stored e-mail. Apri loads it through oCldVmai into dsShared,
' hooks column handlers on the EMAILS table, decodes the attachments into a local folder under
' oApp.Dir and builds the HTML body. Edits to the EMAILS row pass through BeforeColUpdate and
' AfterColUpdate, which find per-column methods by name through reflection to validate codes and
' fill xx_ description columns; Salva validates with TestPreSalva before writing. Contacts use
' dttShared with the MOCO handlers and new organisation contacts use dsSharedOrga with the Nuco
' handlers, all sharing the strPrevCelValue marker string. Some read-flag, delete and move actions
' are delegated by reflection to oCleCmai.
Option Strict Off
Option Explicit On

Imports System.IO

''' <summary>
''' Init must run first, because it is the only place oCldVmai is assigned. Apri must succeed before
''' any method that reads dsShared.Tables("EMAILS").Rows(0). ApriContatto or ApriOrganig must run
''' before the MOCO or Nuco handlers and SalvaOrganig have a table to work on.
''' </summary>
Public Class CLEXXVMAI
    Inherits CLE__BASN

    ''' <summary>
    ''' Set by Apri to the caller's DataSet. The code reads its EMAILS table (only Rows(0)),
    ''' EMAILALL for attachments and EMAILDES for recipients. Column handlers are attached to EMAILS
    ''' only.
    ''' </summary>
    Public dsShared As DataSet
    ''' <summary>
    ''' Contact table filled by ApriContatto, renamed CONTATTI and watched by BeforeColUpdateMOCO
    ''' and AfterColUpdateMOCO.
    ''' </summary>
    Public dttShared As DataTable
    Public strChildParent As String = ""
    ''' <summary>
    ''' Same object as ocldBase after Init, held with its own type so the e-mail data calls can be
    ''' made directly; the few calls made on ocldBase itself are GetSettingBus and
    ''' ScriviTabellaSemplice in SalvaOrganig.
    ''' </summary>
    Public oCldVmai As CLDXXVMAI
    ''' <summary>
    ''' Subfolder of oApp.Dir\allegati that holds the decoded attachments of the e-mail on screen.
    ''' Apri empties it and DecodificaAllegato writes into it, so it must be set before Apri.
    ''' </summary>
    Public strCartellaID As String = ""
    ''' <summary>
    ''' Root of the shared attachment store. Encoded attachments are read from
    ''' &lt;strAllegatiDir&gt;\allegati\&lt;ema_folder&gt;\&lt;ema_riga&gt;, and Cancella deletes
    ''' files from the same place.
    ''' </summary>
    Public strAllegatiDir As String
    ''' <summary>
    ''' While True, BeforeColUpdateMOCO_xx_tipo keeps xx_organig when the contact type changes; with
    ''' False the organisation link is cleared as well.
    ''' </summary>
    Public bSalta As Boolean = True
    ''' <summary>
    ''' Pending-edit flag for the EMAILS row: AfterColUpdate sets it on each real change and Apri
    ''' clears it after loading.
    ''' </summary>
    Public bHasChanges As Boolean = False
    ''' <summary>
    ''' When True, ImpostaLetta returns True at once without touching the read flag.
    ''' </summary>
    Public bInChiusura As Boolean = False
    ''' <summary>
    ''' Pending-edit flag for dsSharedOrga. BeforeColUpdateNuco sets it on a real change,
    ''' RipristinaOrga and a successful SalvaOrganig clear it, and RecordIsChangedOrga exposes it.
    ''' </summary>
    Public bHasChangesOrga As Boolean = False
    ''' <summary>
    ''' TestPreSalvaOrganig runs the duplicate check on og_progr only while this is True.
    ''' </summary>
    Public bNew As Boolean = False
    Public bNewOrga As Boolean = False
    ''' <summary>
    ''' Last og_progr passed to ApriOrganig.
    ''' </summary>
    Public lProgr As Integer = 0
    ''' <summary>
    ''' One-row ORGANIG DataSet built by ApriOrganig and watched by the Nuco handlers.
    ''' </summary>
    Public dsSharedOrga As DataSet
    Public strMsg As String = ""
    Public bGestTabcont As Boolean = False
    ''' <summary>
    ''' Late-bound object whose AggiornaLetta, CancellaEmail and SpostaEmailCartella methods are
    ''' looked up by name and invoked. ImpostaLetta, the four-argument Cancella and the
    ''' four-argument SpostaNelCestino throw when it is Nothing. If its type lacks the method,
    ''' GetMethod returns Nothing and the Invoke call raises NullReferenceException, which ends in
    ''' the method's Catch.
    ''' </summary>
    Public oCleCmai As Object = Nothing

#Region "ModuliAbilitati"
    ''' <summary>
    ''' Fixed values returned by the read-only Moduli properties below; nothing in this class writes
    ''' them.
    ''' </summary>
    Dim Moduli_P As Integer = 0
    Dim ModuliExt_P As Integer = 32
    Dim ModuliSup_P As Integer = 40
    Dim ModuliSupExt_P As Integer = 0
    Dim ModuliPtn_P As Integer = 0
    Dim ModuliPtnExt_P As Integer = 0
    Public ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Swaps the data-layer name to "BDXXVMAI" only while strNomeDal still holds "BD__BASE", so a
    ''' name set earlier is kept. It then runs the base initialisation and prepares oCldVmai.
    ''' Returns True whenever no exception escapes.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDXXVMAI"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' With Option Strict Off this is an implicit narrowing assignment. If ocldBase is not a
        ' CLDXXVMAI it throws InvalidCastException, which Init does not catch.
        oCldVmai = ocldBase

        oCldVmai.Init(oApp)
        Return True
    End Function

    ''' <summary>
    ''' Loads e-mail lIdEmail into dsVmai, keeps it as dsShared and fills strHtml. Returns False
    ''' when the data call fails, no EMAILS row exists or the HTML cannot be built; in those cases
    ''' strHtml may be left as passed.
    ''' </summary>
    Public Overridable Function Apri(ByVal lIdEmail As Integer, ByRef strHtml As String, ByRef dsVmai As DataSet) As Boolean
        Try

            'intanto cancello tutti gli allegati
            If dsVmai.Tables.Count <> 0 Then
                ' When dsVmai already has tables, the local attachment folder is removed before
                ' the new load. Delete errors, such as a file still held open by a viewer, are
                ' ignored so the load goes on.
                If Directory.Exists(oApp.Dir & "\allegati\" & strCartellaID) Then
                    Try
                        Directory.Delete(oApp.Dir & "\allegati\" & strCartellaID, True)
                    Catch ex As Exception
                    End Try
                End If
            End If

            If Not oCldVmai.Apri(strDittaCorrente, lIdEmail, dsVmai) Then
                Return False
            End If

            ' No EMAILS row means the id was not found. Every later step reads Rows(0), so the
            ' method stops here.
            If dsVmai.Tables("EMAILS").Rows.Count = 0 Then
                Return False
            End If


            ' Added after the load and before AcceptChanges, so the column exists on the table but
            ' does not leave the row marked as modified.
            dsVmai.Tables("EMAILS").Columns.Add("xx_descs")

            ' Marks the loaded rows Unchanged, so only edits made after this point count as
            ' changes.
            dsVmai.AcceptChanges()
            ' dsShared and dsVmai are the same object, so edits the caller makes through dsVmai
            ' reach the handlers below.
            dsShared = dsVmai

            ' From here on, any change to an EMAILS column runs BeforeColUpdate while the value is
            ' proposed and AfterColUpdate once it is stored.
            AddHandler dsShared.Tables("EMAILS").ColumnChanging, AddressOf BeforeColUpdate

            AddHandler dsShared.Tables("EMAILS").ColumnChanged, AddressOf AfterColUpdate

            'intanto cancello tutti gli allegati
            If Directory.Exists(oApp.Dir & "\allegati\" & strCartellaID) Then
                ' The folder is cleared again whatever dsVmai held. DecodificaAllegato opens each
                ' output file in append mode and would otherwise add to a leftover file of the
                ' same name.
                Try
                    Directory.Delete(oApp.Dir & "\allegati\" & strCartellaID, True)
                Catch ex As Exception

                End Try
            End If

            'leggo e traduco il corpo del messaggio dai cid
            If Not CreaHtml(strHtml) Then
                Return False
            End If

            ' Cleared after the load so a freshly opened e-mail reports no pending edits.
            bHasChanges = False

            Return True
        Catch ex As Exception
            ' Shared error pattern: GestErrorCallThrow decides whether the error is rethrown as
            ' NTSException. Otherwise it is sent to the caller through ThrowRemoteEvent and the
            ' function ends without a Return, so a Boolean result comes back False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Builds the body shown to the user from em_testomsg. Embedded cid references are first turned
    ''' into local file paths, then plain-text bodies get HTML line breaks.
    ''' </summary>
    Public Overridable Function CreaHtml(ByRef strHtml As String) As Boolean
        Try
            strHtml = NTSCStr(dsShared.Tables("EMAILS").Rows(0).Item("em_testomsg"))

            If Not TrascodificaCidPresenti(strHtml) Then
                Return False
            End If


            ' For em_tptesto "P" or "R", line breaks become <br>. CrLf pairs are replaced before
            ' lone CR and LF, so "a" CrLf "b" gives "a<br>b" and not "a<br><br>b". Any other type
            ' is passed through unchanged.
            If NTSCStr(dsShared.Tables("EMAILS").Rows(0).Item("em_tptesto")) = "P" Or NTSCStr(dsShared.Tables("EMAILS").Rows(0).Item("em_tptesto")) = "R" Then
                strHtml = strHtml.Replace(vbCrLf, "<br>")
                strHtml = strHtml.Replace(vbCr, "<br>")
                strHtml = strHtml.Replace(vbLf, "<br>")
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Walks the EMAILALL rows, rewrites each "cid:" reference in strHtml to the local path of its
    ''' attachment and decodes that attachment to disk. Rows with an empty cid are neither rewritten
    ''' nor decoded here. Missing source files are collected in bErrSuDecod and reported once at the
    ''' end, and the function still returns True.
    ''' </summary>
    Public Overridable Function TrascodificaCidPresenti(ByRef strHtml As String) As Boolean
        Dim bErrSuDecod As Boolean = False
        Dim i As Integer
        Dim strCID As String
        Try
            'verifico tutti gli allegati presenti e scambio ogni cid con il percorso dell'allegato
            For i = 0 To dsShared.Tables("EMAILALL").Rows.Count - 1
                'cid con cui è stata presa l'associazione dell'allegato con quello presente nel body dell'e-mail
                strCID = NTSCStr(dsShared.Tables("EMAILALL").Rows(i).Item("ema_cid")).Trim.Trim("<").Trim(">")

                'se si trova un allegato con un cid non vuoto, allora
                If strCID <> "" Then
                    ' ema_cid is trimmed of spaces and then of leading and trailing angle
                    ' brackets, so "<img1@host>" becomes "img1@host". "cid:img1@host" in the body
                    ' then becomes oApp.Dir\allegati\<strCartellaID>\<ema_nomf>. String.Replace is
                    ' case-sensitive, so the body must spell the cid exactly as ema_cid does.
                    With dsShared.Tables("EMAILALL").Rows(i)
                        'cerco il cid nel corpo html dell'e-mail e lo sostituisco con il percorso dell'allegato
                        strHtml = NTSCStr(strHtml.Replace("cid:" & strCID, oApp.Dir & "\allegati\" & strCartellaID & "\" & NTSCStr(.Item("ema_nomf"))))

                        'trascodifico e saluvo l'allegato nel disco
                        DecodificaAllegato(NTSCStr(.Item("ema_folder")), NTSCStr(.Item("ema_riga")), NTSCStr(.Item("ema_nomf")), bErrSuDecod)
                    End With
                End If
            Next

            'verifico se è arrivato l'errore
            If bErrSuDecod = True Then
                ' A single warning is raised however many attachments were missing. It names
                ' strAllegatiDir because that is where DecodificaAllegato looks for the encoded
                ' files.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129131256025135691, "Impossibile accedere alla cartella degli allegati:|" & vbCrLf & strAllegatiDir & "\allegati\" & vbCrLf & "|Verificare che sia presente e che si disponga degli accessi in lettura e scrittura." & vbCrLf & "Alcuni degli allegati e delle immagini dell'e-mail non saranno visualizzati.")))
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Finds the e-mail after (bSucc True) or before the current one and returns its em_id in
    ''' lEmail. A blank em_cartella, a failed lookup or an empty result return False and leave
    ''' lEmail unchanged.
    ''' </summary>
    Public Overridable Function ProssimaMail(ByVal bSucc As Boolean, ByRef lEmail As Integer) As Boolean

        Dim dttOut As New DataTable

        Try
            If NTSCStr(dsShared.Tables("EMAILS").Rows(0).Item("em_cartella")).Trim = "" Then Return False

            'cerco la successiva dell'ultima trovata
            If Not oCldVmai.ProssimaMail(strDittaCorrente, bSucc, dsShared.Tables("EMAILS"), dttOut) Then Return False

            If dttOut.Rows.Count = 0 Then Return False

            ' Forward takes the first returned row and backward the last, so the result depends on
            ' the order in which oCldVmai.ProssimaMail fills dttOut.
            If bSucc Then
                lEmail = NTSCInt(dttOut.Rows(0).Item("em_id"))
            Else
                lEmail = NTSCInt(dttOut.Rows(dttOut.Rows.Count - 1).Item("em_id"))
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Starts nothing itself. It raises CALL_PROCESSSTART with the path for the caller to open, or
    ''' a file-not-found message, and returns True in both cases.
    ''' </summary>
    Public Overridable Function AvviaFile(ByVal strPath As String) As Boolean
        Try
            If File.Exists(strPath) Then
                ThrowRemoteEvent(New NTSEventArgs("CALL_PROCESSSTART", strPath))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128915182256754858, "File non trovato.")))
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Copies an attachment, overwriting strDest if it exists. A failed copy is only reported; the
    ''' result is still True, so success cannot be told from failure by the return value.
    ''' </summary>
    Public Overridable Function CopiaAllegato(ByVal strSorg As String, ByVal strDest As String) As Boolean
        Try


            Try
                'aggiungo la copia del file sorgente nella cartella dest
                File.Copy(strSorg, strDest, True)
            Catch ex As Exception
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128938466281568005, "Impossibile copiare il file dal server")))
            End Try

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Sets the read flag of the current e-mail to strLetta through AggiornaLetta on oCleCmai, then
    ''' mirrors it in the EMAILS row. Nothing happens while the form is closing or when the flag
    ''' already has that value.
    ''' </summary>
    Public Overridable Function ImpostaLetta(ByVal strLetta As String) As Boolean
        Try
            If bInChiusura Then Return True

            If NTSCStr(dsShared.Tables("EMAILS").Rows(0).Item("em_letta")) = strLetta Then Return True

            'faccio quello che avrei fatto con la cmdLetta.Click
            If oCleCmai Is Nothing Then Throw New Exception(oApp.Tr(Me, 130589882138893993, "Impossibile cancellare il messaggio: a BEXXVMAI non è stato passato il riferimento a BEXXCMAI!"))

            Dim info As Reflection.MethodInfo = oCleCmai.GetType().GetMethod("AggiornaLetta")

            ' Arguments are company, em_id and the new flag. The invoked method's return value
            ' goes through CBool, so it must be convertible to Boolean.
            If Not CBool(info.Invoke(oCleCmai, New Object() {strDittaCorrente, NTSCInt(dsShared.Tables("EMAILS").Rows(0).Item("em_id")), strLetta})) Then Return False

            ' The local row is updated only after the invoked call succeeded. Writing the column
            ' runs the EMAILS handlers like a user edit, so bHasChanges becomes True and GRIAGG is
            ' raised.
            dsShared.Tables("EMAILS").Rows(0).Item("em_letta") = strLetta

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Saves the EMAILS table. References are validated first, and AcceptChanges after a successful
    ''' write resets the row states so the same edits are not sent again.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            If Not TestPreSalva() Then Return False

            If Not oCldVmai.Salva(strDittaCorrente, dsShared.Tables("EMAILS")) Then Return False

            dsShared.Tables("EMAILS").AcceptChanges()
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Checks that the document, order, offer or due date referenced by em_tipork and the numbering
    ''' fields exists, then that em_codoppo and em_codcrac are valid. On the first failure it warns,
    ''' blanks the failing fields and returns False, so Salva writes nothing.
    ''' </summary>
    Public Overridable Function TestPreSalva() As Boolean
        Dim strDescr As String = ""
        Try
            With dsShared.Tables("EMAILS").Rows(0)
                '------------------------------------------------------------------------------------------
                'COSTRUIRE LA DESCRIPTION DATAVIEW DELL'EMAIL DA CONGIUNGERE IN UNA SOLA STRINGA
                'IN GIORNALE DI RECS RIF. ALLA TAB.: EMAILDES.EMD_OBJ 
                'PER VISUALIZZARLA NELLA LISTA DELLA DATA-VIEW DEI MESSAGGI DELLA NOTE DI CRM
                '------------------------------------------------------------------------------------------

                'SE EMAILS.EM_TIPORK <> DAI TIPI DI DOCS, ORDS O LISTINO, ALLORA CHIAMARE LE RELATIVE between VERIFICA
                'SE LA discard NON TRA LE RIGHE EFFETTIVAMENTE ESISTENTI IN TUTTO IL MONDO

                Select Case NTSCStr(.Item("em_tipork"))

                    ' Document types: the record is looked up by type, year, series and number.
                    Case "A", "B", "C", "D", "E", "F", "I", "J", "K", "L", "M", "N", "P", "S", "T", "U", "Z"

                        If Not VerificaDocumento(NTSCStr(.Item("em_tipork")), NTSCInt(.Item("em_anno")), NTSCStr(.Item("em_serie")), NTSCInt(.Item("em_numord"))) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129043891900557550, "Documento inesistente")))
                            ' These resets are column writes on a watched table, so they pass
                            ' through BeforeColUpdate like user edits. Setting em_numord to 0
                            ' stops BeforeColUpdate_em_numord at its first test.
                            .Item("em_anno") = 0
                            .Item("em_serie") = " "
                            .Item("em_numord") = 0
                            Return False
                        End If

                    ' Order types use the same four keys but go through VerificaOrdine.
                    Case "#", "$", "H", "O", "Q", "R", "V", "X", "Y"

                        If Not VerificaOrdine(NTSCStr(.Item("em_tipork")), NTSCInt(.Item("em_anno")), NTSCStr(.Item("em_serie")), NTSCInt(.Item("em_numord"))) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129043891877745050, "Ordine inesistente")))
                            .Item("em_anno") = 0
                            .Item("em_serie") = " "
                            .Item("em_numord") = 0
                            Return False
                        End If

                    ' Offers are keyed by year, series, number and version.
                    Case "!"
                        'offerte
                        If Not VerificaOfferta(NTSCInt(.Item("em_anno")), NTSCStr(.Item("em_serie")), NTSCInt(.Item("em_numord")), NTSCInt(.Item("em_vers")), strDescr) Then

                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129043891857276300, "Offerta inesistente")))
                            .Item("em_anno") = "0"
                            .Item("em_serie") = ""
                            ' Setting em_vers to "0" runs BeforeColUpdate_em_vers, which clears
                            ' xx_offerta for a zero version.
                            .Item("em_vers") = "0"
                            .Item("em_numord") = "0"
                            Return False
                        End If

                    ' Due dates also need the installment number and the account in em_numcontr.
                    ' VerificaScadenza warns and fails by itself when that account is 0.
                    Case "@"

                        If Not VerificaScadenza(NTSCInt(.Item("em_anno")), NTSCStr(.Item("em_serie")), NTSCInt(.Item("em_numord")), NTSCInt(.Item("em_numrata")), NTSCInt(.Item("em_numcontr"))) Then

                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129043891790870050, "Scadenza inesistente")))
                            .Item("em_anno") = 0
                            .Item("em_serie") = " "
                            .Item("em_numrata") = 0
                            .Item("em_numord") = 0
                            Return False
                        End If

                    ' No existence check for these two types; the code goes straight on to the
                    ' opportunity and activity checks.
                    Case "§", "*"
                        'Pagamento Stipendi ed F-24
                    Case Else

                End Select

                ' These two checks run for every em_tipork, including the types with no reference
                ' check.
                If Not oCldVmai.ValCodiceDb(NTSCStr(.Item("em_codoppo")), strDittaCorrente, "OPPORTUN", "N", strDescr) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129043891803370050, "Codice opportunità non valido")))
                    ' Writing 0 runs BeforeColUpdate_em_codoppo, which clears xx_codoppo for a
                    ' zero code.
                    .Item("em_codoppo") = 0
                    Return False
                End If

                If Not oCldVmai.ValCodiceDb(NTSCStr(.Item("em_codcrac")), strDittaCorrente, "CRACT", "N", strDescr) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129043891813213800, "Attività inesistente")))
                    .Item("em_codcrac") = 0
                    Return False
                End If

            End With
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Deletes e-mail lIdEmail through oCldVmai, which returns the attachment rows in dtt, then
    ''' removes the encoded attachment files from the shared store. File errors are reported but do
    ''' not change the result, which is True once the data delete succeeded.
    ''' </summary>
    Public Overridable Function Cancella(ByVal strDitta As String, ByVal lIdEmail As Integer) As Boolean
        Dim dtt As New DataTable
        Try
            If Not oCldVmai.Cancella(strDitta, lIdEmail, dtt) Then Return False

            If dtt.Rows.Count <> 0 Then
                'cancello gli allegati
                Try
                    For nInd As Integer = 0 To dtt.Rows.Count - 1
                        ' Each file sits at <strAllegatiDir>\allegati\<ema_folder>\<ema_riga>, the
                        ' same path DecodificaAllegato tries first.
                        File.Delete(strAllegatiDir & "\allegati\" & NTSCStr(dtt.Rows(nInd).Item("ema_folder")) & "\" & NTSCStr(dtt.Rows(nInd).Item("ema_riga")))
                    Next

                    'controllo se la cartella dell'email è vuota, in tal caso cancello la cartella
                    If Directory.GetFiles(strAllegatiDir & "\allegati\" & NTSCStr(dtt.Rows(0).Item("ema_folder"))).Length = 0 Then
                        Directory.Delete(strAllegatiDir & "\allegati\" & NTSCStr(dtt.Rows(0).Item("ema_folder")), True)
                    End If

                Catch exDel As Exception
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128938467301073228, "Impossibile cancellare gli allegati dell'email." & vbCrLf & "Verificare i permessi del server.")))
                End Try
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            ' Runs on every path, including the early Return False.
            dtt.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Deletes the message through CancellaEmail on oCleCmai, passing the mailbox address, the
    ''' server message id from dtrMail, the e-mail id and False. When CheckInvokeCustomFunction
    ''' reports a custom replacement, its result is returned and dtrMail is read back from
    ''' ALParams(3), the slot that carried it in.
    ''' </summary>
    Public Overridable Function Cancella(ByVal strDitta As String, ByVal lIdEmail As Integer, ByVal strEmail As String, ByRef dtrMail As DataRow) As Boolean
        Dim ALParams As ArrayList
        Try
            Dim Ris As Object = Nothing
            ALParams = New ArrayList(New Object() {strDitta, lIdEmail, strEmail, dtrMail})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, ALParams, Ris) Then
                dtrMail = ALParams(3)
                Return Ris
            End If

            If oCleCmai Is Nothing Then Throw New Exception(oApp.Tr(Me, 129859508672512444, "Impossibile cancellare il messaggio: a BEXXVMAI non è stato passato il riferimento a BEXXCMAI!"))

            Dim info As Reflection.MethodInfo = oCleCmai.GetType().GetMethod("CancellaEmail")

            If Not CBool(info.Invoke(oCleCmai, New Object() {strEmail, NTSCStr(dtrMail.Item("em_idmsgserver")), lIdEmail, False})) Then Return False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Moves e-mail lId into folder strCestino through oCldVmai and returns its result.
    ''' </summary>
    Public Overridable Function SpostaNelCestino(ByVal strDitta As String, ByVal lId As Integer, ByVal strCestino As String) As Boolean
        Try
            Return oCldVmai.SpostaNelCestino(strDitta, lId, strCestino)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Moves the message by invoking SpostaEmailCartella on oCleCmai with bin, company, mailbox
    ''' address, Nothing and dtrMail, in that order.
    ''' </summary>
    Public Overridable Function SpostaNelCestino(ByVal strDitta As String, ByVal strCestino As String, ByVal strEmail As String, ByRef dtrMail As DataRow) As Boolean
        Try
            If oCleCmai Is Nothing Then Throw New Exception(oApp.Tr(Me, 129859504001246233, "Impossibile cancellare il messaggio: a BEXXVMAI non è stato passato il riferimento a BEXXCMAI!"))

            Dim info As Reflection.MethodInfo = oCleCmai.GetType().GetMethod("SpostaEmailCartella")

            If Not CBool(info.Invoke(oCleCmai, New Object() {strCestino, strDitta, strEmail, Nothing, dtrMail})) Then Return False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Runs while a value is proposed. When ValoriUguali reports no real change, the upper-case
    ''' column name plus ";" is appended to strPrevCelValue, e.g. "EM_ANNO;", so AfterColUpdate can
    ''' skip that column. Otherwise a public method named BeforeColUpdate_&lt;column in lower
    ''' case&gt; is looked up on the runtime type, so a subclass can add a check just by declaring
    ''' one. Such a method may rewrite e.ProposedValue to reject the edit.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            Dim strFunction As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            Dim Info As System.Reflection.MethodInfo = Me.GetType.GetMethod(strFunction)
            If Info IsNot Nothing Then
                Info.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the value is stored. A marker left by BeforeColUpdate is removed and nothing else
    ''' happens. Otherwise GRIAGG is raised with "TABLE§column", the edit is closed and bHasChanges
    ''' is set. Any AfterColUpdate_&lt;column&gt; method then runs, and CHECKCAMBIODITTA is raised
    ''' last, after AfterColUpdate_codditt has had its chance to switch company.
    ''' </summary>
    Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Removes only the first occurrence. With "EM_ANNO;EM_SERIE;" and column em_serie,
                ' IndexOf gives 8 and nine characters go, leaving "EM_ANNO;".
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()
            bHasChanges = True

            Dim strFunction As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim Info As System.Reflection.MethodInfo = Me.GetType.GetMethod(strFunction)
            If Info IsNot Nothing Then
                Info.Invoke(Me, New Object() {sender, e})
            End If
            ThrowRemoteEvent(New NTSEventArgs("CHECKCAMBIODITTA", ""))
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Zero clears the description. An unknown code puts the current value back as the proposed
    ''' one, so the edit becomes a no-op, and a valid code fills xx_codoppo. Apri adds only
    ''' xx_descs, so xx_codoppo and the other xx_ columns written by these handlers have to come
    ''' with the table oCldVmai.Apri returns.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_em_codoppo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strDescr As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("xx_codoppo") = ""
                Exit Sub
            End If

            If Not oCldVmai.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "OPPORTUN", "N", strDescr) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130474062925933141, "Codice opportunità non valido")))
                e.ProposedValue = e.Row.Item("em_codoppo")
            Else
                e.Row.Item("xx_codoppo") = strDescr
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Validates the offer formed by the row's year, series and number with the proposed version.
    ''' On failure the other keys are reset and the version forced to 0. xx_offerta is written
    ''' afterwards in both cases, so it ends up empty whenever no offer was found.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_em_vers(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strDescr As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("xx_offerta") = ""
                Exit Sub
            End If

            If Not VerificaOfferta(NTSCInt(e.Row.Item("em_anno")), NTSCStr(e.Row.Item("em_serie")), NTSCInt(e.Row.Item("em_numord")), NTSCInt(e.ProposedValue), strDescr) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128988790974313144, "Offerta inesistente")))
                e.Row.Item("em_anno") = "0"
                e.Row.Item("em_serie") = ""
                e.ProposedValue = 0
                e.Row.Item("em_numord") = "0"
            End If
            e.Row.Item("xx_offerta") = strDescr

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Looks the activity up among open and closed activities, with open taking precedence, and
    ''' copies its subject into xx_attivita. A positive ca_codoppo is copied into em_codoppo, which
    ''' runs BeforeColUpdate_em_codoppo and so validates it and fills xx_codoppo. A failed lookup
    ''' silently restores the old code; no match in either table warns first.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_em_codcrac(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim dttOpen As New DataTable
        Dim dttClose As New DataTable
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("xx_attivita") = ""
                Exit Sub
            End If

            If Not oCldVmai.CercaCract(strDittaCorrente, NTSCInt(e.ProposedValue), dttOpen, dttClose) Then
                e.ProposedValue = e.Row.Item("em_codcrac")
                Exit Sub
            End If

            If dttOpen.Rows.Count > 0 Then
                e.Row.Item("xx_attivita") = dttOpen.Rows(0).Item("ca_oggetto")
                If NTSCInt(dttOpen.Rows(0).Item("ca_codoppo")) > 0 Then
                    e.Row.Item("em_codoppo") = dttOpen.Rows(0).Item("ca_codoppo")
                Else
                    Exit Sub
                End If
            Else
                If dttClose.Rows.Count > 0 Then
                    e.Row.Item("xx_attivita") = dttClose.Rows(0).Item("ca_oggetto")
                    If NTSCInt(dttClose.Rows(0).Item("ca_codoppo")) > 0 Then
                        e.Row.Item("em_codoppo") = dttClose.Rows(0).Item("ca_codoppo")
                    Else
                        Exit Sub
                    End If
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129049048453480375, "Attività inesistente o non si dispongono delle autorizzazioni necessarie per visualizzarla.")))
                    e.ProposedValue = e.Row.Item("em_codcrac")
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Year and series are read from the row, so they must be set before the number. Zero is
    ''' accepted without a check and types outside the two groups are not checked. A number that
    ''' does not exist resets year and series and is replaced by 0.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_em_numord(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                Exit Sub
            End If

            Select Case NTSCStr(e.Row.Item("em_tipork"))

                Case "A", "B", "C", "D", "E", "F", "I", "J", "K", "L", "M", "N", "P", "S", "T", "U", "Z"

                    If Not VerificaDocumento(NTSCStr(e.Row.Item("em_tipork")), NTSCInt(e.Row.Item("em_anno")), NTSCStr(e.Row.Item("em_serie")), NTSCInt(e.ProposedValue)) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129043219621875000, "Documento inesistente")))
                        e.Row.Item("em_anno") = 0
                        e.Row.Item("em_serie") = " "
                        e.ProposedValue = 0
                    End If

                Case "#", "$", "H", "O", "Q", "R", "V", "X", "Y"

                    If Not VerificaOrdine(NTSCStr(e.Row.Item("em_tipork")), NTSCInt(e.Row.Item("em_anno")), NTSCStr(e.Row.Item("em_serie")), NTSCInt(e.ProposedValue)) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129043220451718750, "Ordine inesistente")))
                        e.Row.Item("em_anno") = 0
                        e.Row.Item("em_serie") = " "
                        e.ProposedValue = 0
                    End If

            End Select

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Checks the installment against the row's year, series, number and account (em_numcontr).
    ''' VerificaScadenza warns by itself when the account is 0, so in that case the user sees that
    ''' message followed by the missing-due-date one.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_em_numrata(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                Exit Sub
            End If

            If Not VerificaScadenza(NTSCInt(e.Row.Item("em_anno")), NTSCStr(e.Row.Item("em_serie")), NTSCInt(e.Row.Item("em_numord")), NTSCInt(e.ProposedValue), NTSCInt(e.Row.Item("em_numcontr"))) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129043864327764398, "Scadenza inesistente")))
                e.Row.Item("em_anno") = 0
                e.Row.Item("em_serie") = " "
                e.Row.Item("em_numord") = 0
                e.ProposedValue = 0
                Exit Sub
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' A new type invalidates every reference key, so they are cleared while em_tipork still holds
    ''' the old value. Each reset goes through the column handlers: em_numord 0 stops at its zero
    ''' test and em_vers 0 clears xx_offerta.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_em_tipork(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.Row.Item("em_tipork")) <> NTSCStr(e.ProposedValue) Then
                e.Row.Item("em_numcontr") = 0
                e.Row.Item("em_anno") = 0
                e.Row.Item("em_serie") = " "
                e.Row.Item("em_numord") = 0
                e.Row.Item("em_vers") = 0
                e.Row.Item("em_codchia") = 0
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the opportunity check, run against TABCAMP and filling xx_codcamp.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_em_codcamp(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strDescr As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("xx_codcamp") = ""
                Exit Sub
            End If

            If Not oCldVmai.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABCAMP", "N", strDescr) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128928097947905856, "Codice campagna non valido")))
                e.ProposedValue = e.Row.Item("em_codcamp")
            Else
                e.Row.Item("xx_codcamp") = strDescr
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Switches strDittaCorrente to a non-blank new company, so the later checks that read
    ''' strDittaCorrente use it. AfterColUpdateMOCO also reaches this method, because it looks up
    ''' AfterColUpdate_ names too.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_codditt(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue).Trim <> "" Then strDittaCorrente = NTSCStr(e.ProposedValue)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Finds the encoded attachment, decodes it and writes it under
    ''' oApp.Dir\allegati\&lt;strCartellaID&gt; with the file name taken from strNome. It sets
    ''' bError when the source file is missing and still returns True. bError is never cleared here,
    ''' so one flag can be shared across many calls.
    ''' </summary>
    Public Overridable Function DecodificaAllegato(ByVal strFolder As String, ByVal strRiga As String, ByVal strNome As String, ByRef bError As Boolean) As Boolean

        Dim strBuf As New System.Text.StringBuilder
        Dim pszPathRemoto As String
        Dim dirinfo As System.IO.DirectoryInfo

        Try
            'prima controllo se esiste la riga allegato nella cartella "EMAIL" remota, se non esiste allora in 
            '"EMAILINVIATE" e nel caso di quest'ultima vi è lo zero davanti al nome del file
            pszPathRemoto = strAllegatiDir & "\allegati\" & strFolder & "\"

            Dim pszPathLocale As String = oApp.Dir & "\allegati\" & strCartellaID & "\"

            ' Looks for ema_riga as given and then with a leading zero: riga "12" tries "12" and
            ' then "012".
            If Not System.IO.File.Exists(pszPathRemoto & strRiga) Then
                strRiga = "0" & strRiga
            End If

            If System.IO.File.Exists(pszPathRemoto & strRiga) Then

                strBuf.Append(System.IO.File.ReadAllText(pszPathRemoto & strRiga))

                ' The Hidden attribute is set only on a folder created here; a folder that already
                ' existed keeps its attributes.
                If Not Directory.Exists(pszPathLocale) Then
                    Directory.CreateDirectory(pszPathLocale)
                    dirinfo = New DirectoryInfo(pszPathLocale)
                    dirinfo.Attributes = FileAttributes.Hidden
                End If

                ' A quoted name keeps only the text between the first two double quotes.
                ' report.pdf wrapped in quotes splits into an empty piece, report.pdf and another
                ' empty piece, and index 1 is taken.
                If strNome.IndexOf("""") > -1 Then
                    Dim strTemp() As String = strNome.Split(New Char() {""""c})
                    strNome = strTemp(1)
                End If

                ' GetFileName drops any directory part, so a name like ..\x\a.txt is written as
                ' a.txt inside the local folder.
                strNome = Path.GetFileName(strNome)

                ' Append mode: if a file of that name is already there, the new content is added
                ' to its end, which is why Apri empties the folder first.
                Dim myFile As New IO.StreamWriter(pszPathLocale & strNome, True, System.Text.Encoding.Default)

                Dim dataByArray As Byte() 'non si puo' dimensionare per ora per le due istruzioni seguenti che lo portano a nothing
                'se serve utilizzare un controllo migliore

                Try
                    ' The content is tried as base64 first. FromBase64String throws on anything
                    ' that is not valid base64, and the Catch turns that into Nothing, which
                    ' selects the next decoder.
                    dataByArray = System.Convert.FromBase64String(strBuf.ToString)
                Catch ex As Exception
                    dataByArray = Nothing
                End Try


                If Not dataByArray Is Nothing Then
                    ' Base64 bytes are mapped to characters with Encoding.Default and written back
                    ' with that same encoding.
                    myFile.Write(System.Text.Encoding.Default.GetChars(dataByArray))
                Else
                    Try
                        ' Content that is not base64 is treated as quoted-printable. If DecodeQP
                        ' throws, the raw text is written unchanged.
                        myFile.Write(DecodeQP(strBuf.ToString.ToCharArray))
                    Catch ex As Exception
                        myFile.Write(strBuf.ToString.ToCharArray)
                    End Try
                End If

                myFile.Flush()

                myFile.Close()
            Else
                bError = True
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Decodes quoted-printable text. "=" followed by two upper-case hex digits becomes that
    ''' character code, and "=" followed by CR LF is a soft break and disappears. Everything else is
    ''' copied as is.
    ''' </summary>
    Public Overridable Function DecodeQP(ByVal Chars() As Char) As String
        Try


            Dim x As Integer
            Dim Result As New Text.StringBuilder
            ' An "=" in the last two positions fails the length test and is dropped, so "ab="
            ' decodes to "ab" and "a=X" to "aX".
            For x = 0 To Chars.Length - 1

                '** Action Depends on current char
                Select Case Chars(x)

                    'QuotedPrintable Code start with =
                    'The next two chars are a hexadecimal
                    ' char code.
                    Case "="

                        '** Make sure it's not the last two chars
                        '** or a soft break.
                        If CInt(x + 2) <= (Chars.Length - 1) Then

                            '** Check for the soft break
                            If CStr(Chars(x + 1)) & CStr(Chars(x + 2)) <> vbCrLf Then

                                '** Convert the Hex to an Int, then
                                '** to actual Chars
                                Dim cHex As String = CStr(Chars(x + 1)) & CStr(Chars(x + 2))
                                ' Val parses "&H" plus the two characters as hex, stopping at the
                                ' first character that is not a hex digit, so "ZZ" gives 0.
                                Dim Code As Integer = NTSCInt(Val("&H" & cHex))

                                ' Round-trip test: the code is turned back into two upper-case hex
                                ' digits and compared with the input. "=3D" gives 61, Hex yields
                                ' "3D", "=" is appended and x skips both digits. "=3d" fails the
                                ' comparison, so a space is appended and x is not advanced; "3"
                                ' and "d" are then copied, giving " 3d".
                                If cHex = Hex(Code).PadLeft(2, "0"c) Then
                                    ' Chr maps codes above 127 through the current ANSI code page.
                                    Result.Append(Chr(Code))

                                    '** Increment x to treat next chars naturally
                                    x += 2

                                Else
                                    '** If anything unkown, replace it with a space
                                    Result.Append(" ")
                                End If



                                '** Else it was soft break so we don't write out a line
                                '** break at all
                            Else
                                '** Increment x to treat next chars naturally
                                x += 2

                            End If
                        End If

                    Case Else
                        '** Regular line. 
                        Result.Append(Chars(x))

                End Select
            Next

            Return Result.ToString
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            ' Returns an empty string when the error is reported instead of rethrown.
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Records strStatus for this e-mail and activity lCodCract under the current user name. The
    ''' company comes from the e-mail row's codditt, not from strDittaCorrente.
    ''' </summary>
    Public Overridable Function Conferma(ByVal strStatus As String, ByVal lCodCract As Integer) As Boolean
        Try
            Return oCldVmai.Conferma(NTSCStr(dsShared.Tables("EMAILS").Rows(0).Item("codditt")), oApp.User.Nome, lCodCract, NTSCInt(dsShared.Tables("EMAILS").Rows(0).Item("em_id")), strStatus)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' On a match, strDescr receives td_oggetto of the first row and True is returned. No match
    ''' sets strDescr to "" and returns False. A failed data call returns False and leaves strDescr
    ''' as passed.
    ''' </summary>
    Public Overridable Function VerificaOfferta(ByVal lAnno As Integer, ByVal strSerie As String, _
            ByVal lNum As Integer, ByVal lVers As Integer, ByRef strDescr As String) As Boolean

        Dim dtt As New DataTable

        Try
            If Not oCldVmai.VerificaOfferta(strDittaCorrente, lAnno, strSerie, lNum, lVers, dtt) Then Return False

            If Not dtt.Rows.Count = 0 Then
                strDescr = NTSCStr(dtt.Rows(0).Item("td_oggetto"))
                Return True
            Else
                strDescr = ""
            End If

            Return False
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' True only when the data call succeeds and returns at least one row; VerificaOrdine below
    ''' follows the same rule.
    ''' </summary>
    Public Overridable Function VerificaDocumento(ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer) As Boolean
        Dim dtt As New DataTable
        Try
            If Not oCldVmai.VerificaDocumento(strDittaCorrente, strTipork, lAnno, strSerie, lNum, dtt) Then Return False

            If dtt.Rows.Count = 0 Then Return False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function VerificaOrdine(ByVal strTipoRk As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer) As Boolean

        Dim dtt As New DataTable

        Try
            If Not oCldVmai.VerificaOrdine(strDittaCorrente, strTipoRk, lAnno, strSerie, lNum, dtt) Then Return False

            If dtt.Rows.Count = 0 Then Return False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' The account is required: a zero account is rejected with a message before any data call.
    ''' Otherwise True only when at least one matching row comes back.
    ''' </summary>
    Public Overridable Function VerificaScadenza(ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lRata As Integer, ByVal lConto As Integer) As Boolean

        Dim dttOut As New DataTable

        Try
            If lConto = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129049059065513249, "Specificare prima il conto")))
                Return False
            End If

            If Not oCldVmai.VerificaScadenza(strDittaCorrente, lAnno, strSerie, lNum, lRata, lConto, dttOut) Then Return False

            If dttOut.Rows.Count = 0 Then Return False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Uses strDittaCorrente as the company for the six-argument overload.
    ''' </summary>
    Public Overridable Function DescrizioneIndEmail(ByVal lConto As Integer, ByVal lLead As Integer, ByVal lProg As Integer, ByVal strOperat As String, ByRef strDescr As String) As Boolean
        Try
            Return DescrizioneIndEmail(strDittaCorrente, lConto, lLead, lProg, strOperat, strDescr)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function


    ''' <summary>
    ''' Builds a contact label. The organisation name parts og_descont and og_descont2 (read only
    ''' when lProg is not 0) come first, joined by a space. One further description is then added
    ''' after " - ", chosen in the order lead, account, operator. Example: og_descont "Sales",
    ''' og_descont2 "Desk", lLead 0 and an account whose ANAGRA description is "Client A" give
    ''' "Sales Desk - Client A". strDescr is not cleared first, so a value passed in survives when
    ''' the organisation fields are empty.
    ''' </summary>
    Public Overridable Function DescrizioneIndEmail(ByVal strDitta As String, ByVal lConto As Integer, ByVal lLead As Integer, ByVal lProg As Integer, ByVal strOperat As String, ByRef strDescr As String) As Boolean
        Dim strDescont As String = "", dttOp As New DataTable
        Dim ALParams As ArrayList
        Try
            Dim Ris As Object = Nothing
            ALParams = New ArrayList(New Object() {lConto, lLead, lProg, strOperat, strDescr})
            ' When a custom replacement is present, it decides the result and its strDescr is read
            ' back from ALParams(4).
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, ALParams, Ris) Then
                strDescr = ALParams(4)
                Return Ris
            End If

            If lProg <> 0 Then oCldVmai.NomeOrganig(strDitta, lProg, dttOp)

            If dttOp.Rows.Count <> 0 Then
                If NTSCStr(dttOp.Rows(0).Item("og_descont")) <> "" Then strDescr = NTSCStr(dttOp.Rows(0).Item("og_descont"))

                If NTSCStr(dttOp.Rows(0).Item("og_descont2")) <> "" Then
                    If strDescr <> "" Then
                        strDescr = strDescr & " " & NTSCStr(dttOp.Rows(0).Item("og_descont2"))
                    Else
                        strDescr = NTSCStr(dttOp.Rows(0).Item("og_descont2"))
                    End If
                End If
            End If

            If lLead <> 0 Then
                oCldVmai.ValCodiceDb(NTSCStr(lLead), strDitta, "LEADS", "N", strDescont, Nothing)
            Else
                If lConto <> 0 Then
                    oCldVmai.ValCodiceDb(NTSCStr(lConto), strDitta, "ANAGRA", "N", strDescont, Nothing)
                Else
                    If strOperat <> "" Then
                        oCldVmai.ValCodiceDb(strOperat, strDitta, "OPERAT", "S", "", dttOp)
                        If dttOp.Rows.Count <> 0 Then
                            ' Operator label: opdescont and opdescont2 joined by a space. When
                            ' both are blank, the trimmed result is empty and the operator code
                            ' itself is used.
                            strDescont = NTSCStr(dttOp.Rows(0).Item("opdescont")) & " " & NTSCStr(dttOp.Rows(0).Item("opdescont2"))
                            If strDescont.Trim = "" Then strDescont = strOperat
                        End If
                    End If
                End If
            End If

            ' The second part is appended only when a description was obtained; otherwise strDescr
            ' is returned as built above.
            If strDescont <> "" Then
                If strDescr <> "" Then
                    strDescr &= " - " & strDescont
                Else
                    strDescr = strDescont
                End If
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Replaces Latin-1 symbols and letters, plus the euro sign and a few typographic characters,
    ''' with named HTML entities. "&amp;" itself is not escaped, so entities already in the text
    ''' stay intact. Every replacement text is plain ASCII, so the order of the calls does not
    ''' matter.
    ''' </summary>
    Public Overridable Function TraduciCaratteriCorpo(ByRef strHtml As String) As Boolean
        Try
            'questa traduzione serve per fare in modo che i caratteri speciali vengano vizualizzati correttamente nel corpo del messaggio.
            strHtml = strHtml.Replace("¢", "&cent;")
            strHtml = strHtml.Replace("£", "&pound;")
            strHtml = strHtml.Replace("¤", "&curren;")
            strHtml = strHtml.Replace("¥", "&yen;")
            strHtml = strHtml.Replace("¦", "&brvbar;")
            strHtml = strHtml.Replace("§", "&sect;")
            strHtml = strHtml.Replace("¨", "&uml;")
            strHtml = strHtml.Replace("©", "&copy;")
            strHtml = strHtml.Replace("ª", "&ordf;")
            strHtml = strHtml.Replace("«", "&laquo;")

            strHtml = strHtml.Replace("¬", "&not;")
            strHtml = strHtml.Replace("®", "&reg;")
            strHtml = strHtml.Replace("¯", "&macr;")
            strHtml = strHtml.Replace("°", "&deg;")
            strHtml = strHtml.Replace("±", "&plusmn;")
            strHtml = strHtml.Replace("²", "&sup2;")
            strHtml = strHtml.Replace("³", "&sup3;")
            strHtml = strHtml.Replace("´", "&acute;")
            strHtml = strHtml.Replace("µ", "&micro;")
            strHtml = strHtml.Replace("¶", "&para;")

            strHtml = strHtml.Replace("·", "&middot;")
            strHtml = strHtml.Replace("¸", "&cedil;")
            strHtml = strHtml.Replace("¹", "&sup1;")
            strHtml = strHtml.Replace("º", "&ordm;")
            strHtml = strHtml.Replace("»", "&raquo;")
            strHtml = strHtml.Replace("¼", "&frac14;")
            strHtml = strHtml.Replace("½", "&frac12;")
            strHtml = strHtml.Replace("¾", "&frac34;")
            strHtml = strHtml.Replace("¿", "&iquest;")
            strHtml = strHtml.Replace("À", "&Agrave;")

            strHtml = strHtml.Replace("Á", "&Aacute;")
            strHtml = strHtml.Replace("Â", "&Acirc;")
            strHtml = strHtml.Replace("Ã", "&Atilde;")
            strHtml = strHtml.Replace("Ä", "&Auml;")
            strHtml = strHtml.Replace("Å", "&Aring;")
            strHtml = strHtml.Replace("Æ", "&AElig;")
            strHtml = strHtml.Replace("Ç", "&Ccedil;")
            strHtml = strHtml.Replace("È", "&Egrave;")
            strHtml = strHtml.Replace("É", "&Eacute;")
            strHtml = strHtml.Replace("Ê", "&Ecirc;")

            strHtml = strHtml.Replace("Ë", "&Euml;")
            strHtml = strHtml.Replace("Ì", "&Igrave;")
            strHtml = strHtml.Replace("Í", "&Iacute;")
            strHtml = strHtml.Replace("Î", "&Icirc;")
            strHtml = strHtml.Replace("Ï", "&Iuml;")
            strHtml = strHtml.Replace("Ð", "&ETH;")
            strHtml = strHtml.Replace("Ñ", "&Ntilde;")
            strHtml = strHtml.Replace("Ò", "&Ograve;")
            strHtml = strHtml.Replace("Ó", "&Oacute;")
            strHtml = strHtml.Replace("Ô", "&Ocirc;")

            strHtml = strHtml.Replace("Õ", "&Otilde;")
            strHtml = strHtml.Replace("Ö", "&Ouml;")
            strHtml = strHtml.Replace("×", "&times;")
            strHtml = strHtml.Replace("Ø", "&Oslash;")
            strHtml = strHtml.Replace("Ù", "&Ugrave;")
            strHtml = strHtml.Replace("Ú", "&Uacute;")
            strHtml = strHtml.Replace("Û", "&Ucirc;")
            strHtml = strHtml.Replace("Ü", "&Uuml;")
            strHtml = strHtml.Replace("Ý", "&Yacute;")
            strHtml = strHtml.Replace("Þ", "&THORN;")

            strHtml = strHtml.Replace("ß", "&szlig;")
            strHtml = strHtml.Replace("à", "&agrave;")
            strHtml = strHtml.Replace("á", "&aacute;")
            strHtml = strHtml.Replace("â", "&acirc;")
            strHtml = strHtml.Replace("ã", "&atilde;")
            strHtml = strHtml.Replace("ä", "&auml;")
            strHtml = strHtml.Replace("å", "&aring;")
            strHtml = strHtml.Replace("æ", "&aelig;")
            strHtml = strHtml.Replace("ç", "&ccedil;")
            strHtml = strHtml.Replace("è", "&egrave;")

            strHtml = strHtml.Replace("é", "&eacute;")
            strHtml = strHtml.Replace("ê", "&ecirc;")
            strHtml = strHtml.Replace("ë", "&euml;")
            strHtml = strHtml.Replace("ì", "&igrave;")
            strHtml = strHtml.Replace("í", "&iacute;")
            strHtml = strHtml.Replace("î", "&icirc;")
            strHtml = strHtml.Replace("ï", "&iuml;")
            strHtml = strHtml.Replace("ð", "&eth;")
            strHtml = strHtml.Replace("ñ", "&ntilde;")
            strHtml = strHtml.Replace("ò", "&ograve;")

            strHtml = strHtml.Replace("ó", "&oacute;")
            strHtml = strHtml.Replace("ô", "&ocirc;")
            strHtml = strHtml.Replace("õ", "&otilde;")
            strHtml = strHtml.Replace("ö", "&ouml;")
            strHtml = strHtml.Replace("÷", "&divide;")
            strHtml = strHtml.Replace("ø", "&oslash;")
            strHtml = strHtml.Replace("ù", "&ugrave;")
            strHtml = strHtml.Replace("ú", "&uacute;")
            strHtml = strHtml.Replace("û", "&ucirc;")
            strHtml = strHtml.Replace("ü", "&uuml;")

            strHtml = strHtml.Replace("ý", "&yacute;")
            strHtml = strHtml.Replace("þ", "&thorn;")
            strHtml = strHtml.Replace("ÿ", "&yuml;")

            ' These characters lie outside Latin-1 but have named entities. Any other non-ASCII
            ' character is left as it is.
            strHtml = strHtml.Replace("€", "&euro;")

            strHtml = strHtml.Replace("ˆ", "&circ;")
            strHtml = strHtml.Replace("˜", "&tilde;")
            strHtml = strHtml.Replace("…", "&hellip;")
            strHtml = strHtml.Replace("™", "&trade;")

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Sends a read receipt for the e-mail in dtrRow to the address in em_richric, from mailbox
    ''' em_mailserver, through a new CLEXXWMAI instance. It then removes the pending notification.
    ''' Returns False when no attachment folder can be found or the send fails.
    ''' </summary>
    Public Overridable Function SpedisciNotifica(ByVal dtrRow As DataRow) As Boolean

        Dim dts As New DataSet, intPos As Integer
        Dim oCrmW As New CLEXXWMAI

        Try
            Dim strSubject As String = oApp.Tr(Me, 129084492551851880, "Letto: ") & NTSCStr(dtrRow.Item("em_oggetto"))
            Dim strBody As String = oApp.Tr(Me, 129084493594501457, "Il messaggio '|" & NTSCStr(dtrRow.Item("em_oggetto")) & "|' inviato a '|" & NTSCStr(dtrRow.Item("em_mailserver")) & _
                                    "| è stato letto il |" & Now.ToLongDateString & "|.")
            Dim strEmailDest As String = NTSCStr(dtrRow.Item("em_richric"))

            oCrmW.Init(oApp, Nothing, Nothing, "", False, "", "")
            oCrmW.LeggiStrutturaDB(dts)
            oCrmW.SetDefaultValue(dts)
            dts.Tables("EMAILS").Rows(0).Item("em_oggetto") = strSubject

            ' The attachment folder comes from the AllegatiDir setting; when that is empty it is
            ' derived from the report folder.
            oCrmW.strAllegatiDir = oCldVmai.GetSettingBus("OPZIONI", ".", ".", "AllegatiDir", "", ".", "")

            If oCrmW.strAllegatiDir = "" Then
                ' Takes the parent of oApp.RptDir and appends \asc. "C:\prog\rpt" has its last
                ' separator at index 7, giving "C:\prog\asc". A path with no separator stops the
                ' send.
                intPos = oApp.RptDir.LastIndexOfAny(New Char() {CChar("\"), CChar("/")})
                If intPos <> -1 Then
                    oCrmW.strAllegatiDir = oApp.RptDir.Substring(0, intPos) & "\asc"
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128962839159563578, "Cartella degli allegati non trovata. Impossibile procedere all'invio.")))
                    Return False
                End If
            End If

            'tolgo fuori i simboli di > e < da eventuali destinatari composti tipo: nome cognome<mail@mail.it>
            intPos = strEmailDest.IndexOf("<")
            If intPos <> -1 Then
                strEmailDest = strEmailDest.Substring(intPos + 1, strEmailDest.IndexOf(">", intPos) - intPos - 1)
            End If

            ' The notification is removed only after a successful send, so a failed send leaves it
            ' pending.
            If Not oCrmW.SpedisciEmail(NTSCStr(dtrRow.Item("em_mailserver")), strEmailDest, "", "", "", strBody, New ArrayList, _
                "N", False) Then
                Return False
            End If

            'rimuovo la notifica
            Return RimuoviNotifica(NTSCStr(dtrRow.Item("codditt")), NTSCInt(dtrRow.Item("em_id")))
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Clears the pending read-receipt request of e-mail lId through oCldVmai.
    ''' </summary>
    Public Overridable Function RimuoviNotifica(ByVal strDitta As String, ByVal lId As Integer) As Boolean
        Try
            If Not oCldVmai.RimuoviNotifica(strDitta, lId) Then Return False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Removes contact lContatto from e-mail lId through oCldVmai and returns its result.
    ''' </summary>
    Public Overridable Function RimuoviRiferimento(ByVal strDitta As String, ByVal lId As Integer, ByVal lContatto As Integer) As Boolean
        Try
            Return oCldVmai.RimuoviRiferimento(strDitta, lId, lContatto)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Returns the registration date and number from the first row found for the due date. With no
    ''' match, the output arguments are left as passed and False is returned.
    ''' </summary>
    Public Overridable Function CercaPrimaNotaDaScadenza(ByVal lConto As Integer, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal lRata As Integer, ByRef dtDatreg As Date, ByRef lNumreg As Integer) As Boolean

        Dim dttOut As New DataTable

        Try
            If Not oCldVmai.CercaPrimaNotaDaScadenza(strDittaCorrente, lConto, lAnno, strSerie, lNum, lRata, dttOut) Then Return False

            If dttOut.Rows.Count = 0 Then
                Return False
            End If

            dtDatreg = NTSCDate(dttOut.Rows(0).Item("sc_datreg"))
            lNumreg = NTSCInt(dttOut.Rows(0).Item("sc_numreg"))

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' lId -1 means the sender (em_contomitt); any other value is matched against emd_riga in
    ''' EMAILDES. No matching row leaves lConto unchanged and still returns True.
    ''' </summary>
    Public Overridable Function TrovaContoDaContatto(ByVal lId As Integer, ByRef lConto As Integer) As Boolean
        Dim dtrRows() As DataRow
        Try
            If lId = -1 Then
                lConto = NTSCInt(dsShared.Tables("EMAILS").Rows(0).Item("em_contomitt"))
            Else
                ' lId is concatenated into the filter expression, so 3 gives "emd_riga = 3".
                dtrRows = dsShared.Tables("EMAILDES").Select("emd_riga = " & lId)

                If dtrRows.Length <> 0 Then
                    lConto = NTSCInt(dtrRows(0).Item("emd_contodest"))
                End If
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as TrovaContoDaContatto, returning the lead code from em_leadmitt or
    ''' emd_leaddest.
    ''' </summary>
    Public Overridable Function TrovaLeadDaContatto(ByVal lId As Integer, ByRef lLead As Integer) As Boolean
        Dim dtrRows() As DataRow
        Try
            If lId = -1 Then
                lLead = NTSCInt(dsShared.Tables("EMAILS").Rows(0).Item("em_leadmitt"))
            Else
                dtrRows = dsShared.Tables("EMAILDES").Select("emd_riga = " & lId)

                If dtrRows.Length <> 0 Then
                    lLead = NTSCInt(dtrRows(0).Item("emd_leaddest"))
                End If
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Delegates to oCldVmai.CreaEmailAllegata with the id as a string and returns its result.
    ''' </summary>
    Public Overridable Function CercaEmailAllegata(ByVal strDitta As String, ByVal strId As String, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldVmai.CreaEmailAllegata(strDitta, strId, dttOut)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Thin wrapper around oCldVmai, like the two that follow; a reported error yields False.
    ''' </summary>
    Public Overridable Function VerificaNotificaLettura(ByVal strDitta As String, ByVal lId As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldVmai.VerificaNotificaLettura(strDitta, lId, dttOut)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function GetEmaildirCestinoRk(ByVal strDitta As String, ByVal strMailserver As String, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldVmai.GetEmaildirCestinoRk(strDitta, strMailserver, dttOut)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function DittePossibili(ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldVmai.DittePossibili(dttOut)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Loads the contact to edit: -1 is the sender, -2 a new empty contact, and any other value the
    ''' recipient row lContatto. The table is renamed CONTATTI, kept in dttShared, watched by the
    ''' MOCO handlers and accepted, so the edit starts with no pending changes.
    ''' </summary>
    Public Overridable Function ApriContatto(ByVal lEmail As Integer, ByVal lContatto As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            If lContatto = -1 Then
                If Not oCldVmai.ApriContattoMitt(strDittaCorrente, lEmail, dttOut) Then Return False
            ElseIf lContatto = -2 Then
                If Not oCldVmai.ApriContattoFitt(dttOut) Then Return False

                ' Rows.Add with no values appends one row of column defaults. The starting values
                ' below are written before the handlers are attached, so they skip the MOCO
                ' checks.
                dttOut.Rows.Add()

                ' A new contact starts as type "E" with no account, lead, operator or organisation
                ' link.
                dttOut.Rows(0).Item("xx_tipo") = "E"
                dttOut.Rows(0).Item("xx_conto") = 0
                dttOut.Rows(0).Item("xx_lead") = 0
                dttOut.Rows(0).Item("xx_operat") = ""
                dttOut.Rows(0).Item("xx_organig") = 0
                dttOut.Rows(0).Item("xx_nome") = " "
                dttOut.Rows(0).Item("xx_email") = " "
            Else
                If Not oCldVmai.ApriContattoDest(strDittaCorrente, lEmail, lContatto, dttOut) Then Return False
            End If

            dttOut.TableName = "CONTATTI"

            dttShared = dttOut

            AddHandler dttShared.ColumnChanging, AddressOf BeforeColUpdateMOCO

            AddHandler dttShared.ColumnChanged, AddressOf AfterColUpdateMOCO

            ' AcceptChanges raises no column events, so it can safely follow AddHandler.
            dttShared.AcceptChanges()

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Saves the edited contact. -1 updates the sender, -2 inserts a new recipient, and any other
    ''' value updates recipient lContatto. The contact table is accepted only when the save
    ''' succeeds.
    ''' </summary>
    Public Overridable Function SalvaContatto(ByVal lEmail As Integer, ByVal lContatto As Integer, ByRef dttContatto As DataTable) As Boolean
        Dim dttOut As New DataTable
        Dim dtrEMailDes As DataRow

        Try
            If lContatto = -1 Then
                If Not oCldVmai.SalvaContattoMitt(strDittaCorrente, lEmail, dttContatto) Then Return False
            ElseIf lContatto = -2 Then
                If Not oCldVmai.MaxRigaContatti(strDittaCorrente, lEmail, dttOut) Then Return False

                ' MaxRigaContatti must return a row, because Rows(0) on an empty table throws into
                ' the Catch.
                If Not oCldVmai.SalvaContattoFitt(strDittaCorrente, lEmail, NTSCInt(dttOut.Rows(0).Item("xx_max")), dttContatto) Then Return False

                ' The local copy in EMAILDES lets TrovaContoDaContatto and TrovaLeadDaContatto see
                ' the new recipient without reloading. EMAILDES has no handlers, so these writes
                ' run no checks.
                dsShared.Tables("EMAILDES").Rows.Add()

                dtrEMailDes = dsShared.Tables("EMAILDES").Rows(dsShared.Tables("EMAILDES").Rows.Count - 1)

                dtrEMailDes.Item("codditt") = strDittaCorrente
                dtrEMailDes.Item("emd_opdest") = dttContatto.Rows(0).Item("xx_operat")
                dtrEMailDes.Item("emd_tipodest") = dttContatto.Rows(0).Item("xx_tipo")
                dtrEMailDes.Item("emd_leaddest") = dttContatto.Rows(0).Item("xx_lead")
                dtrEMailDes.Item("emd_ogprogr") = dttContatto.Rows(0).Item("xx_organig")
                dtrEMailDes.Item("emd_contodest") = dttContatto.Rows(0).Item("xx_conto")
                dtrEMailDes.Item("emd_id") = 0
                ' The row number is the count after the add minus one: with three existing rows
                ' the new one gets 3.
                dtrEMailDes.Item("emd_riga") = dsShared.Tables("EMAILDES").Rows.Count - 1
                dtrEMailDes.Item("emd_dest") = " "
                dtrEMailDes.Item("emd_tipodes") = "B"
                dtrEMailDes.Item("emd_nomedest") = " "

                dtrEMailDes = Nothing
            Else
                If Not oCldVmai.SalvaContattoDest(strDittaCorrente, lEmail, lContatto, dttContatto) Then Return False
            End If

            ' Reached only after a successful save, so a failure leaves the edits pending.
            dttContatto.AcceptChanges()
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

    ''' <summary>
    ''' Passes the edited contact to oCldVmai.ApplicaATutti for the current company.
    ''' </summary>
    Public Overridable Function ApplicaATutti(ByRef dttContatto As DataTable) As Boolean
        Try
            If Not oCldVmai.ApplicaATutti(strDittaCorrente, dttContatto) Then Return False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Same marker scheme as BeforeColUpdate, sharing the same strPrevCelValue, but it dispatches
    ''' to BeforeColUpdateMOCO_&lt;column&gt;.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateMOCO(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            Dim strFunction As String = "BeforeColUpdateMOCO_" & e.Column.ColumnName.ToLower
            Dim Info As System.Reflection.MethodInfo = Me.GetType.GetMethod(strFunction)
            If Info IsNot Nothing Then
                Info.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Like AfterColUpdate, but it neither sets bHasChanges nor raises CHECKCAMBIODITTA. It
    ''' dispatches to AfterColUpdate_&lt;column&gt;, the same names used for the EMAILS table.
    ''' </summary>
    Public Overridable Sub AfterColUpdateMOCO(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()

            Dim strFunction As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim Info As System.Reflection.MethodInfo = Me.GetType.GetMethod(strFunction)
            If Info IsNot Nothing Then
                Info.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Keeps only the links that fit the new contact type. "I" clears lead and account, "E" clears
    ''' the operator, and "X" clears all three. With bSalta False the organisation link is cleared
    ''' too. Any other type changes nothing.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateMOCO_xx_tipo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim strTipo As String = NTSCStr(e.ProposedValue)

            If strTipo = "I" Then
                e.Row.Item("xx_lead") = "0"
                e.Row.Item("xx_conto") = "0"
                If Not bSalta Then e.Row.Item("xx_organig") = "0"
            ElseIf strTipo = "E" Then
                e.Row.Item("xx_operat") = " "
                If Not bSalta Then e.Row.Item("xx_organig") = "0"
            ElseIf strTipo = "X" Then
                e.Row.Item("xx_lead") = "0"
                e.Row.Item("xx_conto") = "0"
                e.Row.Item("xx_operat") = " "
                If Not bSalta Then e.Row.Item("xx_organig") = "0"
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Passes the filters unchanged to oCldVmai.ZoomSeor. Like ZoomSedo and ZoomSesc, it returns
    ''' Nothing when an error is reported instead of rethrown, so callers must check for Nothing.
    ''' </summary>
    Public Overridable Function ZoomSeor(ByVal nAnno As Integer, ByVal strSerie As String, _
    ByVal lContoDa As Integer, ByVal lContoA As Integer, ByVal strDataDa As String, _
    ByVal strDataA As String, ByVal strDatConsDa As String, ByVal strDatConsA As String, _
    ByVal strOggetto As String, ByVal strDitta As String) As DataSet

        Try
            Return oCldVmai.ZoomSeor(nAnno, strSerie, lContoDa, lContoA, strDataDa, strDataA, strDatConsDa, strDatConsA, strOggetto, strDitta)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return Nothing
        End Try
    End Function

    Public Overridable Function ZoomSedo(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, _
        ByVal lContoDa As Integer, ByVal lContoA As Integer, ByVal strDataDa As String, ByVal strDataA As String, _
        ByVal strDatConsDa As String, ByVal strDatConsA As String, ByVal strEvaso As String, _
        ByVal strRiferim As String, ByVal strDitta As String) As DataSet

        Try
            Return oCldVmai.ZoomSedo(strTipork, nAnno, strSerie, lContoDa, lContoA, strDataDa, strDataA, strDatConsDa, strDatConsA, strEvaso, strRiferim, strDitta)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return Nothing
        End Try
    End Function

    Public Overridable Function ZoomSesc(ByVal lContoDa As Integer, ByVal lContoA As Integer, _
        ByVal strDataDa As String, ByVal strDataA As String, ByVal lPagDa As Integer, ByVal lPagA As Integer, _
        ByVal lCodbanca As Integer, ByVal strDitta As String) As DataSet

        Try
            Return oCldVmai.ZoomSesc(lContoDa, lContoA, strDataDa, strDataA, lPagDa, lPagA, lCodbanca, strDitta)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Prepares a one-row ORGANIG DataSet for a new organisation contact. Its structure comes from
    ''' the database plus four xx_ description columns, and Clone copies the schema without rows.
    ''' Database defaults and then SetDefaultValueOrganig are applied before the row is created, so
    ''' the new row picks them up.
    ''' </summary>
    Public Overridable Function ApriOrganig(ByVal lProgrIn As Integer, ByVal lCodleadIn As Integer, _
        ByVal lContoIn As Integer, ByVal lCoddestIn As Integer, ByVal strEmail As String, ByRef dsOrga As DataSet) As Boolean
        Dim bRet As Boolean = False

        Dim dttOut As New DataTable
        Try
            dsOrga = New DataSet

            bRet = oCldVmai.GetTableStructure("ORGANIG", False, dttOut)

            dttOut.Columns.Add("xx_conto")
            dttOut.Columns.Add("xx_codlead")
            dttOut.Columns.Add("xx_codruaz")
            dttOut.Columns.Add("xx_codcont")

            dttOut.TableName = "ORGANIG"

            dsOrga.Tables.Add(dttOut.Clone)

            oCldVmai.SetTableDefaultValueFromDB("ORGANIG", dsOrga)
            SetDefaultValueOrganig(dsOrga)
            dsOrga.Tables("ORGANIG").Rows.Add(dsOrga.Tables("ORGANIG").NewRow)
            ' og_tipork is "L" when no account is given and "I" otherwise. It is set before the
            ' handlers are attached, so it is not dispatched.
            dsOrga.Tables("ORGANIG").Rows(0).Item("og_tipork") = IIf(lContoIn = 0, "L", "I")

            dsSharedOrga = dsOrga
            AddHandler dsSharedOrga.Tables("ORGANIG").ColumnChanging, AddressOf Me.BeforeColUpdateNuco
            AddHandler dsSharedOrga.Tables("ORGANIG").ColumnChanged, AddressOf Me.AfterColUpdateNuco

            ' These writes come after AddHandler, so each goes through the Nuco handlers: a
            ' non-zero account or lead is validated and its description filled, and zero clears
            ' the description.
            dsOrga.Tables("ORGANIG").Rows(0).Item("og_conto") = lContoIn
            dsOrga.Tables("ORGANIG").Rows(0).Item("og_coddest") = lCoddestIn
            dsOrga.Tables("ORGANIG").Rows(0).Item("og_codlead") = lCodleadIn
            dsOrga.Tables("ORGANIG").Rows(0).Item("og_email") = strEmail
            dsOrga.Tables("ORGANIG").Rows(0).Item("og_progr") = lProgrIn

            ' Makes the prepared values the original ones, so the RejectChanges in RipristinaOrga
            ' returns to them.
            dsOrga.AcceptChanges()

            lProgr = lProgrIn

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Clears the three descriptions and lets oCldVmai fill them. The data call's result is
    ''' ignored, and True is returned unless an exception is reported.
    ''' </summary>
    Public Overridable Function DecodificheOrganig(ByVal lCodlead As Integer, ByVal lContoIn As Integer, _
        ByVal lCoddestIn As Integer, ByRef strDeslead As String, ByRef strDesconto As String, _
        ByRef strDesdest As String) As Boolean

        Try
            strDeslead = "" : strDesconto = "" : strDesdest = ""
            oCldVmai.DecodificheOrganig(strDittaCorrente, lCodlead, lContoIn, lCoddestIn, strDeslead, strDesconto, strDesdest)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public ReadOnly Property RecordIsChangedOrga() As Boolean
        Get
            Return bHasChangesOrga
        End Get
    End Property

    ''' <summary>
    ''' Undoes every edit made on dsSharedOrga since its last AcceptChanges and clears the pending
    ''' flag.
    ''' </summary>
    Public Overridable Function RipristinaOrga() As Boolean
        Try
            bHasChangesOrga = False
            dsSharedOrga.RejectChanges()
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Saves the organisation row, skipping validation when bDelete is True. The activity log is
    ''' written when the ScriviActlog setting is "-1", or when it is " " and oApp.ScriviActlogD is
    ''' set; otherwise empty log names are passed.
    ''' </summary>
    Public Overridable Function SalvaOrganig(ByVal bDelete As Boolean, _
    ByVal lProgr As Integer) As Boolean

        Dim bRet As Boolean = False
        Dim cTab As String = ""
        Dim cPk As String = ""
        Dim cDB As String = ""
        Dim strScriviActLog As String = ""
        Try
            If Not bDelete Then
                If Not TestPreSalvaOrganig() Then

                    Return False
                End If
            End If

            strScriviActLog = ocldBase.GetSettingBus("BSCRLEAD", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")

            If strScriviActLog = " " Then
                If oApp.ScriviActlogD Then strScriviActLog = "-1"
            End If

            If strScriviActLog = "-1" Then
                'ActLog
                cDB = "BNXXVMAI"
                cTab = "ORGANIG"
                cPk = oApp.Tr(Me, 129083835414855293, "Nuovo contatto nell'organizzazione")
            End If

            ' SetAdded works only on an Unchanged row, so AcceptChanges comes first. The row then
            ' reaches ScriviTabellaSemplice as an insert whatever its earlier state.
            dsSharedOrga.AcceptChanges()
            dsSharedOrga.Tables("ORGANIG").Rows(0).SetAdded()
            bRet = ocldBase.ScriviTabellaSemplice(strDittaCorrente, "ORGANIG", dsSharedOrga.Tables("ORGANIG"), cDB, cTab, cPk)

            ' The pending flag is cleared only on a successful write.
            If bRet Then bHasChangesOrga = False

            Return bRet
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Requires og_codruaz, og_dtiniz and og_dtfine to be non-blank after trimming, checked in that
    ''' order, and reports the first one missing. For a new contact it also rejects an og_progr
    ''' already stored. Its Catch returns False explicitly.
    ''' </summary>
    Public Overridable Function TestPreSalvaOrganig() As Boolean

        Dim dtr As DataRow

        Try
            dtr = dsSharedOrga.Tables("ORGANIG").Rows(0)

            If NTSCStr(dtr.Item("og_codruaz")).Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910237995817697, "Attenzione!" & vbCrLf & "Il campo 'Ruolo aziendale' è obbligatorio.")))
                Return False
            End If

            If NTSCStr(dtr.Item("og_dtiniz")).Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910238306286447, "Attenzione!" & vbCrLf & "Il campo 'Data inizio' è obbligatorio.")))
                Return False
            End If

            If NTSCStr(dtr.Item("og_dtfine")).Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910238591286447, "Attenzione!" & vbCrLf & "Il campo 'Data fine' è obbligatorio.")))
                Return False
            End If
            If bNew Then
                If oCldVmai.OrganigGiaEsistente(strDittaCorrente, NTSCInt(dtr.Item("og_progr"))) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128910240223317697, "Attenzione!" & vbCrLf & _
                            "Il Contatto che si sta cercando di salvare è già stato inserito da un altro utente." & vbCrLf & _
                            "E' possibile solo ripristinare.")))
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Column defaults affect only rows created later, so this must run before ApriOrganig adds its
    ''' row. codditt takes the current company.
    ''' </summary>
    Public Overridable Sub SetDefaultValueOrganig(ByRef ds As DataSet)
        Try
            ds.Tables("ORGANIG").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("ORGANIG").Columns("og_codlead").DefaultValue = 0

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Returns what oCldVmai.AggNuma gives for the current company, passing the year as both year
    ''' arguments. The error text it may fill is not used, and a reported error yields 0.
    ''' </summary>
    Public Overridable Function AggNuma(ByVal strTipo As String, ByVal strSerie As String, ByVal nAnno As Integer) As Integer

        Dim strErrore As String = ""
        Try
            Return oCldVmai.AggNuma(strDittaCorrente, strTipo, strSerie, nAnno, nAnno, True, True, strErrore, Nothing)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Reads the value for the type, series and year of the current company, with the last flag
    ''' False.
    ''' </summary>
    Public Overridable Function LegNuma(ByVal strTipo As String, ByVal strSerie As String, ByVal nAnno As Integer) As Integer

        Try
            Return oCldVmai.LegNuma(strDittaCorrente, strTipo, strSerie, nAnno, False)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Same marker scheme as BeforeColUpdate. A real change also sets bHasChangesOrga before
    ''' BeforeColUpdateNuco_&lt;column&gt; runs.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateNuco(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If
            bHasChangesOrga = True

            Dim strFunction As String = "BeforeColUpdateNuco_" & e.Column.ColumnName.ToLower
            Dim Info As System.Reflection.MethodInfo = Me.GetType.GetMethod(strFunction)
            If Info IsNot Nothing Then
                Info.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Clears the marker, or else raises GRIAGG and dispatches to
    ''' AfterColUpdateNuco_&lt;column&gt;. Unlike AfterColUpdate, it does not set bHasChanges.
    ''' </summary>
    Public Overridable Sub AfterColUpdateNuco(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()

            Dim strFunction As String = "AfterColUpdateNuco_" & e.Column.ColumnName.ToLower
            Dim Info As System.Reflection.MethodInfo = Me.GetType.GetMethod(strFunction)
            If Info IsNot Nothing Then
                Info.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Zero clears xx_conto. An unknown account restores the current value as the proposed one, and
    ''' a known account fills xx_conto from ANAGRA.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateNuco_og_conto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strDescr As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("xx_conto") = ""
                Exit Sub
            End If

            If Not oCldVmai.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ANAGRA", "N", strDescr) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129083875776777196, "Conto inesistente")))
                e.ProposedValue = e.Row.Item("og_conto")
            Else
                e.Row.Item("xx_conto") = strDescr
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Lead counterpart of the account check, run against LEADS and filling xx_codlead.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateNuco_og_codlead(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strDescr As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("xx_codlead") = ""
                Exit Sub
            End If

            If Not oCldVmai.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "LEADS", "N", strDescr) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129083875755995680, "Lead inesistente")))
                e.ProposedValue = e.Row.Item("og_codlead")
            Else
                e.Row.Item("xx_codlead") = strDescr
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' The role code is checked as text. Blank after trimming clears xx_codruaz; otherwise it is
    ''' validated against TABRUAZ.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateNuco_og_codruaz(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strDescr As String = ""
        Try
            If NTSCStr(e.ProposedValue).Trim = "" Then
                e.Row.Item("xx_codruaz") = ""
                Exit Sub
            End If

            If Not oCldVmai.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABRUAZ", "S", strDescr) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129083875730526604, "Ruolo inesistente")))
                e.ProposedValue = e.Row.Item("og_codruaz")
            Else
                e.Row.Item("xx_codruaz") = strDescr
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Code check against TABCONT: zero clears xx_codcont, an unknown code is reverted, and a known
    ''' one fills xx_codcont.
    ''' </summary>
    Public Overridable Sub BeforeColUpdateNuco_og_codcont(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strDescr As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row.Item("xx_codcont") = ""
                Exit Sub
            End If

            If Not oCldVmai.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABCONT", "N", strDescr) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129083875719120208, "Contatto inesistente")))
                e.ProposedValue = e.Row.Item("og_codcont")
            Else
                e.Row.Item("xx_codcont") = strDescr
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

End Class
