' Sends documents and messages to the recipients listed in a DataTable by e-mail, by fax through
' the Windows fax COM service, or by HylaFAX, and collects per-recipient problems in a shared
' error string instead of stopping. The Invia overloads narrow down to the 19-argument version.
' That version adds working columns (Invia_PreparaDatatable), resolves each row's address from
' master data, contacts, destinations and agents (Invia_SettaDestinatari), merges duplicate e-mail
' rows, and then hands each row to Invia_InviaEmail, Invia_InviaFaxXp2003 or Invia_InviaHylafax.
' Invia_InviaEmail builds the attachment list and the address masks and calls InviaMail, which
' chooses between the integrated mail entity, MAPI and direct SMTP. InitExt must run before any
' send, because every setting and lookup goes through oCldSend, and the integrated mail entity is
' cached in oCleWmai across calls. Progress, confirmation requests and errors reach the caller
' through RemoteEvent.
Imports SytaVan.CLN__STD

Public Class CLE__SEND
    Inherits CLE__BASN

#Region "Dichiarazioni"

    ''' <summary>
    ''' Data-access object loaded by InitExt. Every setting read (GetSettingBus), code lookup
    ''' (ValCodiceDb) and contact query in this class goes through it, so it must be set before any
    ''' Invia or InviaMail call.
    ''' </summary>
    Public oCldSend As CLD__BASE
    ''' <summary>
    ''' Integrated-mail entity cached between InviaMail calls. InviaMail and CheckUsoSMTP both
    ''' create it when it is Nothing and keep its connection open. InviaMail sets it back to Nothing
    ''' after lEmailPerConnessione direct sends, so the next call reconnects.
    ''' </summary>
    Public oCleWmai As CLEXXWMAI
    ''' <summary>
    ''' Refilled by InviaMail with the EMAILS structure and exactly one row for the message being
    ''' sent. It is public, so handlers of the APRIWMAI_ event can read the prepared row.
    ''' </summary>
    Public dsWmai As New DataSet
    ''' <summary>
    ''' Counts the direct sends made over the current oCleWmai connection. It is compared with the
    ''' EmailPerConnessione setting and reset to 0 when that connection is closed.
    ''' </summary>
    Public lCountEmailConnection As Integer = 0

    ''' <summary>
    ''' The SEND_ fields receive a copy of the 19-argument Invia inputs at the start of each call.
    ''' Nothing in this class reads them back, so they only expose the current call's values to
    ''' other code holding this instance.
    ''' </summary>
    Public SEND_strCome As String
    Public SEND_dttMessages As DataTable
    Public SEND_strOggetto As String
    Public SEND_dttAllegati As DataTable
    Public SEND_bConfermaLetturaMailDaClient As Boolean
    Public SEND_bAncheAgente As Boolean
    Public SEND_bIsDestinatarioLead As Boolean
    Public SEND_strSendErrors As String
    Public SEND_strCorpoEmail As String
    Public SEND_strRuoloOrganig As String
    Public SEND_bTestoDaDoc As Boolean
    Public SEND_bckUsaMailFaxDest As Boolean
    Public SEND_strTestoSempliceSeHtml As String
    Public SEND_strProgrChiamante As String
    Public SEND_bModaleOutlook As Boolean
    ''' <summary>
    ''' Index of the row being dispatched by the send loop in Invia. It counts positions after
    ''' merging and attachment grouping have already removed rows, so it is not the caller's
    ''' original row number.
    ''' </summary>
    Public SEND_nMessaggio As Integer

#End Region

#Region "Gestione eventi"

    ''' <summary>
    ''' Shadows the base event, so ThrowRemoteEvent raises this class's own RemoteEvent. Subscribers
    ''' receive progress (SENDDOC__), the missing-address list (MAILLIST_), the APRIWMAI_ request
    ''' and error texts through it.
    ''' </summary>
    Public Shadows Event RemoteEvent As NTSEventHandler

    ''' <summary>
    ''' Every message from this class, including those forwarded from oCleWmai, goes out through
    ''' this one raise point. The argument is ByRef, so a handler can write RetValue back; Invia
    ''' reads it after the MAILLIST_ event.
    ''' </summary>
    Protected Overloads Sub ThrowRemoteEvent(ByRef e As NTSEventArgs)
        RaiseEvent RemoteEvent(Me, e)
    End Sub

    ''' <summary>
    ''' Attached to oCleWmai's RemoteEvent only while InviaMail runs a direct SpedisciEmail, so the
    ''' integrated mail entity's messages reach this class's subscribers.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityWmai(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ThrowRemoteEvent(e)
        Catch ex As Exception
            ' If forwarding itself fails, the error is thrown as NTSException when
            ' GestErrorCallThrow() is true. Otherwise it is sent out as an error event instead.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

#End Region

#Region "Inizializzazione"

    ''' <summary>
    ''' Runs the base initialisation and then InitExt. It returns True whatever InitExt reports, so
    ''' a failure to load the data layer shows up only as the error event raised by InitExt.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        InitExt(App)
        Return True
    End Function

    ''' <summary>
    ''' Loads the BD__BASE data-access class from the BE__SEND module and keeps it in oCldSend. On
    ''' failure the text from NTSIstanziaDll is raised as an event and False is returned, leaving
    ''' oCldSend unset for every later send.
    ''' </summary>
    Public Overridable Function InitExt(ByRef App As CLE__APP) As Boolean
        oApp = App
        Dim objret As Object
        Dim strErr As String = ""
        objret = Nothing
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BE__SEND", "BD__BASE", objret, strErr, False, "", "") Then
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127825088589972012, "ERRORE in fase di creazione Dal:" & vbCrLf & "|" & strErr & "|")))
            Return False
        Else
            ' The loaded object must be a CLD__BASE, and its own Init receives the application
            ' context before any setting is read through it.
            oCldSend = CType(objret, CLD__BASE)
            oCldSend.Init(oApp)
        End If
        Return True
    End Function

#End Region

#Region "Funzione pubblica"

    ''' <summary>
    ''' Shortest Invia form. It forwards with an empty body and an empty organisation role. Each
    ''' overload in the chain adds one or two parameters with a fixed value, until the 19-argument
    ''' version does the work.
    ''' </summary>
    Public Overridable Function Invia(ByVal strDitta As String, ByVal strCome As String, ByVal dttMessages As DataTable, ByVal strOggetto As String, ByRef dttAllegati As DataTable, ByVal bConfermaLetturaMailDaClient As Boolean, ByVal bAncheAgente As Boolean, ByVal bIsDestinatarioLead As Boolean, ByRef strSendErrors As String, ByVal strProgrChiamante As String) As Boolean
        'Wrapper per retrocompatibilità
        Try
            Return Invia(strDitta, strCome, dttMessages, strOggetto, dttAllegati, bConfermaLetturaMailDaClient, bAncheAgente, bIsDestinatarioLead, strSendErrors, "", "", strProgrChiamante)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function Invia(ByVal strDitta As String, ByVal strCome As String, ByVal dttMessages As DataTable, ByVal strOggetto As String, ByRef dttAllegati As DataTable, ByVal bConfermaLetturaMailDaClient As Boolean, ByVal bAncheAgente As Boolean, ByVal bIsDestinatarioLead As Boolean, ByRef strSendErrors As String, ByVal strCorpoEmail As String, ByVal strRuoloOrganig As String, ByVal strProgrChiamante As String) As Boolean
        'Wrapper per retrocompatibilità
        Try
            Dim CustomClass As System.Collections.ArrayList
            Dim ReturnValue As Object = Nothing

            ' Each overload packs its own arguments so CheckInvokeCustomFunction can hand them to
            ' a customised implementation. When that returns True, the customised result is used,
            ' and the ByRef values at index 4 (attachments table) and index 8 (error text) are
            ' copied back from the list, because the custom code may have changed them.
            CustomClass = New System.Collections.ArrayList(New Object() {strDitta, strCome, dttMessages, strOggetto, dttAllegati, bConfermaLetturaMailDaClient, bAncheAgente, bIsDestinatarioLead, strSendErrors, strCorpoEmail, strRuoloOrganig, strProgrChiamante})
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, CustomClass, ReturnValue) = True Then
                dttAllegati = CType(CustomClass.Item(4), DataTable)
                strSendErrors = CLN__STD.NTSCStr(CustomClass.Item(8))
                Return CBool(ReturnValue)
            End If

            ' Not customised: continues with bTestoDaDoc False, so each row's CorpoHtml and Corpo
            ' columns supply the body.
            Return Invia(strDitta, strCome, dttMessages, strOggetto, dttAllegati, bConfermaLetturaMailDaClient, bAncheAgente, bIsDestinatarioLead, strSendErrors, strCorpoEmail, strRuoloOrganig, False, strProgrChiamante)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function Invia(ByVal strDitta As String, ByVal strCome As String, ByVal dttMessages As DataTable, ByVal strOggetto As String, ByRef dttAllegati As DataTable, ByVal bConfermaLetturaMailDaClient As Boolean, ByVal bAncheAgente As Boolean, ByVal bIsDestinatarioLead As Boolean, ByRef strSendErrors As String, ByVal strCorpoEmail As String, ByVal strRuoloOrganig As String, ByVal bTestoDaDoc As Boolean, ByVal strProgrChiamante As String) As Boolean
        'Wrapper per retrocompatibilità
        Try
            Dim CustomClass As System.Collections.ArrayList
            Dim ReturnValue As Object = Nothing

            CustomClass = New System.Collections.ArrayList(New Object() {strDitta, strCome, dttMessages, strOggetto, dttAllegati, bConfermaLetturaMailDaClient, bAncheAgente, bIsDestinatarioLead, strSendErrors, strCorpoEmail, strRuoloOrganig, bTestoDaDoc, strProgrChiamante})
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, CustomClass, ReturnValue) = True Then
                dttAllegati = CType(CustomClass.Item(4), DataTable)
                strSendErrors = CLN__STD.NTSCStr(CustomClass.Item(8))
                Return CBool(ReturnValue)
            End If

            ' Continues with bckUsaMailFaxDest False, so Invia_SettaDestinatari never looks up
            ' addresses of a delivery destination.
            Return Invia(strDitta, strCome, dttMessages, strOggetto, dttAllegati, bConfermaLetturaMailDaClient, bAncheAgente, bIsDestinatarioLead, strSendErrors, strCorpoEmail, strRuoloOrganig, bTestoDaDoc, False, strProgrChiamante)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function Invia(ByVal strDitta As String, ByVal strCome As String, ByVal dttMessages As DataTable, ByVal strOggetto As String, ByRef dttAllegati As DataTable, ByVal bConfermaLetturaMailDaClient As Boolean, ByVal bAncheAgente As Boolean, ByVal bIsDestinatarioLead As Boolean, ByRef strSendErrors As String, ByVal strCorpoEmail As String, ByVal strRuoloOrganig As String, ByVal bTestoDaDoc As Boolean, ByVal bckUsaMailFaxDest As Boolean, ByVal strProgrChiamante As String) As Boolean
        'Wrapper per retrocompatibilità
        Try
            Dim CustomClass As System.Collections.ArrayList
            Dim ReturnValue As Object = Nothing

            CustomClass = New System.Collections.ArrayList(New Object() {strDitta, strCome, dttMessages, strOggetto, dttAllegati, bConfermaLetturaMailDaClient, bAncheAgente, bIsDestinatarioLead, strSendErrors, strCorpoEmail, strRuoloOrganig, bTestoDaDoc, bckUsaMailFaxDest, strProgrChiamante})
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, CustomClass, ReturnValue) = True Then
                dttAllegati = CType(CustomClass.Item(4), DataTable)
                strSendErrors = CLN__STD.NTSCStr(CustomClass.Item(8))
                Return CBool(ReturnValue)
            End If

            ' Continues with no separate plain text and bModaleOutlook False, so e-mails are sent
            ' directly rather than opened for editing.
            Return Invia(strDitta, strCome, dttMessages, strOggetto, dttAllegati, bConfermaLetturaMailDaClient, bAncheAgente, bIsDestinatarioLead, strSendErrors, strCorpoEmail, strRuoloOrganig, bTestoDaDoc, bckUsaMailFaxDest, "", strProgrChiamante, False)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function Invia(ByVal strDitta As String, ByVal strCome As String, ByVal dttMessages As DataTable, ByVal strOggetto As String, ByRef dttAllegati As DataTable, ByVal bConfermaLetturaMailDaClient As Boolean, ByVal bAncheAgente As Boolean, ByVal bIsDestinatarioLead As Boolean, ByRef strSendErrors As String, ByVal strCorpoEmail As String, ByVal strRuoloOrganig As String, ByVal bTestoDaDoc As Boolean, ByVal bckUsaMailFaxDest As Boolean, ByVal strTestoSempliceSeHtml As String, ByVal strProgrChiamante As String, ByVal bModaleOutlook As Boolean) As Boolean
        'Wrapper per retrocompatibilità
        Try
            Dim CustomClass As System.Collections.ArrayList
            Dim ReturnValue As Object = Nothing

            CustomClass = New System.Collections.ArrayList(New Object() {strDitta, strCome, dttMessages, strOggetto, dttAllegati, bConfermaLetturaMailDaClient, bAncheAgente, bIsDestinatarioLead, strSendErrors, strCorpoEmail, strRuoloOrganig, bTestoDaDoc, bckUsaMailFaxDest, strProgrChiamante, bModaleOutlook})
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, CustomClass, ReturnValue) = True Then
                dttAllegati = CType(CustomClass.Item(4), DataTable)
                strSendErrors = CLN__STD.NTSCStr(CustomClass.Item(8))
                Return CBool(ReturnValue)
            End If

            ' Continues with bRaggrAllegatiMail True, so Invia_InviaEmail groups the files of
            ' later rows for the same recipient into one e-mail.
            Return Invia(strDitta, strCome, dttMessages, strOggetto, dttAllegati, bConfermaLetturaMailDaClient, bAncheAgente, bIsDestinatarioLead, strSendErrors, strCorpoEmail, strRuoloOrganig, bTestoDaDoc, bckUsaMailFaxDest, strTestoSempliceSeHtml, strProgrChiamante, bModaleOutlook, True)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function Invia(ByVal strDitta As String, ByVal strCome As String, ByVal dttMessages As DataTable, ByVal strOggetto As String, ByRef dttAllegati As DataTable, ByVal bConfermaLetturaMailDaClient As Boolean, ByVal bAncheAgente As Boolean, ByVal bIsDestinatarioLead As Boolean, ByRef strSendErrors As String, ByVal strCorpoEmail As String, ByVal strRuoloOrganig As String, ByVal bTestoDaDoc As Boolean, ByVal bckUsaMailFaxDest As Boolean, ByVal strTestoSempliceSeHtml As String, ByVal strProgrChiamante As String, ByVal bModaleOutlook As Boolean, ByVal bRaggrAllegatiMail As Boolean) As Boolean
        'USATO NELLA STAMPA
        'VALORE DI OUTPUT: True SE TUTTO OK, False SE VA RITORNATO IL CONTROLLO ALL'APPLICATIVO CHE HA FATTO IL CALL AL METODO (LATO LOCALE)
        'VENGONO RISCRITTI: dttAllegati (OUT DA CALLER), strSendErrors (OUT DA CALLER)
        'PER CHIAMATA REMOTA:
        'VALORE DI OUTPUT: True SE L'OPERAZIONE E' ANDATA A BUON FINE, False SE DA ERRORE
        'VENGONO RISCRITTI: dttAllegati (OUT DA CALLER), strSendErrors (OUT DA CALLER)
        Try
            Dim CustomClass As System.Collections.ArrayList
            Dim ReturnValue As Object = Nothing

            CustomClass = New System.Collections.ArrayList(New Object() {strDitta, strCome, dttMessages, strOggetto, dttAllegati, bConfermaLetturaMailDaClient, bAncheAgente, bIsDestinatarioLead, strSendErrors, strCorpoEmail, strRuoloOrganig, bTestoDaDoc, bckUsaMailFaxDest, strTestoSempliceSeHtml, strProgrChiamante, bModaleOutlook, bRaggrAllegatiMail})
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, CustomClass, ReturnValue) = True Then
                dttAllegati = CType(CustomClass.Item(4), DataTable)
                strSendErrors = CLN__STD.NTSCStr(CustomClass.Item(8))
                Return CBool(ReturnValue)
            End If

            ' Continues with bUsaEmailDef False and print type "E". Invia_PreparaDatatable
            ' recomputes the flag from the table columns, and it uses only the first character of
            ' the print type.
            Invia = Invia(strDitta, strCome, dttMessages, strOggetto, dttAllegati, bConfermaLetturaMailDaClient, bAncheAgente, bIsDestinatarioLead, strSendErrors, strCorpoEmail, strRuoloOrganig, bTestoDaDoc, bckUsaMailFaxDest, strTestoSempliceSeHtml, strProgrChiamante, bModaleOutlook, bRaggrAllegatiMail, False, "E")
        Catch ex As Exception
            ' Unlike the other overloads, an error here is logged through GestError with the error
            ' log file instead of being rethrown. The function then returns False, because no
            ' value was assigned to Invia.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Core send routine. Order matters: columns are added, addresses resolved, missing addresses
    ''' reported (the caller may cancel), duplicate e-mail rows merged, and then each remaining row
    ''' is sent. A False from a helper stops the loop at once. Per-row problems are only appended to
    ''' strSendErrors, and sending continues. dttMessages is changed in place: columns are added,
    ''' and rows are added, merged and deleted.
    ''' </summary>
    Public Overridable Function Invia(ByVal strDitta As String, ByVal strCome As String, ByVal dttMessages As DataTable, ByVal strOggetto As String, ByRef dttAllegati As DataTable, ByVal bConfermaLetturaMailDaClient As Boolean, ByVal bAncheAgente As Boolean, ByVal bIsDestinatarioLead As Boolean, ByRef strSendErrors As String, ByVal strCorpoEmail As String, ByVal strRuoloOrganig As String, ByVal bTestoDaDoc As Boolean, ByVal bckUsaMailFaxDest As Boolean, ByVal strTestoSempliceSeHtml As String, ByVal strProgrChiamante As String, ByVal bModaleOutlook As Boolean, ByVal bRaggrAllegatiMail As Boolean, ByVal bUsaEmailDef As Boolean, ByVal strTipoStampa As String) As Boolean
        'USATO NELLA STAMPA
        'VALORE DI OUTPUT: True SE TUTTO OK, False SE VA RITORNATO IL CONTROLLO ALL'APPLICATIVO CHE HA FATTO IL CALL AL METODO (LATO LOCALE)
        'VENGONO RISCRITTI: dttAllegati (OUT DA CALLER), strSendErrors (OUT DA CALLER)
        'PER CHIAMATA REMOTA:
        'VALORE DI OUTPUT: True SE L'OPERAZIONE E' ANDATA A BUON FINE, False SE DA ERRORE
        'VENGONO RISCRITTI: dttAllegati (OUT DA CALLER), strSendErrors (OUT DA CALLER)
        Dim bCampoTrovatoDest As Boolean
        Dim bCract As Boolean
        Dim bIsToFax As Boolean
        Dim bHylafaxJar As Boolean
        Dim bOppo As Boolean
        Dim i As Integer = 0
        Dim i1 As Integer = 0
        Dim strIsDestinatario As String = ""
        Dim strEmailNoOutlookServerSmtp As String
        Dim strEmailMAPIIndir As String
        Dim strEmailMAPIIndirVisual As String
        Dim strEmailMioFax As String
        Dim strFaxMAPIIndir As String
        Dim strFaxMAPIIndirVisual As String
        Dim strAgente As String
        Dim strDestin As String
        Dim strStampante As String
        Dim strInGesTmp As String = ""
        Dim rowTemp As DataRow
        bIsToFax = False
        strEmailMAPIIndir = ""
        strEmailMAPIIndirVisual = ""
        strFaxMAPIIndir = ""
        strFaxMAPIIndirVisual = ""
        bCampoTrovatoDest = False
        strStampante = ""
        strEmailMioFax = ""
        bHylafaxJar = False
        strEmailNoOutlookServerSmtp = ""
        Dim strConto As String = ""
        strAgente = ""
        strDestin = ""
        Try
            Dim CustomClass As System.Collections.ArrayList
            Dim ReturnValue As Object = Nothing

            CustomClass = New System.Collections.ArrayList(New Object() {strDitta, strCome, dttMessages, strOggetto, dttAllegati, bConfermaLetturaMailDaClient, bAncheAgente, bIsDestinatarioLead, strSendErrors, strCorpoEmail, strRuoloOrganig, bTestoDaDoc, bckUsaMailFaxDest, strTestoSempliceSeHtml, strProgrChiamante, bModaleOutlook, bRaggrAllegatiMail, bUsaEmailDef, strTipoStampa})
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, CustomClass, ReturnValue) = True Then
                dttAllegati = CType(CustomClass.Item(4), DataTable)
                strSendErrors = CLN__STD.NTSCStr(CustomClass.Item(8))
                Return CBool(ReturnValue)
            End If

            'INIZIALIZZAZIONE VARIABILI
            strDittaCorrente = strDitta
            SEND_strCome = strCome
            SEND_dttMessages = dttMessages
            SEND_strOggetto = strOggetto
            SEND_dttAllegati = dttAllegati
            SEND_bConfermaLetturaMailDaClient = bConfermaLetturaMailDaClient
            SEND_bAncheAgente = bAncheAgente
            SEND_bIsDestinatarioLead = bIsDestinatarioLead
            SEND_strSendErrors = strSendErrors
            SEND_strCorpoEmail = strCorpoEmail
            SEND_strRuoloOrganig = strRuoloOrganig
            SEND_bTestoDaDoc = bTestoDaDoc
            SEND_bckUsaMailFaxDest = bckUsaMailFaxDest
            SEND_strTestoSempliceSeHtml = strTestoSempliceSeHtml
            SEND_strProgrChiamante = strProgrChiamante
            SEND_bModaleOutlook = bModaleOutlook

            ' Val of the setting text: any non-zero number sets the flag, while "0", an empty
            ' value or non-numeric text leave it False. The flag only changes the default display
            ' mask below.
            bIsToFax = Val(oCldSend.GetSettingBus("Opzioni", ".", ".", "EmailNoSMTP", "0", " ", "0")) <> 0
            ' The real-address masks default to empty. SostituisciIndirizzo then yields Nothing,
            ' Invia_InviaEmail turns it into "", and the integrated-mail path in InviaMail uses
            ' the display address in its place.
            strEmailMAPIIndir = Trim(oCldSend.GetSettingBus("Opzioni", ".", ".", "EmailMapiIndirizzo", "", " ", ""))
            ' With EmailNoSMTP set, the default display mask wraps the address as
            ' "[SMTP:<indirizzoemail>]"; otherwise the mask is the bare placeholder.
            ' SostituisciIndirizzo fills the placeholder per row.
            strEmailMAPIIndirVisual = Trim(oCldSend.GetSettingBus("Opzioni", ".", ".", "EmailMapiIndirizzoVisualizzato", IIf(bIsToFax, "[SMTP:<indirizzoemail>]", "<indirizzoemail>").ToString, " ", IIf(bIsToFax, "[SMTP:<indirizzoemail>]", "<indirizzoemail>").ToString))
            strFaxMAPIIndir = Trim(oCldSend.GetSettingBus("Opzioni", ".", ".", "FaxMapiIndirizzo", "", " ", ""))
            ' Fax display mask. Its default is used when the setting is absent, and <numerofax> is
            ' replaced with the row's fax number for send type "N".
            strFaxMAPIIndirVisual = Trim(oCldSend.GetSettingBus("Opzioni", ".", ".", "FaxMapiIndirizzoVisualizzato", "[FAX:<numerofax>]", " ", "[FAX:<numerofax>]"))

            ' A destin column enables destination-specific lookups in Invia_SettaDestinatari and
            ' is part of the grouping key in Invia_InviaEmail.
            bCampoTrovatoDest = dttMessages.Columns.Contains("destin")

            ' Activity and opportunity codes are passed on to InviaMail only when the table
            ' carries these columns; otherwise 0 is stored with the message.
            bCract = dttMessages.Columns.Contains("xx_codcract")
            bOppo = dttMessages.Columns.Contains("xx_codoppo")

            ' Guarantees an agente column. Invia_SettaDestinatari writes it on added agent rows,
            ' and Invia_InviaEmail compares it when grouping attachments.
            If Not dttMessages.Columns.Contains("agente") Then dttMessages.Columns.Add("agente")

            ' The default "?" marks a missing setting. Invia_InviaFaxXp2003 then stores an empty
            ' value for it and connects to the local fax server.
            strStampante = oCldSend.GetSettingBus("Opzioni", ".", ".", "FaxServiceMachineXP2003", "?", " ", "?")
            ' Optional address for fax delivery receipts. When non-empty, the COM fax document
            ' asks the service to mail a receipt there.
            strEmailMioFax = Trim(oCldSend.GetSettingBus("Opzioni", ".", ".", "FaxServiceEmailRicevutaInvio", "", " ", "")).Trim
            ' Non-zero selects the Java client for HylaFAX in Invia_InviaHylafax; zero selects the
            ' COM object.
            bHylafaxJar = Val(oCldSend.GetSettingBus("Opzioni", ".", ".", "HylafaxJar", "0", " ", "0")) <> 0

            '*********************************
            'PREPARAZIONE DATATABLE DESTINATARI DA INVIARE CON DEFAULT (DATATABLE PASSATA PER RIFERIMENTO)
            '*********************************
            Call Invia_PreparaDatatable(dttMessages, strTipoStampa, strProgrChiamante, bUsaEmailDef, strRuoloOrganig, strOggetto, strCorpoEmail, strTestoSempliceSeHtml)
            '*********************************
            'IMPOSTAZIONI DESTINATARI E CONTROLLA DESTINATARI CON INDIRIZZI NON CORRETTI
            '*********************************
            If strProgrChiamante <> "BNPMDOTA" Then
                ' For caller "BNPMDOTA" the address columns are expected to be filled already, so
                ' resolution is skipped. For every other caller, a False here (an error handled by
                ' event) ends the whole send with False.
                If Not Invia_SettaDestinatari(strDitta, dttMessages, strCome, bIsDestinatarioLead, strRuoloOrganig, bckUsaMailFaxDest, bAncheAgente, bCampoTrovatoDest, strSendErrors) Then
                    Return False
                End If
            End If

            ' Collects rows that have a send mode in strUsaem but neither an e-mail address nor a
            ' fax number. Invia_SettaDestinatari copies the master-data mode even when the address
            ' fails validation, so such rows land here.
            For i = 0 To dttMessages.Rows.Count - 1
                rowTemp = dttMessages.Rows(i)
                If Not CLN__STD.NTSCStr(rowTemp.Item("strUsaem")).Trim = "" And _
                   CLN__STD.NTSCStr(rowTemp.Item("strEmail")).Trim = "" And _
                   CLN__STD.NTSCStr(rowTemp.Item("strFax")).Trim = "" Then
                    If strProgrChiamante <> "BNPMDOTA" Then
                        ' The ANAGRA lookup puts the account's description into strConto for the
                        ' message. If the code is not found, the row is left out of the list.
                        If oCldSend.ValCodiceDb(rowTemp.Item("Conto").ToString, strDitta, "ANAGRA", "N", strConto, Nothing, "", "", "") = True Then
                            strEmailNoOutlookServerSmtp &= IIf(strEmailNoOutlookServerSmtp.Trim <> "", vbCrLf, "").ToString & strConto.ToUpper.Trim & oApp.Tr(Me, 129743989330898136, " (codice |" & rowTemp.Item("Conto").ToString & "|): manca ")
                            ' strUsaem "S" means the missing item is the e-mail address; every
                            ' other mode reports the fax number.
                            If CLN__STD.NTSCStr(rowTemp.Item("strUsaem")).Trim = "S" Then
                                strEmailNoOutlookServerSmtp &= oApp.Tr(Me, 129743991876699016, "l'indirizzo E-mail.")
                            Else
                                strEmailNoOutlookServerSmtp &= oApp.Tr(Me, 129743992057731358, "il numero di Fax.")
                            End If
                        End If
                    Else
                        ' For "BNPMDOTA" the conto is a resource or contact code, so the row's
                        ' stored strdescr is shown instead of a master-data lookup.
                        strEmailNoOutlookServerSmtp &= IIf(strEmailNoOutlookServerSmtp.Trim <> "", vbCrLf, "").ToString & strConto.ToUpper.Trim & CLN__STD.NTSCStr(rowTemp.Item("strdescr")) & " " & oApp.Tr(Me, 130420393144680342, "(codice risorsa/contatto |" & rowTemp.Item("Conto").ToString & "|): manca ")
                        If CLN__STD.NTSCStr(rowTemp.Item("strUsaem")).Trim = "S" Then
                            strEmailNoOutlookServerSmtp &= oApp.Tr(Me, 130420393124836465, "l'indirizzo E-mail.")
                        Else
                            strEmailNoOutlookServerSmtp &= oApp.Tr(Me, 130420393161086697, "il numero di Fax.")
                        End If
                    End If

                End If
                rowTemp = Nothing
            Next i

            If strEmailNoOutlookServerSmtp.Trim <> "" Then
                ' The list goes to the caller as "MAILLIST_:" plus one line per row. A handler
                ' answering RetValue "N" stops the whole send here, and True is returned, so the
                ' caller sees the call as finished. Any other answer continues with the rows as
                ' they are.
                Dim strRet As New NTSEventArgs("MAILLIST_:" & strEmailNoOutlookServerSmtp.Trim, "")
                ThrowRemoteEvent(strRet)
                If strRet.RetValue = "N" Then
                    Return True
                End If
            End If

' Merge pass for e-mail rows. After each merge both loops restart from the top, because deleting a
' row shifts the indices they rely on.
CtrDoppioni:
            i = 0
            '*******************************************
            'ACCORPA LE RIGHE CON STESSO FILE, STESSO CONTO E STESSI DATI DI DOCUMENTO
            '*******************************************
            For i = 0 To dttMessages.Rows.Count - 1
                ' Only rows sent by e-mail take part, either forced with strCome "S" or chosen per
                ' row with strUsaem "S", and only if they have an address. The inner loop applies
                ' the same filter to the candidate row.
                If strCome <> "S" And CLN__STD.NTSCStr(dttMessages.Rows(i).Item("strUsaem")) <> "S" Then
                    Continue For
                ElseIf CLN__STD.NTSCStr(dttMessages.Rows(i).Item("strEmail")).Trim = "" Then
                    Continue For
                End If
                For i1 = i + 1 To dttMessages.Rows.Count - 1
                    strAgente = ""
                    strDestin = ""

                    If strCome <> "S" And CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("strUsaem")) <> "S" Then
                        Continue For
                    End If
                    If CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("strEmail")).Trim = "" Then
                        Continue For
                    End If

                    If strProgrChiamante <> "BNPMDOTA" Then
                        ' Two rows merge only when file and account match and a pipe-joined key is
                        ' identical. The key is built from whichever of agente, destin and the xx_
                        ' document, opportunity and activity columns exist. Example: rows 0 and 2
                        ' with the same file, conto 10 and key values become one row 0 whose
                        ' strEmail is "<addr0>; <addr2>"; row 2 is deleted and the scan restarts.
                        If CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("File")) = CLN__STD.NTSCStr(dttMessages.Rows(i).Item("File")) And CLN__STD.NTSCInt(dttMessages.Rows(i1).Item("Conto")) = CLN__STD.NTSCInt(dttMessages.Rows(i).Item("Conto")) Then
                            If dttMessages.Columns.Contains("Agente") Then
                                strAgente = strAgente & CLN__STD.NTSCStr(dttMessages.Rows(i).Item("Agente")) & "|"
                                strDestin = strDestin & CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("Agente")) & "|"
                            End If
                            If dttMessages.Columns.Contains("Destin") Then
                                strAgente = strAgente & CLN__STD.NTSCStr(dttMessages.Rows(i).Item("Destin")) & "|"
                                strDestin = strDestin & CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("Destin")) & "|"
                            End If
                            If dttMessages.Columns.Contains("xx_tipork") Then
                                strAgente = strAgente & CLN__STD.NTSCStr(dttMessages.Rows(i).Item("xx_tipork")) & "|"
                                strDestin = strDestin & CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("xx_tipork")) & "|"
                            End If
                            If dttMessages.Columns.Contains("xx_anno") Then
                                strAgente = strAgente & CLN__STD.NTSCStr(dttMessages.Rows(i).Item("xx_anno")) & "|"
                                strDestin = strDestin & CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("xx_anno")) & "|"
                            End If
                            If dttMessages.Columns.Contains("xx_serie") Then
                                strAgente = strAgente & CLN__STD.NTSCStr(dttMessages.Rows(i).Item("xx_serie")) & "|"
                                strDestin = strDestin & CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("xx_serie")) & "|"
                            End If
                            If dttMessages.Columns.Contains("xx_numero") Then
                                strAgente = strAgente & CLN__STD.NTSCStr(dttMessages.Rows(i).Item("xx_numero")) & "|"
                                strDestin = strDestin & CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("xx_numero")) & "|"
                            End If
                            If dttMessages.Columns.Contains("xx_vers") Then
                                strAgente = strAgente & CLN__STD.NTSCStr(dttMessages.Rows(i).Item("xx_vers")) & "|"
                                strDestin = strDestin & CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("xx_vers")) & "|"
                            End If
                            If dttMessages.Columns.Contains("xx_daagen") Then
                                strAgente = strAgente & CLN__STD.NTSCStr(dttMessages.Rows(i).Item("xx_daagen")) & "|"
                                strDestin = strDestin & CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("xx_daagen")) & "|"
                            End If
                            '*********************'
                            '* partita economica *'
                            '*********************'
                            If dttMessages.Columns.Contains("xx_codoppo") Then
                                strAgente = strAgente & CLN__STD.NTSCStr(dttMessages.Rows(i).Item("xx_codoppo")) & "|"
                                strDestin = strDestin & CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("xx_codoppo")) & "|"
                            End If
                            If dttMessages.Columns.Contains("xx_codcract") Then
                                strAgente = strAgente & CLN__STD.NTSCStr(dttMessages.Rows(i).Item("xx_codcract")) & "|"
                                strDestin = strDestin & CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("xx_codcract")) & "|"
                            End If
                            If strAgente = strDestin Then
                                dttMessages.Rows(i).Item("strEmail") = CLN__STD.NTSCStr(dttMessages.Rows(i).Item("strEmail")) & "; " & CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("strEmail"))
                                dttMessages.Rows(i1).Delete()
                                ' AcceptChanges removes the deleted row physically, so Rows.Count
                                ' and the indices are correct when the scan restarts at
                                ' CtrDoppioni.
                                dttMessages.AcceptChanges()
                                GoTo CtrDoppioni
                            End If
                        End If
                    Else
                        ' For "BNPMDOTA", every pair of e-mail rows is merged without comparing
                        ' file or account. All e-mail rows therefore end up as one row whose
                        ' strEmail lists every address.
                        dttMessages.Rows(i).Item("strEmail") = CLN__STD.NTSCStr(dttMessages.Rows(i).Item("strEmail")) & "; " & CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("strEmail"))
                        dttMessages.Rows(i1).Delete()
                        dttMessages.AcceptChanges()
                        GoTo CtrDoppioni
                    End If

                Next i1
            Next i

            '*********************************
            'INVIO E-MAIL / FAX MICROSOFT (TRAMITE COM) / HYLAFAX
            '*********************************
            i = 0
            ' A While loop rather than For, because Invia_InviaEmail may delete later rows when
            ' grouping attachments, and Rows.Count must be read again on each pass.
            While i < dttMessages.Rows.Count

                SEND_nMessaggio = i

                ' Body and plain text come from the per-row columns filled by
                ' Invia_PreparaDatatable, which may hold a default configuration text for this
                ' document rather than the call's arguments.
                strCorpoEmail = CLN__STD.NTSCStr(dttMessages.Rows(i).Item("CorpoHtml"))
                strTestoSempliceSeHtml = CLN__STD.NTSCStr(dttMessages.Rows(i).Item("Corpo"))
                'se body e message, forzo message
                If bTestoDaDoc Then
                    If dttMessages.Columns.Contains("messagehtml") Then
                        strCorpoEmail = CType(dttMessages.Rows(i).Item("messagehtml"), String)
                        strTestoSempliceSeHtml = CType(dttMessages.Rows(i).Item("message"), String)
                    ElseIf dttMessages.Columns.Contains("message") Then
                        strTestoSempliceSeHtml = CType(dttMessages.Rows(i).Item("message"), String)
                    End If
                End If

                ' And binds tighter than Or, so this reads: (strCome blank and the row's mode is
                ' S, N or Z) or strCome itself is S, N or Z. A blank strCome therefore lets each
                ' row's strUsaem choose the channel; the later branches follow the same pattern.
                If strCome = " " And (CLN__STD.NTSCStr(dttMessages.Rows(i).Item("strUsaem")) = "S" _
                            Or CLN__STD.NTSCStr(dttMessages.Rows(i).Item("strUsaem")) = "N" _
                            Or CLN__STD.NTSCStr(dttMessages.Rows(i).Item("strUsaem")) = "Z") _
                            Or strCome = "S" Or strCome = "N" Or strCome = "Z" Then

                    '*********************************
                    'INVIO E-MAIL
                    '*********************************
                    If Not Invia_InviaEmail(dttMessages, i, CLN__STD.NTSCStr(dttMessages.Rows(i).Item("Oggetto")), strCome, strIsDestinatario, strProgrChiamante, strEmailMioFax, strInGesTmp, bTestoDaDoc, dttAllegati, bCampoTrovatoDest, bCract, bOppo, strEmailMAPIIndirVisual, strEmailMAPIIndir, strFaxMAPIIndirVisual, strFaxMAPIIndir, strDitta, bConfermaLetturaMailDaClient, strCorpoEmail, strTestoSempliceSeHtml, bModaleOutlook, strRuoloOrganig, strSendErrors, bRaggrAllegatiMail) Then
                        ' strIsDestinatario and strInGesTmp are passed empty, and Invia_InviaEmail
                        ' derives the send type itself. It returns False only from error handling
                        ' that did not throw, and that stops all remaining rows.
                        Return False
                    End If

                ElseIf strCome = " " And (CLN__STD.NTSCStr(dttMessages.Rows(i).Item("strUsaem")) = "X" _
                          Or CLN__STD.NTSCStr(dttMessages.Rows(i).Item("strUsaem")) = "Y") _
                          Or strCome = "X" Or strCome = "Y" Then

                    '*********************************
                    'INVIO TRAMITE FAX MICROSOFT
                    '*********************************
                    ThrowRemoteEvent(New NTSEventArgs("SENDDOC__:" & (i + 1).ToString & "/" & dttMessages.Rows.Count.ToString & " " & strIsDestinatario & " " & CLN__STD.NTSCStr(dttMessages.Rows(i).Item("strFax")), ""))
                    ' Modes X and Y go to the Windows fax service. A progress event with position,
                    ' current total and fax number is raised first.
                    If Not Invia_InviaFaxXp2003(dttMessages.Rows(i), CLN__STD.NTSCStr(dttMessages.Rows(i).Item("Oggetto")), strCome, strIsDestinatario, strProgrChiamante, strStampante, strEmailMioFax, strSendErrors) Then
                        Return False
                    End If

                ElseIf strCome = " " And CLN__STD.NTSCStr(dttMessages.Rows(i).Item("strUsaem")) = "H" _
                   Or strCome = "H" Then

                    ThrowRemoteEvent(New NTSEventArgs("SENDDOC__:" & (i + 1).ToString & "/" & dttMessages.Rows.Count.ToString & " " & strIsDestinatario & " " & CLN__STD.NTSCStr(dttMessages.Rows(i).Item("strFax")), ""))
                    ' Mode H goes to HylaFAX with the same kind of progress event; bHylafaxJar
                    ' chooses between the Java client and the COM object.
                    If Not Invia_InviaHylafax(dttMessages.Rows(i), CLN__STD.NTSCStr(dttMessages.Rows(i).Item("Oggetto")), strCome, strIsDestinatario, strProgrChiamante, bHylafaxJar, strSendErrors) Then
                        Return False
                    End If

                Else
                    ' Any other mode is recorded as an error, and the loop moves on. An example is
                    ' the empty strUsaem left on a row whose account was not found while strCome
                    ' is blank.
                    strSendErrors &= vbCrLf & oApp.Tr(Me, 127825941752812500, "Codice destinatario '|" & dttMessages.Rows(i)("conto").ToString & "|': Come sistema di posta è possibile utilizzare solo e-mail, Microsoft Fax, Fax di Win2000/Xp/..., Hylafax, Zetafax: Impossibile inviare il messaggio")

                End If
                i += 1
            End While
            ' Reaching the end returns True even when strSendErrors has grown. Callers read that
            ' text separately to show per-recipient failures.
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Adds the working columns that later steps read, and fills per-row subject, role and bodies.
    ''' DataTable.Columns.Add throws on a name that already exists, so the table must not carry
    ''' these columns yet. For "BNPMDOTA" the table must already carry strEmail, strFax, strUsaem
    ''' and strDescr, which that branch does not add.
    ''' </summary>
    Public Overridable Function Invia_PreparaDatatable(ByVal dttMessages As DataTable, ByVal strTipoStampa As String, ByVal strProgrChiamante As String, ByVal bUsaEmailDef As Boolean, ByVal strRuolo As String, ByVal strOggetto As String, ByVal strCorpo As String, ByVal strTestoSemplice As String) As Boolean
        Try
            If strProgrChiamante <> "BNPMDOTA" Then
                dttMessages.Columns.Add("strEmail", GetType(String))
                dttMessages.Columns.Add("strEmailTecnico", GetType(String))
                dttMessages.Columns.Add("strFax", GetType(String))
                dttMessages.Columns.Add("strUsaem", GetType(String))
                dttMessages.Columns.Add("rkAgente", GetType(String))
                dttMessages.Columns.Add("rkLead", GetType(String))
                dttMessages.Columns.Add("rkOrganig", GetType(String))
                dttMessages.Columns.Add("rkOrig", GetType(String))
                dttMessages.Columns.Add("rkOrigConOrga", GetType(String))
                dttMessages.Columns.Add("strDescr", GetType(String))
                dttMessages.Columns.Add("strDescr1", GetType(String))
                dttMessages.Columns.Add("ogProgr", GetType(String))
            Else
                dttMessages.Columns.Add("strEmailTecnico", GetType(String))
                dttMessages.Columns.Add("rkAgente", GetType(String))
                dttMessages.Columns.Add("rkLead", GetType(String))
                dttMessages.Columns.Add("rkOrganig", GetType(String))
                dttMessages.Columns.Add("rkOrig", GetType(String))
                dttMessages.Columns.Add("rkOrigConOrga", GetType(String))
                dttMessages.Columns.Add("strDescr1", GetType(String))
                dttMessages.Columns.Add("ogProgr", GetType(String))
            End If

            ' Ruolo, Oggetto, CorpoHtml and Corpo are added for every caller. Invia,
            ' Invia_SettaDestinatari and Invia_InviaEmail read them per row instead of the call
            ' arguments.
            dttMessages.Columns.Add("Ruolo", GetType(String))

            dttMessages.Columns.Add("Oggetto", GetType(String))
            dttMessages.Columns.Add("CorpoHtml", GetType(String))
            dttMessages.Columns.Add("Corpo", GetType(String))

            ' An empty subject gets a fixed default text, which is then written into every row
            ' that does not use a configured subject.
            If strOggetto = "" Then strOggetto = "BUSINESS - Invio automatico comunicazioni"
            Dim dttDefinz As DataTable
            ' The bUsaEmailDef argument is overwritten here. Per-document defaults are used only
            ' when the table has xx_defaultinvio, xx_tipork and xx_serie, whatever the caller
            ' passed.
            bUsaEmailDef = (dttMessages.Columns.Contains("xx_defaultinvio") AndAlso dttMessages.Columns.Contains("xx_tipork") AndAlso dttMessages.Columns.Contains("xx_serie"))
            For Each rowCurrent As DataRow In dttMessages.Rows
                If bUsaEmailDef AndAlso CLN__STD.NTSCStr(rowCurrent("xx_defaultinvio")) = "S" Then
                    ' Only rows flagged "S" look up a default configuration. The key is the first
                    ' character of strTipoStampa, the document type and the series, so
                    ' strTipoStampa must not be empty for such rows. One query runs per flagged
                    ' row.
                    dttDefinz = oCldSend.RitornaConfigurazioneEmailDef(CStr(strTipoStampa(0)), CLN__STD.NTSCStr(rowCurrent("xx_tipork")), CLN__STD.NTSCStr(rowCurrent("xx_serie")))
                    If dttDefinz.Rows.Count > 0 Then
                        ' The configured role wins only if it is non-blank; otherwise the role
                        ' passed in is kept. The configured text becomes the plain body and,
                        ' wrapped in html and body tags, the HTML body, so both variants carry the
                        ' same text for these rows.
                        rowCurrent("Ruolo") = IIf(CLN__STD.NTSCStr(dttDefinz.Rows(0).Item("em_codruaz")).Trim <> "", dttDefinz.Rows(0).Item("em_codruaz"), strRuolo)
                        rowCurrent("Oggetto") = CLN__STD.NTSCStr(dttDefinz.Rows(0).Item("em_oggetto"))
                        rowCurrent("CorpoHtml") = "<html><body>" & CLN__STD.NTSCStr(dttDefinz.Rows(0).Item("em_testo")) & "</body></html>"
                        rowCurrent("Corpo") = CLN__STD.NTSCStr(dttDefinz.Rows(0).Item("em_testo"))
                    Else
                        ' Without a configuration row, the call's own role, subject and bodies are
                        ' used, exactly as for unflagged rows.
                        rowCurrent("Ruolo") = strRuolo
                        rowCurrent("Oggetto") = strOggetto
                        rowCurrent("CorpoHtml") = strCorpo
                        rowCurrent("Corpo") = strTestoSemplice
                    End If
                Else
                    rowCurrent("Ruolo") = strRuolo
                    rowCurrent("Oggetto") = strOggetto
                    rowCurrent("CorpoHtml") = strCorpo
                    rowCurrent("Corpo") = strTestoSemplice
                End If
            Next
            ' Marks the filled rows as unchanged, so later Delete calls followed by AcceptChanges
            ' remove rows outright instead of leaving added-then-deleted state behind.
            dttMessages.AcceptChanges()
            Return True

        Catch ex As Exception
            ' Errors are thrown when GestErrorCallThrow() is true; otherwise they are raised as an
            ' error event and the function returns False. Invia ignores that result for this step.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Resolves which address and channel each row uses, and appends rows for extra contacts and
    ''' for the account's agent. Appended rows are visited by the same loop later, so they arrive
    ''' with markers that keep them from being reset as originals. Rows with conto 0 are removed.
    ''' Single-row problems are appended to strSendErrors and the row is left without an address;
    ''' only unthrown exceptions give False.
    ''' </summary>
    Public Overridable Function Invia_SettaDestinatari(ByVal strDitta As String, ByRef dttMessages As DataTable, ByVal strCome As String, ByVal bIsDestinatarioLead As Boolean, ByVal strRuoloOrganig As String, ByVal bckUsaMailFaxDest As Boolean, ByVal bAncheAgente As Boolean, ByVal bCampoTrovatoDest As Boolean, ByRef strSendErrors As String) As Boolean

        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim lCodAgente As Integer = 0
        Dim rw As DataRow = Nothing
        Dim dttAnagrace As New DataTable
        Dim dttAnagraAgente As New DataTable
        Dim dttOrganig As New DataTable
        Dim dttDestiV2 As New DataTable
        Dim bDestOrga As Boolean = False
        Dim strEmailAVO As String = ""
        Try

            i = 0
            ' While rather than For, because ImportRow appends rows during the loop and Rows.Count
            ' must be read again. Each appended row is processed in turn, already carrying
            ' rkOrganig or rkAgente values.
            While i < dttMessages.Rows.Count
                strEmailAVO = ""
                rw = dttMessages.Rows(i)
                ' A zero account is removed. i is decremented so that the increment at AvantiNext
                ' lands on the row that moved into this position. strEmailAVO is still empty, so
                ' the deleted row is not touched there.
                If CLN__STD.NTSCInt(rw("conto")) = 0 Then
                    rw.Delete()
                    dttMessages.AcceptChanges()
                    i = i - 1
                    GoTo AvantiNext
                End If
                ' The lookup tables are reused across rows and emptied here, so the previous row's
                ' results cannot leak into this one.
                dttAnagrace.Clear()
                dttOrganig.Clear()
                lCodAgente = 0
                ' An empty rkOrganig marks a caller row seen for the first time. Its addresses are
                ' cleared and its markers set for a plain original row (rkOrig "S"), lead or not
                ' according to bIsDestinatarioLead. Rows appended below keep the values copied
                ' from their source row.
                If CLN__STD.NTSCStr(rw("rkOrganig")) = "" Then
                    rw("strEmail") = ""
                    rw("strFax") = ""
                    rw("strUsaem") = ""
                    rw("rkAgente") = "N"
                    rw("rkOrganig") = "N"
                    rw("rkLead") = IIf(bIsDestinatarioLead = True, "S", "N").ToString
                    rw("rkOrig") = "S"
                    rw("rkOrigConOrga") = "N"
                    rw("strDescr") = ""
                    rw("strDescr1") = ""
                    rw("ogProgr") = ""
                End If
                'INDIRIZZI AGGIUNTIVI INDICATI SULLA RIGA
                If dttMessages.Columns.Contains("xx_inviaaemail") AndAlso CLN__STD.NTSCStr(rw("xx_inviaaemail")).Trim <> "" Then
                    strEmailAVO = CLN__STD.NTSCStr(rw("xx_inviaaemail")).Replace(",", ";")
                    If CLN__STD.NTSCStr(rw("xx_inviaatipo")) = "O" Then GoTo AvantiNext
                End If
                If dttMessages.Columns.Contains("xx_daagen") Then
                    ' xx_daagen "S" makes the row an agent row for a customer account, which also
                    ' prevents a further agent row from being added below.
                    If rw("xx_daagen") = "S" Then rw("rkAgente") = "S" : rw("rkLead") = "N"
                End If
                ' Customers and suppliers are read from ANAGRACF, and leads from LEADS. The same
                ' result table later serves the Anagrafica fallback. A missing code records an
                ' error and leaves the row without addresses.
                If CLN__STD.NTSCStr(rw("rkLead")) = "N" Then
                    If Not oCldSend.ValCodiceDb(CLN__STD.NTSCInt(rw("conto")).ToString, strDitta, "ANAGRACF", "N", "", dttAnagrace, "", "", "") Then
                        strSendErrors &= vbCrLf & oApp.Tr(Me, 127825089967003262, "Codice cliente/fornitore '|" & dttMessages.Rows(i)("conto").ToString & "|' non presente in anagrafica. Impossibile inviare il messaggio")
                        GoTo AvantiNext
                    End If
                    lCodAgente = CLN__STD.NTSCInt(dttAnagrace.Rows(0).Item("an_agente"))
                Else
                    If Not oCldSend.ValCodiceDb(CLN__STD.NTSCInt(rw("conto")).ToString, strDitta, "LEADS", "N", "", dttAnagrace, "", "", "") Then
                        strSendErrors &= vbCrLf & oApp.Tr(Me, 127826514671718750, "Codice lead '|" & dttMessages.Rows(i)("conto").ToString & "|' non presente in anagrafica. Impossibile inviare il messaggio")
                        GoTo AvantiNext
                    End If
                    lCodAgente = CLN__STD.NTSCInt(dttAnagrace.Rows(0).Item("le_agente"))
                End If

                ' Agent rows never produce another agent row, because their agent code is cleared
                ' here.
                If CLN__STD.NTSCStr(rw("rkAgente")) = "S" Then lCodAgente = 0

                'SE RICHIESTO, AGGIUNGE UNA RIGA PER L'AGENTE DEL CLIENTE
                If CLN__STD.NTSCStr(rw("rkAgente")) = "N" And bAncheAgente And lCodAgente <> 0 Then
                    If lCodAgente <> 0 Then
                        If oCldSend.ValCodiceDb(lCodAgente.ToString, strDitta, "CAGE", "N", "", dttAnagraAgente, "", "", "") Then
                            lCodAgente = CLN__STD.NTSCInt(dttAnagraAgente.Rows(0)("tb_codforn").ToString.Trim)
                        Else
                            lCodAgente = 0
                        End If
                        dttAnagraAgente.Clear()
                    End If
                    If lCodAgente <> 0 Then
                        ' ImportRow copies the current row, including rkOrganig "N" set above, so
                        ' the new row is later resolved like an account row but with conto
                        ' pointing to the agent's supplier account.
                        dttMessages.ImportRow(rw)
                        dttMessages.AcceptChanges()
                        With dttMessages.Rows(dttMessages.Rows.Count - 1)
                            .Item("conto") = lCodAgente  'IL CAMPO DI RIFERIMENTO SARA' SEMPRE conto E MAI agente
                            .Item("agente") = 0
                            .Item("rkAgente") = "S"
                            .Item("rkOrig") = "N"
                        End With
                    End If
                End If
                ' Contacts are looked up only for rows not yet bound to a contact. A specific
                ' Organig code wins. Otherwise, for non-agent rows with a role, contacts with that
                ' role are read: first for the delivery destination and, if none are found, for
                ' the account itself (destination "0"). A role "*" is passed as an empty role. The
                ' account goes in the customer or the lead argument according to rkLead.
                If CLN__STD.NTSCStr(rw("rkOrganig")) = "N" Then
                    If dttMessages.Columns.Contains("Organig") AndAlso CLN__STD.NTSCInt(rw.Item("Organig")) <> 0 Then
                        ' Uses strDittaCorrente, the company stored by Invia, not the strDitta
                        ' argument used by the other lookups.
                        oCldSend.ValCodiceDb(CLN__STD.NTSCStr(rw("Organig")), strDittaCorrente, "ORGANIG", "N", "", dttOrganig, "", "", "")
                    ElseIf CLN__STD.NTSCStr(rw("rkAgente")) = "N" And CLN__STD.NTSCStr(rw("Ruolo")) <> "" Then
                        'PRIMA CERCA I CONTATTI DELLA DESTINAZIONE DIVERSA, POI QUELLI DEL CONTO
                        If bckUsaMailFaxDest And bCampoTrovatoDest Then
                            oCldSend.GetOrganigDestFromConto(strDitta, _
                                CLN__STD.NTSCInt(IIf(CLN__STD.NTSCStr(rw("rkLead")) = "N", CLN__STD.NTSCInt(rw("conto")), 0)), _
                                CLN__STD.NTSCInt(IIf(CLN__STD.NTSCStr(rw("rkLead")) = "S", CLN__STD.NTSCInt(rw("conto")), 0)), _
                                CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(rw("Ruolo")) = "*", "", CLN__STD.NTSCStr(rw("Ruolo")))), _
                                dttOrganig, _
                                CLN__STD.NTSCStr(rw("Destin")))
                            If dttOrganig.Rows.Count = 0 Then GoTo AnagrafAgente

                        Else
AnagrafAgente:
                            oCldSend.GetOrganigDestFromConto(strDitta, _
                                CLN__STD.NTSCInt(IIf(CLN__STD.NTSCStr(rw("rkLead")) = "N", CLN__STD.NTSCInt(rw("conto")), 0)), _
                                CLN__STD.NTSCInt(IIf(CLN__STD.NTSCStr(rw("rkLead")) = "S", CLN__STD.NTSCInt(rw("conto")), 0)), _
                                CLN__STD.NTSCStr(IIf(CLN__STD.NTSCStr(rw("Ruolo")) = "*", "", CLN__STD.NTSCStr(rw("Ruolo")))), _
                                dttOrganig, _
                                "0")
                        End If
                    End If
                    ' The first contact goes on the original row, and each further contact gets
                    ' its own copied row. A contact qualifies for e-mail when its address passes
                    ' CheckEMail. It qualifies for fax when a number is present, or without any
                    ' check when strCome forces a non-e-mail channel.
                    If dttOrganig.Rows.Count > 0 Then
                        'DAL SECONDO CONTATTO IN POI SI AGGIUNGE UNA RIGA PER CONTATTO
                        For j = 1 To dttOrganig.Rows.Count - 1
                            bDestOrga = False
                            ' With And before Or: strCome "S", or a blank strCome with the
                            ' contact's mode "S", means e-mail. The ElseIf covers strCome forcing
                            ' another channel, or a blank strCome with a non-e-mail contact mode
                            ' and a fax number.
                            If strCome = "S" Or _
                              strCome = " " And CLN__STD.NTSCStr(dttOrganig.Rows(j).Item("og_usaem")) = "S" Then
                                If CheckEMail(Trim(CLN__STD.NTSCStr(dttOrganig.Rows(j).Item("og_email")))) Then
                                    bDestOrga = True
                                Else
                                    strSendErrors &= vbCrLf & oApp.Tr(Me, 129685278947998028, "Codice destinatario '|" & dttMessages.Rows(i)("conto").ToString & "|' contatto/risorsa numero |" & dttOrganig.Rows(j).Item("og_progr").ToString & "|: nell'organizzazione dell' anagrafica non è stato indicato l'indirizzo e-mail per la persona indicata. Il messaggio verrà inviato all'indirizzo e-mail indicato in anagrafica.")
                                End If
                            ElseIf Not strCome = "S" And Not strCome = " " Or _
                              strCome = " " And Not CLN__STD.NTSCStr(dttOrganig.Rows(j).Item("og_usaem")) = "S" And Not CLN__STD.NTSCStr(dttOrganig.Rows(j).Item("og_fax")).Trim = "" Then
                                bDestOrga = True
                            Else
                                strSendErrors &= vbCrLf & oApp.Tr(Me, 128962837732174152, "Codice destinatario '|" & dttMessages.Rows(i)("conto").ToString & "|' contatto/risorsa numero |" & dttOrganig.Rows(j).Item("og_progr").ToString & "|: nell'organizzazione dell' anagrafica non è stato indicato il numero di Fax per la persona indicata. Il messaggio verrà inviato al fax indicato in anagrafica. ")
                            End If

                            If bDestOrga Then
                                ' The copy is marked rkOrganig "S" and rkOrig "N". When the loop
                                ' reaches it, the contact branch and the master-data fallback are
                                ' both skipped, so its contact address is kept.
                                dttMessages.ImportRow(rw)
                                dttMessages.AcceptChanges()
                                With dttMessages.Rows(dttMessages.Rows.Count - 1)
                                    .Item("rkOrganig") = "S"
                                    .Item("rkOrig") = "N"
                                    .Item("strEmail") = dttOrganig.Rows(j).Item("og_email")
                                    .Item("strFax") = dttOrganig.Rows(j).Item("og_fax")
                                    .Item("strUsaem") = dttOrganig.Rows(j).Item("og_usaem")
                                    .Item("strDescr") = dttOrganig.Rows(j).Item("og_descont")
                                    .Item("strDescr1") = dttOrganig.Rows(j).Item("og_descont2")
                                    .Item("ogProgr") = dttOrganig.Rows(j).Item("og_progr")
                                End With
                            End If
                        Next j
                        bDestOrga = False

                        'IL PRIMO CONTATTO VA SULLA RIGA ORIGINALE
                        If strCome = "S" Or _
                          strCome = " " And CLN__STD.NTSCStr(dttOrganig.Rows(0).Item("og_usaem")) = "S" Then
                            If CheckEMail(Trim(CLN__STD.NTSCStr(dttOrganig.Rows(0).Item("og_email")))) Then
                                bDestOrga = True
                            Else
                                strSendErrors &= vbCrLf & oApp.Tr(Me, 130420393635152231, "Codice destinatario '|" & rw("conto").ToString & "|' contatto/risorsa numero |" & dttOrganig.Rows(0).Item("og_progr").ToString & "|: nell'organizzazione dell' anagrafica e nel destinatario non è stato indicato l'indirizzo e-mail per la persona indicata. Impossibile inviare il messaggio")
                            End If
                        ElseIf Not strCome = "S" And Not strCome = " " Or _
                          strCome = " " And Not CLN__STD.NTSCStr(dttOrganig.Rows(0).Item("og_usaem")) = "S" And Not CLN__STD.NTSCStr(dttOrganig.Rows(0).Item("og_fax")).Trim = "" Then
                            bDestOrga = True
                        Else
                            strSendErrors &= vbCrLf & oApp.Tr(Me, 130420393666714933, "Codice destinatario '|" & rw("conto").ToString & "|' contatto/risorsa numero |" & dttOrganig.Rows(0).Item("og_progr").ToString & "|: nell'organizzazione dell' anagrafica e nel destinatario non è stato indicato il numero di Fax per la persona indicata. Impossibile inviare il messaggio")
                        End If

                        If bDestOrga Then
                            ' rkOrigConOrga "S" tells Invia_InviaEmail that the original row found
                            ' a contact, so the SegnalaSeMancaRuolo check does not stop it.
                            rw("rkOrganig") = "S"
                            rw("rkOrigConOrga") = "S"
                            rw("strEmail") = dttOrganig.Rows(0).Item("og_email")
                            rw("strFax") = dttOrganig.Rows(0).Item("og_fax")
                            rw("strUsaem") = dttOrganig.Rows(0).Item("og_usaem")
                            rw("strDescr") = dttOrganig.Rows(0).Item("og_descont")
                            rw("strDescr1") = dttOrganig.Rows(0).Item("og_descont2")
                            rw("ogProgr") = dttOrganig.Rows(0).Item("og_progr")
                        End If
                    End If
                End If
                ' Rows still without a contact use the delivery destination's address when this is
                ' enabled, the destin column exists, the account is not a lead and destin is
                ' non-zero. Otherwise they use the account's master data.
                If CLN__STD.NTSCStr(rw("rkOrganig")) = "N" Then
                    If (bckUsaMailFaxDest And bCampoTrovatoDest And CLN__STD.NTSCStr(rw("rkLead")) = "N") _
                      AndAlso CLN__STD.NTSCDec(rw("Destin")) <> 0 Then
                        ' DESTDIV is looked up by destination code with the account as extra key.
                        ' An unusable destination address jumps to Anagrafica; when no destination
                        ' row is returned, the row keeps its current values.
                        oCldSend.ValCodiceDb(CLN__STD.NTSCStr(rw("Destin")), strDitta, "DESTDIV", "N", "", dttDestiV2, CLN__STD.NTSCInt(rw("conto")).ToString, "", "")
                        If dttDestiV2.Rows.Count > 0 Then
                            bDestOrga = False
                            If strCome = "S" Or _
                              strCome = " " And CLN__STD.NTSCStr(dttDestiV2.Rows(0).Item("dd_usaem")) = "S" Then
                                If CheckEMail(Trim(CLN__STD.NTSCStr(dttDestiV2.Rows(0).Item("dd_email")))) Then
                                    bDestOrga = True
                                End If
                            ElseIf Not strCome = "S" And Not strCome = " " Or _
                              strCome = " " And Not CLN__STD.NTSCStr(dttDestiV2.Rows(0).Item("dd_usaem")) = "S" And Not CLN__STD.NTSCStr(dttDestiV2.Rows(0).Item("dd_faxtlx")).Trim = "" Then
                                bDestOrga = True
                            End If
                            If bDestOrga Then
                                ' Only a usable destination address replaces the row's values, and
                                ' the destination name becomes the description.
                                rw("strEmail") = dttDestiV2.Rows(0).Item("dd_email")
                                rw("strFax") = dttDestiV2.Rows(0).Item("dd_faxtlx")
                                rw("strUsaem") = dttDestiV2.Rows(0).Item("dd_usaem").ToString
                                rw("strDescr") = dttDestiV2.Rows(0).Item("dd_nomdest")
                                rw("strDescr1") = ""
                            Else
                                GoTo Anagrafica
                            End If
                        End If
                    Else
Anagrafica:
                        ' Mode and descriptions are always copied from master data, but e-mail and
                        ' fax only when usable. A customer whose e-mail fails CheckEMail therefore
                        ' keeps strUsaem "S" with an empty strEmail, and Invia lists it as
                        ' missing.
                        If CLN__STD.NTSCStr(rw("rkLead")) = "N" Then
                            bDestOrga = False
                            If strCome = "S" Or _
                              strCome = " " And CLN__STD.NTSCStr(dttAnagrace.Rows(0).Item("an_usaem")) = "S" Then
                                If CheckEMail(Trim(CLN__STD.NTSCStr(dttAnagrace.Rows(0).Item("an_email")))) Then
                                    bDestOrga = True
                                End If
                            ElseIf Not strCome = "S" And Not strCome = " " Or _
                              strCome = " " And Not CLN__STD.NTSCStr(dttAnagrace.Rows(0).Item("an_usaem")) = "S" And Not CLN__STD.NTSCStr(dttAnagrace.Rows(0).Item("an_faxtlx")).Trim = "" Then
                                bDestOrga = True
                            End If
                            rw("strUsaem") = dttAnagrace.Rows(0).Item("an_usaem").ToString
                            rw("strDescr") = dttAnagrace.Rows(0).Item("an_descr1")
                            rw("strDescr1") = dttAnagrace.Rows(0).Item("an_descr2")
                            If bDestOrga Then
                                rw("strEmail") = dttAnagrace.Rows(0).Item("an_email")
                                rw("strFax") = dttAnagrace.Rows(0).Item("an_faxtlx")
                            End If
                        Else
                            ' Leads are read from the le_ fields. They have no second description,
                            ' so strDescr1 is cleared.
                            bDestOrga = False
                            If strCome = "S" Or _
                              strCome = " " And CLN__STD.NTSCStr(dttAnagrace.Rows(0).Item("le_usaem")) = "S" Then
                                If CheckEMail(Trim(CLN__STD.NTSCStr(dttAnagrace.Rows(0).Item("le_email")))) Then
                                    bDestOrga = True
                                End If
                            ElseIf Not strCome = "S" And Not strCome = " " Or _
                              strCome = " " And Not CLN__STD.NTSCStr(dttAnagrace.Rows(0).Item("le_usaem")) = "S" And Not CLN__STD.NTSCStr(dttAnagrace.Rows(0).Item("le_faxtlx")).Trim = "" Then
                                bDestOrga = True
                            End If
                            rw("strUsaem") = dttAnagrace.Rows(0).Item("le_usaem").ToString
                            rw("strDescr") = dttAnagrace.Rows(0).Item("le_descr1")
                            rw("strDescr1") = ""
                            If bDestOrga Then
                                rw("strEmail") = dttAnagrace.Rows(0).Item("le_email")
                                rw("strFax") = dttAnagrace.Rows(0).Item("le_faxtlx")
                            End If
                        End If
                    End If
                End If
                'DESTINATARIO TECNICO
                If dttMessages.Columns.Contains("xx_tipork") And dttMessages.Columns.Contains("xx_numero") Then
                    ' For document type "%" with a non-zero number, strEmailTecnico gets the
                    ' e-mail of the organisation entry found by GetOrganig for xx_numero.
                    ' Invia_InviaEmail sends a copy there for row 0 only. If GetOrganig fails, the
                    ' jump just skips this assignment.
                    If CLN__STD.NTSCStr(rw("xx_tipork")) = "%" And CLN__STD.NTSCInt(rw("xx_numero")) <> 0 Then
                        If Not oCldSend.GetOrganig(strDitta, CLN__STD.NTSCInt(rw("xx_numero")), dttAnagraAgente) Then GoTo AvantiNext
                        rw("strEmailTecnico") = CLN__STD.NTSCStr(dttAnagraAgente.Rows(0).Item("og_email"))
                    End If
                End If
' Reached by every row, including rows skipped after a failed lookup and the deleted zero-account
' row.
AvantiNext:
                ' Extra addresses are appended after any resolved address, and the mode is forced
                ' to e-mail. Example: strEmail "A" with xx_inviaaemail "B,C" becomes "A;", then
                ' "A;B;C"; leading and trailing semicolons are trimmed.
                If strEmailAVO <> "" Then
                    If CLN__STD.NTSCStr(rw("strEmail")).Trim <> "" Then rw("strEmail") = CLN__STD.NTSCStr(rw("strEmail")) & ";"
                    rw("strEmail") = (CLN__STD.NTSCStr(rw("strEmail")) & CLN__STD.NTSCStr(rw("xx_inviaaemail")).Replace(",", ";")).Trim(New Char() {";"c})
                    rw("strUsaem") = "S"
                End If
                i = i + 1
            End While

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Short overload that always groups attachments for the same recipient (bRaggrAllegatiMail
    ''' True).
    ''' </summary>
    Public Overridable Function Invia_InviaEmail(ByRef dttMessages As DataTable, ByVal nRow As Integer, ByVal strOggetto As String, ByVal strCome As String, ByVal strDesconto As String, ByVal strProgrChiamante As String, ByVal strEmailRicevuta As String, ByVal strTipoSend As String, ByVal bTestoDaDoc As Boolean, ByRef dttAllegati As DataTable, ByVal bCampoTrovatoDest As Boolean, ByVal bCract As Boolean, ByVal bOppo As Boolean, ByVal strEmailMAPIIndirVisual As String, ByVal strEmailMAPIIndir As String, ByVal strFaxMAPIIndirVisual As String, ByVal strFaxMAPIIndir As String, ByVal strDitta As String, ByVal bConfermaLetturaMailDaClient As Boolean, ByVal strCorpoEmail As String, ByVal strTestoSempliceSeHtml As String, ByVal bModaleOutlook As Boolean, ByVal strRuoloOrganig As String, ByRef strSendErrors As String) As Boolean
        Try
            Invia_InviaEmail = Invia_InviaEmail(dttMessages, nRow, strOggetto, strCome, strDesconto, strProgrChiamante, strEmailRicevuta, strTipoSend, bTestoDaDoc, dttAllegati, bCampoTrovatoDest, bCract, bOppo, strEmailMAPIIndirVisual, strEmailMAPIIndir, strFaxMAPIIndirVisual, strFaxMAPIIndir, strDitta, bConfermaLetturaMailDaClient, strCorpoEmail, strTestoSempliceSeHtml, bModaleOutlook, strRuoloOrganig, strSendErrors, True)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sends one row. It works out the send type, builds the attachment list (pulling files from
    ''' later rows of the same recipient and deleting those rows), applies the address masks and
    ''' calls InviaMail. It returns True whenever no exception escapes; missing addresses and send
    ''' failures only add to strSendErrors.
    ''' </summary>
    Public Overridable Function Invia_InviaEmail(ByRef dttMessages As DataTable, ByVal nRow As Integer, ByVal strOggetto As String, ByVal strCome As String, ByVal strDesconto As String, ByVal strProgrChiamante As String, ByVal strEmailRicevuta As String, ByVal strTipoSend As String, ByVal bTestoDaDoc As Boolean, ByRef dttAllegati As DataTable, ByVal bCampoTrovatoDest As Boolean, ByVal bCract As Boolean, ByVal bOppo As Boolean, ByVal strEmailMAPIIndirVisual As String, ByVal strEmailMAPIIndir As String, ByVal strFaxMAPIIndirVisual As String, ByVal strFaxMAPIIndir As String, ByVal strDitta As String, ByVal bConfermaLetturaMailDaClient As Boolean, ByVal strCorpoEmail As String, ByVal strTestoSempliceSeHtml As String, ByVal bModaleOutlook As Boolean, ByVal strRuoloOrganig As String, ByRef strSendErrors As String, ByVal bRaggrAllegatiMail As Boolean) As Boolean
        'USATO ANCHE IN MAIL MOD SALV OPPURE IN STAMPA
        'PER CHIAMATA REMOTA:
        'VALORE DI OUTPUT: True SE L'OPERAZIONE E' ANDATA A BUON FINE, False SE DA ERRORE
        'VENGONO RISCRITTI: dttAllegati (OUT DA CALLER), strSendErrors (OUT DA CALLER)
        Dim bIsEmail As Boolean
        Dim lAnno As Integer
        Dim lChiam As Integer
        Dim lContr As Integer
        Dim lNum As Integer
        Dim lQuesito As Integer
        Dim lRata As Integer
        Dim lSoluzione As Integer
        Dim lVers As Integer
        Dim lCodCract As Integer
        Dim lCodOppo As Integer
        Dim strEmailMittente As String
        Dim strSerie As String
        Dim strAllegati() As String
        Dim strTipork As String
        Dim strAllegatiRaggruppati As String = ""
        strAllegati = Nothing
        Dim strIndirizzoVisual As String
        Dim i1 As Integer = 0
        Dim bTrovata As Boolean
        Dim strAllegato As String
        strEmailMittente = ""
        strIndirizzoVisual = ""
        lCodCract = 0
        lCodOppo = 0
        bIsEmail = False
        Try
            Dim CustomClass As System.Collections.ArrayList
            Dim ReturnValue As Object = Nothing

            CustomClass = New System.Collections.ArrayList(New Object() {dttMessages, nRow, strOggetto, strCome, strDesconto, strProgrChiamante, strEmailRicevuta, strTipoSend, bTestoDaDoc, dttAllegati, bCampoTrovatoDest, bCract, bOppo, strEmailMAPIIndirVisual, strEmailMAPIIndir, strFaxMAPIIndirVisual, strFaxMAPIIndir, strDitta, bConfermaLetturaMailDaClient, strCorpoEmail, strTestoSempliceSeHtml, bModaleOutlook, strRuoloOrganig, strSendErrors, bRaggrAllegatiMail})
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, CustomClass, ReturnValue) = True Then
                ' After a customised implementation, the table, attachments and error text are
                ' copied back from indices 0, 9 and 23 of the argument list.
                dttMessages = CType(CustomClass.Item(0), DataTable)
                dttAllegati = CType(CustomClass.Item(9), DataTable)
                strSendErrors = CLN__STD.NTSCStr(CustomClass.Item(23))
                Return CBool(ReturnValue)
            End If

            ' The send type is "S" for e-mail, and "N" or "Z" for faxes sent through the mail
            ' system. It comes from strCome or, when strCome is blank, from the row's strUsaem. If
            ' none applies, strTipoSend keeps the passed value; Invia calls this method only for
            ' S, N and Z.
            bIsEmail = (strCome = " " AndAlso CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strUsaem")) = "S") OrElse strCome = "S"
            ' Only e-mail can be opened for editing, so the modal flag is cleared for the fax
            ' types.
            If Not bIsEmail Then bModaleOutlook = False
            If bIsEmail Then strTipoSend = "S"
            If (strCome = " " AndAlso CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strUsaem")) = "N") OrElse strCome = "N" Then strTipoSend = "N"
            If (strCome = " " AndAlso CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strUsaem")) = "Z") OrElse strCome = "Z" Then strTipoSend = "Z"

            ' Despite its name, strEmailMittente holds the recipient: the row's e-mail for type
            ' "S", its fax number otherwise. The masks below turn it into the final address.
            strEmailMittente = IIf(strTipoSend = "S", CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strEmail")), CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strFax"))).ToString

            '*********************************
            'INVIO E-MAIL
            '*********************************
            If CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strEmail")) <> "" And strTipoSend = "S" Or CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strFax")) <> "" And (strTipoSend = "N" Or strTipoSend = "Z") Then
                ' Reached when the address for the chosen type is present: (e-mail and "S") or
                ' (fax and "N" or "Z"), with And before Or. With bTestoDaDoc no row file is
                ' attached, and no grouping or row deletion happens.
                If bTestoDaDoc Then
                    strAllegatiRaggruppati = ""
                Else
                    ' The row's own file starts the pipe-separated list that later becomes
                    ' strAllegati.
                    strAllegatiRaggruppati = dttMessages.Rows(nRow).Item("file").ToString.Trim
                    If bRaggrAllegatiMail Then
                        '*******************************************
                        'ACCORPA GLI ALLEGATI DELLE RIGHE SUCCESSIVE CON STESSO DESTINATARIO
                        '*******************************************
                        For i1 = nRow + 1 To dttMessages.Rows.Count - 1
                            ' A later row joins when it shares account, e-mail, fax, mode and
                            ' destin (if that column exists), and, when this row is an agent row,
                            ' the agente code. Example: rows 3, 4 and 6 of conto 1001 with the
                            ' same address and files a, b, a give "a|b". The repeated a is found
                            ' by a trimmed, case-insensitive compare, and rows 4 and 6 are
                            ' deleted.
                            If CLN__STD.NTSCInt(dttMessages.Rows(nRow).Item("conto")) = CLN__STD.NTSCInt(dttMessages.Rows(i1).Item("conto")) _
                              And (CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("rkAgente")) = "N" Or CLN__STD.NTSCInt(dttMessages.Rows(nRow).Item("agente")) = CLN__STD.NTSCInt(dttMessages.Rows(i1).Item("agente"))) _
                              And CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strEmail")) = CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("strEmail")) _
                              And CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strFax")) = CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("strFax")) _
                              And CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strUsaem")) = CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("strUsaem")) _
                              And (Not bCampoTrovatoDest Or (bCampoTrovatoDest AndAlso CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("destin")) = CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("destin")))) Then
                                'STESSO CONTO, STESSO AGENTE, STESSO INDIRIZZO E STESSA MODALITA' D'INVIO: SI ACCODA IL FILE
                                bTrovata = False
                                For Each strAllegato In strAllegatiRaggruppati.Split("|"c)
                                    If strAllegato.ToUpper.Trim.Equals(CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("file")).ToUpper.Trim) Then bTrovata = True
                                Next
                                If Not bTrovata Then strAllegatiRaggruppati &= "|" & CLN__STD.NTSCStr(dttMessages.Rows(i1).Item("file"))
                                ' Delete only marks the row and leaves it in the collection, so
                                ' the loop bounds stay valid. AcceptChanges after the loop removes
                                ' the marked rows, and Invia's While loop then sees the smaller
                                ' count.
                                dttMessages.Rows(i1).Delete()
                            End If
                        Next i1
                    End If
                    dttMessages.AcceptChanges()
                End If

                'AGGIUNGI EVENTUALE ALLEGATO STATICO A LISTA ALLEGATI DINAMICI
                If dttMessages.Columns.Contains("allegato_statico") Then
                    ' A non-blank static attachment on the row is added to the list after the
                    ' grouped files.
                    If Not CLN__STD.NTSCStr(dttMessages.Rows(nRow)("allegato_statico")).Trim = "" Then
                        strAllegatiRaggruppati &= "|" & CLN__STD.NTSCStr(dttMessages.Rows(nRow)("allegato_statico"))
                    End If
                End If

                'AGGIUNGO ALLEGATI SPECIFICI PER DOC.
                If dttAllegati.Rows.Count > 0 Then
                    For i1 = 0 To dttAllegati.Rows.Count - 1
                        If dttAllegati.Rows(i1)("Codice").ToString = "ALLEGATO" Then
                            strAllegatiRaggruppati &= CLN__STD.NTSCStr(IIf(strAllegatiRaggruppati.Length = 0, "", "|")) & dttAllegati.Rows(i1)("Valore").ToString.Trim
                        End If
                    Next
                End If
                ' With no file at all strAllegati stays Nothing, which InviaMail treats as no
                ' attachments on every path.
                If strAllegatiRaggruppati.Trim <> "" Then strAllegati = strAllegatiRaggruppati.Split("|"c)

                '*********************************
                'INFO OPZIONI INVIO EMAIL
                '*********************************
                Select Case strTipoSend
                    ' For "S" and "N", the display and real addresses come from the configured
                    ' masks. For "Z", the display is the name passed in and the address is built
                    ' as "FAX:<name>@<number>".
                    Case "S"
                        strIndirizzoVisual = SostituisciIndirizzo(strEmailMAPIIndirVisual, strEmailMittente, strTipoSend, strDesconto)
                        strEmailMittente = SostituisciIndirizzo(strEmailMAPIIndir, strEmailMittente, strTipoSend, strDesconto)
                    Case "N"
                        strIndirizzoVisual = SostituisciIndirizzo(strFaxMAPIIndirVisual, strEmailMittente, strTipoSend, strDesconto)
                        strEmailMittente = SostituisciIndirizzo(strFaxMAPIIndir, strEmailMittente, strTipoSend, strDesconto)
                    Case "Z"
                        strIndirizzoVisual = strDesconto
                        strEmailMittente = "FAX:" & strDesconto & "@" & strEmailMittente
                End Select

                ' Microsoft.VisualBasic Replace returns Nothing for an empty mask, such as the
                ' empty default of the real-address masks, so both values are normalised to ""
                ' here.
                If strIndirizzoVisual Is Nothing Then strIndirizzoVisual = ""
                If strEmailMittente Is Nothing Then strEmailMittente = ""
                ' The progress event shows position and total after grouping, followed by the
                ' row's description and e-mail.
                ThrowRemoteEvent(New NTSEventArgs("SENDDOC__:" & (nRow + 1).ToString & "/" & dttMessages.Rows.Count.ToString & ": " & _
                  CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strDescr")) & " - " & CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strEmail")), ""))

                If bCract Then lCodCract = CLN__STD.NTSCInt(dttMessages.Rows(nRow).Item("xx_codcract"))
                If bOppo Then lCodOppo = CLN__STD.NTSCInt(dttMessages.Rows(nRow).Item("xx_codoppo"))

                With dttMessages.Rows(nRow)
                    'RIFERIMENTI AL DOCUMENTO DA REGISTRARE CON L'E-MAIL
                    If dttMessages.Columns.Contains("xx_tipork") Then strTipork = CLN__STD.NTSCStr(.Item("xx_tipork")) Else strTipork = "-"
                    If dttMessages.Columns.Contains("xx_serie") Then strSerie = CLN__STD.NTSCStr(.Item("xx_serie")) Else strSerie = " "
                    If dttMessages.Columns.Contains("xx_anno") Then lAnno = CLN__STD.NTSCInt(.Item("xx_anno")) Else lAnno = 0
                    If dttMessages.Columns.Contains("xx_numero") Then lNum = CLN__STD.NTSCInt(.Item("xx_numero")) Else lNum = 0
                    If dttMessages.Columns.Contains("xx_vers") Then lVers = CLN__STD.NTSCInt(.Item("xx_vers")) Else lVers = 0
                    If dttMessages.Columns.Contains("xx_rata") Then lRata = CLN__STD.NTSCInt(.Item("xx_rata")) Else lRata = 0
                    If dttMessages.Columns.Contains("xx_chiam") Then lChiam = CLN__STD.NTSCInt(.Item("xx_chiam")) Else lChiam = 0
                    If dttMessages.Columns.Contains("xx_contr") Then lContr = CLN__STD.NTSCInt(.Item("xx_contr")) Else lContr = 0
                    If dttMessages.Columns.Contains("xx_quesito") Then lQuesito = CLN__STD.NTSCInt(.Item("xx_quesito")) Else lQuesito = 0
                    If dttMessages.Columns.Contains("xx_soluzione") Then lSoluzione = CLN__STD.NTSCInt(.Item("xx_soluzione")) Else lSoluzione = 0
                End With

                ' An original row that found no contact fails here when SegnalaSeMancaRuolo is on
                ' and a role was requested. The message is skipped with an error, and the method
                ' still returns True.
                If CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("rkOrigConOrga")) = "N" And CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("rkOrig")) = "S" Then
                    If CLN__STD.NTSCInt(oCldSend.GetSettingBus("BSPDGENP", "Opzioni", ".", "SegnalaSeMancaRuolo", "0", " ", "0")) <> 0 And CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("Ruolo")) <> "" Then
                        strSendErrors &= vbCrLf & oApp.Tr(Me, 128830556989566000, "Codice cliente/fornitore '|" & dttMessages.Rows(nRow)("conto").ToString & "|' nessun contatto trovato nell'organizzazione. Impossibile inviare il messaggio")
                        GoTo EndInvioEmail
                    End If
                End If

                ' These checks reject an address made only of blanks, which passed the non-empty
                ' test above.
                If strTipoSend = "S" Then
                    '*********************************
                    'CTR ESISTENZA E-MAIL O FAX
                    '*********************************
                    If CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strEmail")).Trim = "" Then
                        strSendErrors = strSendErrors & vbCrLf & oApp.Tr(Me, 127825095913409512, "Codice destinatario '|" & dttMessages.Rows(nRow)("conto").ToString & "|': nell' anagrafica non è stato indicato l'indirizzo e-mail. Impossibile inviare il messaggio")
                        GoTo EndInvioEmail
                    End If
                Else
                    If CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strFax")).Trim = "" Then
                        strSendErrors &= vbCrLf & oApp.Tr(Me, 128626527819531250, "Codice destinatario '|" & dttMessages.Rows(nRow)("conto").ToString & "|': nell' anagrafica non è stato indicato l'indirizzo fax. Impossibile inviare il messaggio")
                        GoTo EndInvioEmail
                    End If
                End If
                ' The display address goes as strTo and the masked real address as strToEx. The
                ' result of InviaMail is not checked, because its failures are already appended to
                ' strSendErrors.
                InviaMail(strDitta, strIndirizzoVisual, strEmailMittente, "", strOggetto, strAllegati, bConfermaLetturaMailDaClient, strCorpoEmail, strSendErrors, strTestoSempliceSeHtml, lCodCract, lCodOppo, bModaleOutlook, strProgrChiamante, strTipork, lAnno, strSerie, lNum, lVers, lRata, lChiam, lContr, lQuesito, lSoluzione)
                ' The technical copy is sent only while handling row 0, for document type "%" with
                ' a number. It uses the strEmailTecnico address as display address and the same
                ' strToEx, attachments and bodies.
                If nRow = 0 And strTipork.Trim = "%" And lNum <> 0 And dttMessages.Columns.Contains("strEmailTecnico") Then
                    If Not CLN__STD.NTSCStr(dttMessages.Rows(0)("strEmailTecnico")).Trim = "" Then
                        InviaMail(strDitta, CLN__STD.NTSCStr(dttMessages.Rows(0).Item("strEmailTecnico")), strEmailMittente, "", strOggetto, strAllegati, bConfermaLetturaMailDaClient, strCorpoEmail, strSendErrors, strTestoSempliceSeHtml, lCodCract, lCodOppo, bModaleOutlook, strProgrChiamante, strTipork, lAnno, strSerie, lNum, lVers, lRata, lChiam, lContr, lQuesito, lSoluzione)
                    End If
                End If
            Else
                ' The address for the chosen type is missing: an error is recorded, and the method
                ' still returns True.
                If strTipoSend = "S" Then
                    If CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strEmail")).Trim = "" Then
                        strSendErrors &= vbCrLf & oApp.Tr(Me, 130420393951716757, "Codice destinatario '|" & dttMessages.Rows(nRow)("conto").ToString & "|': nell' anagrafica non è stato indicato l'indirizzo e-mail. Impossibile inviare il messaggio")
                    End If
                Else
                    If CLN__STD.NTSCStr(dttMessages.Rows(nRow).Item("strFax")).Trim = "" Then
                        strSendErrors &= vbCrLf & oApp.Tr(Me, 130420394200155847, "Codice destinatario '|" & dttMessages.Rows(nRow)("conto").ToString & "|': nell' anagrafica non è stato indicato l'indirizzo fax. Impossibile inviare il messaggio")
                    End If
                End If
            End If
EndInvioEmail:
            Invia_InviaEmail = True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sends a row's file through the Windows fax service COM objects. PDF files are refused unless
    ''' FaxServiceForzaPDF allows them, and SEND_InvioFax runs first and can veto the send. In mode
    ''' Y (forced or per row) nothing is submitted after that hook. Other modes connect, submit and
    ''' disconnect.
    ''' </summary>
    Public Overridable Function Invia_InviaFaxXp2003(ByRef dtrMessages As DataRow, ByVal strOggetto As String, ByVal strCome As String, ByVal strDesconto As String, ByVal strProgrChiamante As String, ByVal strServerFax As String, ByVal strEmailRicevuta As String, ByRef strSendErrors As String) As Boolean
        'PER CHIAMATA REMOTA:
        'VALORE DI OUTPUT: True SE L'OPERAZIONE E' ANDATA A BUON FINE, False SE DA ERRORE
        'VENGONO RISCRITTI: strSendErrors (OUT DA CALLER)
        Try
            Dim objFaxCom As New FAXCOMEXLib.FaxServer
            Dim objFaxDoc As New FAXCOMEXLib.FaxDocument
            Dim lJobId As Integer
            Dim strNomeFile As String

            strNomeFile = dtrMessages.Item("file").ToString.Trim
            lJobId = -1
            If UCase(Right(Trim(strNomeFile), 4)) = ".PDF" Then
                If Not Trim(oCldSend.GetSettingBus("Opzioni", ".", ".", "FaxServiceForzaPDF", "-1", " ", "-1")) Then
                    strSendErrors &= vbCrLf & oApp.Tr(Me, 128734592827786000, "Codice destinatario '|" & dtrMessages("conto").ToString & "|': impossibile inviare il messaggio: il file da inviare è un PDF")
                    Return False
                End If
            End If

            If CLN__STD.NTSCStr(dtrMessages.Item("strfax")) <> "" Then
                ' "?" is the default Invia reads when the setting is absent. An empty value is
                ' stored so the setting exists afterwards, and the local fax server is used.
                If strServerFax = "?" Then 'SE OPZ. AL MOMENTO DEL COLL. NON DISPONIBILE
                    strServerFax = ""
                    oCldSend.SaveSettingBus("Opzioni", ".", ".", "FaxServiceMachineXP2003", "", " ", "...", "...", "...")
                End If
                ' Overridable hook whose base version returns True. A False ends this send with
                ' False, which stops Invia's loop.
                If Not Me.SEND_InvioFax(strOggetto, strNomeFile, CLN__STD.NTSCStr(dtrMessages.Item("strfax")), strDesconto, Nothing, strProgrChiamante) Then
                    Return False
                End If
                ' Empty Then branch: mode Y does nothing more here. The same test repeats in the
                ' Try and in the Finally below, so mode Y never touches the COM objects.
                If strCome = "Y" Or strCome = " " And CLN__STD.NTSCStr(dtrMessages("strUsaem")) = "Y" Then
                Else
                    If Not strServerFax.Trim = "" Then
                        ' A missing UNC prefix is added, so "FAXSRV" becomes "\\FAXSRV". An empty
                        ' name connects to the local fax server.
                        If Not strServerFax.Substring(0, 2) = "\\" Then
                            strServerFax = "\\" & strServerFax
                        End If
                        objFaxCom.Connect(strServerFax)
                    Else
                        objFaxCom.Connect("")
                    End If
                    With objFaxDoc
                        .Priority = FAXCOMEXLib.FAX_PRIORITY_TYPE_ENUM.fptNORMAL
                        .Body = strNomeFile
                        .Subject = strOggetto
                        ' DocumentName combines file and recipient name. With a receipt address,
                        ' the service mails a delivery receipt there, and AttachFaxToReceipt adds
                        ' the fax to that receipt.
                        .DocumentName = strNomeFile & " - " & strDesconto
                        If strEmailRicevuta <> "" Then
                            .ReceiptType = FAXCOMEXLib.FAX_RECEIPT_TYPE_ENUM.frtMAIL
                            .ReceiptAddress = strEmailRicevuta
                        End If
                    End With
                End If
                Try
                If strCome = "Y" Or strCome = " " And CLN__STD.NTSCStr(dtrMessages("strUsaem")) = "Y" Then
                Else
                    objFaxDoc.Recipients.Add(CLN__STD.NTSCStr(dtrMessages.Item("strFax")), strDesconto)
                    objFaxDoc.AttachFaxToReceipt = True
                    ' ConnectedSubmit queues the fax on the connected server. Disconnect runs in
                    ' Finally, so the connection is closed even when the submit throws.
                    objFaxDoc.ConnectedSubmit(objFaxCom)
                End If
                Finally
                If strCome = "Y" Or strCome = " " And CLN__STD.NTSCStr(dtrMessages("strUsaem")) = "Y" Then
                Else
                    objFaxCom.Disconnect()
                End If
                End Try
            Else
                ' No fax number: an error is recorded, and True is still returned, so Invia
                ' continues with the next row.
                strSendErrors &= vbCrLf & oApp.Tr(Me, 129685279839415606, "Codice destinatario '|" & dtrMessages("conto").ToString & "|': nell' anagrafica non è stato indicato il numero di Fax. Impossibile inviare il messaggio")
            End If
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sends a row's file to a HylaFAX server through a Java client jar or a COM object; Word files
    ''' are first printed to a PostScript file. Job results -1, -2 and -4 from SendFaxHylafax become
    ''' messages, and other values add nothing. False comes back only when Java or the jar is
    ''' missing, or from unthrown errors.
    ''' </summary>
    Public Overridable Function Invia_InviaHylafax(ByRef dtrMessages As DataRow, ByVal strOggetto As String, ByVal strCome As String, ByVal strDesconto As String, ByVal strProgrChiamante As String, ByVal bHylafaxJar As Boolean, ByRef strSendErrors As String) As Boolean
        'PER CHIAMATA REMOTA:
        'VALORE DI OUTPUT: True SE L'OPERAZIONE E' ANDATA A BUON FINE, False SE DA ERRORE
        'VENGONO RISCRITTI: strSendErrors (OUT DA CALLER)

        Dim strJavaExePath As String = ""
        Dim strYajhfcPath As String = ""
        Dim lJobId As Integer
        Dim objHylaFax As Object
        Dim strNomeFile As String
        Dim oWordApp As Microsoft.Office.Interop.Word.Application
        Try
            If CLN__STD.NTSCStr(dtrMessages.Item("strfax")) <> "" Then
                '*****************
                'HYLAFAX
                '*****************
                lJobId = 0
                strNomeFile = dtrMessages("file").ToString.Trim
                objHylaFax = Nothing
                'I DOCUMENTI WORD VENGONO CONVERTITI IN POSTSCRIPT PRIMA DELL'INVIO
                If LCase(Right(strNomeFile, 4)) = ".doc" Or LCase(Right(strNomeFile, 5)) = ".docx" Then
                    Try
                        Call PrinterExist("Fax server")
                    Catch ex1 As Exception
                        strSendErrors = strSendErrors & vbCrLf & oApp.Tr(Me, 128626603798750000, "Attenzione! Si sta cercando di inviare un fax con HylaFax ma non è presente nel sistema la stampante di nome 'Fax server' associata al driver 'Apple LaserWriter 16/600PS'. Impossibile inviare il fax.")
                        GoTo EndInvioHylafax
                    End Try
                    ' Word sets the printer without making it the system default, opens the file
                    ' read-only and prints to file in the foreground, so the output exists when
                    ' PrintOut returns. Quit in Finally closes Word even if printing fails.
                    ' Example: "C:\out\a.docx" produces "C:\out\a.docx.ps", which is then sent.
                    oWordApp = New Microsoft.Office.Interop.Word.ApplicationClass
                    Try
                    oWordApp.Visible = True
                    oWordApp.WordBasic.FilePrintSetup(Printer:="Fax server", DoNotSetAsSysDefault:=1)
                    oWordApp.Documents.Open(strNomeFile, False, True, False, "", "", False, "", "", 0)
                    oWordApp.PrintOut(Background:=False, Append:=False, OutputFileName:=strNomeFile & ".ps", Copies:=1, PageType:=0, PrintToFile:=True, Collate:=True, FileName:="")
                    oWordApp.ScreenRefresh()
                    System.Threading.Thread.Sleep(100)
                    Finally
                    oWordApp.Quit()
                    End Try
                    System.Threading.Thread.Sleep(100)
                    oWordApp = Nothing
                    strNomeFile &= ".ps"
                End If
                If bHylafaxJar Then
                    Try
                        ' The Java home is read from the registry: CurrentVersion under the Java
                        ' Runtime Environment key, then that version's JavaHome plus
                        ' \bin\java.exe. A missing key makes OpenSubKey return Nothing, the next
                        ' call throws, and the method returns False.
                        strJavaExePath = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\JavaSoft\\Java Runtime Environment", False).GetValue("CurrentVersion")
                        strJavaExePath = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\JavaSoft\\Java Runtime Environment\\" & strJavaExePath, False).GetValue("JavaHome")
                        strJavaExePath &= "\bin\java.exe"
                    Catch ex1 As Exception
                        strSendErrors &= vbCrLf & oApp.Tr(Me, 129502707357197266, "Impossibile inviare il FAX tramite Hylafax: Runtime di JAVA non installata (versione 1.6 o sup.)")
                        Return False
                    End Try
                    ' The jar path is the network folder plus a configurable file name. A missing
                    ' file ends with False.
                    strYajhfcPath = oApp.NetDir & "\" & oCldSend.GetSettingBus("Opzioni", ".", ".", "Hylafax_YajhfcName", "yajhfc_mod.jar", " ", "yajhfc_mod.jar")
                    If System.IO.File.Exists(strYajhfcPath) = False Then
                        strSendErrors = oApp.Tr(Me, 129502705849941406, "Impossibile inviare il FAX tramite Hylafax: file '|" & strYajhfcPath & "|' non trovato o opzione di registro 'Business/Opzioni/YajhfcPath' non settata correttamente ")
                        Return False
                    End If
                Else
                    ' COM client created by ProgID and bound late, since objHylaFax is typed
                    ' Object.
                    objHylaFax = CreateObject("WHFC.OleSrv")
                End If
                ' In jar mode SendFaxHylafax always returns 0, so the error codes below can only
                ' come from the COM client.
                lJobId = SendFaxHylafax(bHylafaxJar, strJavaExePath, strYajhfcPath, objHylaFax, strNomeFile, CLN__STD.NTSCStr(dtrMessages("strFax")))

                'CONTROLLO DEI CODICI DI ERRORE DI INVIO
                Select Case lJobId
                    Case -1
                        strSendErrors &= vbCrLf & oApp.Tr(Me, 128962838252503302, "Codice destinatario '|" & dtrMessages("conto").ToString & "|': Impossibile inviare il documento con HylaFAX server.")
                    Case -2
                        strSendErrors &= vbCrLf & oApp.Tr(Me, 128962838490792177, "Codice destinatario '|" & dtrMessages("conto").ToString & "|': Impossibile inviare il documento con HylaFAX server: numero fax |" & CLN__STD.NTSCStr(dtrMessages.Item("strFax")) & "| non valido.")
                    Case -4
                        strSendErrors &= vbCrLf & oApp.Tr(Me, 128962838658610047, "Codice destinatario '|" & dtrMessages("conto").ToString & "|': Impossibile inviare il documento con HylaFAX server: file '|" & strNomeFile & "|' non trovato.")
                End Select
            Else
                '*****************
                'NON E' STATO INSERITO IL NUMERO DI FAX
                '*****************
                strSendErrors &= vbCrLf & oApp.Tr(Me, 128962838965338612, "Codice destinatario '|" & dtrMessages("conto").ToString & "|': nell' anagrafica non è stato indicato il numero di Fax. Impossibile inviare il messaggio")

            End If
EndInvioHylafax:
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Shortest InviaMail form: the same text serves as HTML and as plain body. It sends no CRM
    ''' codes and no caller code, is not modal, and leaves the document references at "-", " " and
    ''' 0.
    ''' </summary>
    Public Overridable Function InviaMail(ByVal strDitta As String, ByVal strTo As String, ByVal strToEx As String, ByVal strCC As String, _
       ByVal strOggetto As String, ByVal strAllegati() As String, ByVal bConfermaLetturaDaClient As Boolean, ByVal strTextEmail As String, ByRef strSendErrors As String) As Boolean
        Try
            InviaMail = InviaMail(strDitta, strTo, strToEx, strCC, strOggetto, strAllegati, bConfermaLetturaDaClient, strTextEmail, strSendErrors, strTextEmail, 0, 0, "", False, "-", 0, " ", 0, 0, 0, 0, 0)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Older parameter order, with the caller code before the modal flag. After the custom hook it
    ''' forwards to the 24-argument version with question and solution codes 0.
    ''' </summary>
    Public Overridable Function InviaMail(ByVal strDitta As String, ByVal strTo As String, ByVal strToEx As String, ByVal strCC As String, _
      ByVal strOggetto As String, ByVal strAllegati() As String, ByVal bConfermaLetturaDaClient As Boolean, ByVal strHtmlEmail As String, ByRef strSendErrors As String, _
      ByVal strTestoEmail As String, ByVal lCodCract As Integer, ByVal lCodoppo As Integer, ByVal strProgrChiamante As String, _
      ByVal bModaleOutlook As Boolean, _
      Optional ByVal strTipork As String = "-", Optional ByVal lAnno As Integer = 0, Optional ByVal strSerie As String = " ", Optional ByVal lNum As Integer = 0, _
      Optional ByVal lVers As Integer = 0, Optional ByVal lRata As Integer = 0, Optional ByVal lChiam As Integer = 0, Optional ByVal lContr As Integer = 0) As Boolean
        Try
            Dim CustomClass As System.Collections.ArrayList
            Dim ReturnValue As Object = Nothing

            CustomClass = New System.Collections.ArrayList(New Object() {strDitta, strTo, strToEx, strCC, strOggetto, strAllegati, bConfermaLetturaDaClient, strHtmlEmail, strSendErrors, strTestoEmail, lCodCract, lCodoppo, strProgrChiamante, bModaleOutlook, strTipork, lAnno, strSerie, lNum, lVers, lRata, lChiam, lContr})
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, CustomClass, ReturnValue) = True Then
                strSendErrors = CLN__STD.NTSCStr(CustomClass.Item(8))
                Return CBool(ReturnValue)
            End If

            InviaMail = InviaMail(strDitta, strTo, strToEx, strCC, strOggetto, strAllegati, bConfermaLetturaDaClient, strHtmlEmail, strSendErrors, strTestoEmail, lCodCract, lCodoppo, bModaleOutlook, strProgrChiamante, strTipork, lAnno, strSerie, lNum, lVers, lRata, lChiam, lContr, 0, 0)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

#End Region

#Region "Nuova funzione pubblica"

    ''' <summary>
    ''' Sends one message. The SEND_InvioMail hook runs first and may rewrite or veto every input.
    ''' Then one of three paths is taken: the integrated mail entity when CheckUsoSMTP says so
    ''' (opened for editing with bModaleOutlook, otherwise sent directly), MAPI, or direct SMTP when
    ''' EmailNoOutlook is set with a server and a sender address.
    ''' </summary>
    Public Overridable Function InviaMail(ByVal strDitta As String, ByVal strTo As String, ByVal strToEx As String, ByVal strCC As String, _
       ByVal strOggetto As String, ByVal strAllegati() As String, ByVal bConfermaLetturaDaClient As Boolean, ByVal strHtmlEmail As String, ByRef strSendErrors As String, _
       ByVal strTestoEmail As String, ByVal lCodCract As Integer, ByVal lCodoppo As Integer, ByVal bModaleOutlook As Boolean, ByVal strProgrChiamante As String, _
       Optional ByVal strTipork As String = "-", _
       Optional ByVal lAnno As Integer = 0, Optional ByVal strSerie As String = " ", Optional ByVal lNum As Integer = 0, _
       Optional ByVal lVers As Integer = 0, Optional ByVal lRata As Integer = 0, Optional ByVal lChiam As Integer = 0, _
       Optional ByVal lContr As Integer = 0, Optional ByVal lQuesito As Integer = 0, Optional ByVal lSoluzione As Integer = 0) As Boolean

        'USATO ANCHE IN MAIL MOD SALV OPPURE IN INVIO AUTOMATICO
        'PER CHIAMATA REMOTA:
        'VALORE DI OUTPUT: True SE L'OPERAZIONE E' ANDATA A BUON FINE, False SE DA ERRORE
        'VENGONO RISCRITTI: strSendErrors (OUT DA CALLER)
        Dim arrAllegatiCollection As System.Collections.ArrayList
        Dim bEmailNoOutlook As Boolean
        Dim bConnessioneSMTP As Boolean
        Dim dSecondiInvioEmail As Decimal
        Dim rwDatiUser As DataRow
        Dim dttMittenti As DataTable
        Dim dttRisulta As DataTable
        Dim i As Integer
        Dim lEmailPerConnessione As Integer
        Dim lPosSep As Integer
        Dim objWmai As Object
        Dim strAllegatiRaggruppati As String
        Dim arrStrTO() As String
        Dim arrStrTOEx() As String
        Dim strErr As String
        Dim Htmls As String
        Dim strEmailMittente As String
        Dim strEmailNoOutlookServerSmtp As String = ""
        strEmailMittente = ""
        strAllegatiRaggruppati = ""
        Htmls = ""
        bEmailNoOutlook = False
        dttRisulta = New DataTable
        dttMittenti = New DataTable
        arrAllegatiCollection = New System.Collections.ArrayList
        objWmai = Nothing
        strErr = ""
        bConnessioneSMTP = False
        Dim bEsisteuserAttivoDitta As Boolean
        Dim strAllegReplaced As String
        Dim strCCN As String
        Dim strAllegato As String
        Dim oMapi As CLE_MAPI
        Dim iLoop1 As Integer
        Dim iLoop2 As Integer
        Dim smtpClient As System.Net.Mail.SmtpClient
        Dim msgMailSmtp As System.Net.Mail.MailMessage
        ' Snapshot of the incoming error text. The final comparison with it decides the return
        ' value, so any error added by this call yields False.
        Dim strErroriPrima As String = strSendErrors
        Try
            Dim CustomClass As System.Collections.ArrayList
            Dim ReturnValue As Object = Nothing

            CustomClass = New System.Collections.ArrayList(New Object() {strDitta, strTo, strToEx, strCC, strOggetto, strAllegati, bConfermaLetturaDaClient, strHtmlEmail, strSendErrors, strTestoEmail, lCodCract, lCodoppo, bModaleOutlook, strProgrChiamante, strTipork, lAnno, strSerie, lNum, lVers, lRata, lChiam, lContr, lQuesito, lSoluzione})
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, CustomClass, ReturnValue) = True Then
                strSendErrors = CLN__STD.NTSCStr(CustomClass.Item(8))
                Return CBool(ReturnValue)
            End If

            ' The base hook returns True. An override returning False ends the call before any
            ' setting is read.
            If Not SEND_InvioMail(strTo, strToEx, strCC, strOggetto, strAllegati, bConfermaLetturaDaClient, strHtmlEmail, strTestoEmail, bModaleOutlook, strProgrChiamante) Then
                Return False
            End If
            bEmailNoOutlook = Val(oCldSend.GetSettingBus("Opzioni", ".", ".", "EmailNoOutlook", "0", " ", "0")) <> 0

            If strDitta = "" And strTo = "" And strToEx = "" Then bEmailNoOutlook = False

            If bEmailNoOutlook Then
                strEmailNoOutlookServerSmtp = oCldSend.GetSettingBus("Opzioni", ".", ".", "EmailNoOutlookServersmtp", "", " ", "")
                If strEmailNoOutlookServerSmtp.Trim <> "" Then
                    'MITTENTE: E-MAIL DELL'UTENTE, ALTRIMENTI E-MAIL DELL'AZIENDA
                    strEmailMittente = oCldSend.GetEmailBusUser(strDitta, oApp.User.Nome).Trim
                    If strEmailMittente.Trim = "" Then
                        oCldSend.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dttRisulta, "", "", "")
                        If Not dttRisulta.Rows.Count = 0 Then strEmailMittente = CLN__STD.NTSCStr(dttRisulta.Rows(0).Item("tb_azemail"))
                        dttRisulta.Clear()
                    End If
                End If
            End If

            ' CInt of the setting text. The default 1 closes the integrated connection after every
            ' message.
            lEmailPerConnessione = CInt(oCldSend.GetSettingBus("OPZIONI", ".", ".", "EmailPerConnessione", "1", " ", "1"))

            ' CheckUsoSMTP may itself create oCleWmai, which the integrated path below then
            ' reuses.
            bConnessioneSMTP = CheckUsoSMTP(strProgrChiamante)

            If strDitta = "" And strTo = "" And strToEx = "" Then
                bConnessioneSMTP = False : bEmailNoOutlook = False
            End If

            If bConnessioneSMTP Then
                ' The setting is in seconds and is multiplied to milliseconds; Decimal keeps
                ' fractions, so "0.5" gives a 500 ms pause after each direct send.
                dSecondiInvioEmail = CLN__STD.NTSCDec(oCldSend.GetSettingBus("Opzioni", ".", ".", "SecondiRitardoInvioEmail", "1", " ", "1")) * 1000
                ' Leading and trailing semicolons left by joined address lists are removed, so
                ' ";A;B;" becomes "A;B".
                strTo = strTo.Trim.Trim(New Char() {";"c})
                strToEx = strToEx.Trim.Trim(New Char() {";"c})
                dsWmai = New DataSet
                '*************************************
                '***** ISTANZIAZIONE OGGETTO WMAI *****
                '*************************************
                If bModaleOutlook Or oCleWmai Is Nothing Then
                    oCleWmai = Nothing
                    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BE__SEND", "BEXXWMAI", objWmai, strErr, False, "", "") Then
                        If Not strErr = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", strErr))
                        End If
                        Return False
                    End If
                    oCleWmai = CType(objWmai, CLEXXWMAI)
                    oCleWmai.Init(oApp, Nothing, Nothing, "", False, "", "")
                    oCleWmai.bTieniConnessioneAperta = True
                End If

                'CARICO LA LISTA DEI MITTENTI
                If Not oCleWmai.CaricaMittenti(oApp.User.Nome, dttMittenti) Then
                    strSendErrors = oApp.Tr(Me, 129706793016548123, "Il modulo dell'" & Chr(39) & "E-mail Integrata" & Chr(39) & " è attivo, ma non è stato configurato l'account di posta." & Chr(13) & Chr(10) & "Accedere al programma " & Chr(39) & "Consolle Email" & Chr(39) & " (L-1) per completare la configurazione.")
                    Return False
                End If
                rwDatiUser = Nothing
                bEsisteuserAttivoDitta = False
                ' Picks the sender account whose codditt contains " - " followed by the current
                ' company, ignoring case; with company DEMO, an entry containing " - DEMO" is
                ' chosen. Otherwise the first account is used.
                For Each rwDatiUser In dttMittenti.Rows
                    If CLN__STD.NTSCStr(rwDatiUser("codditt")).IndexOf(" - " & strDittaCorrente, StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                        bEsisteuserAttivoDitta = True
                        Exit For
                    End If
                Next
                If Not bEsisteuserAttivoDitta Then rwDatiUser = dttMittenti.Rows(0)
                'FIRMA DEL MITTENTE
                oCleWmai.LeggiFirma(CLN__STD.NTSCStr(rwDatiUser.Item("codditt")), Htmls)
                If strHtmlEmail Is Nothing Then strHtmlEmail = ""
                If strTestoEmail Is Nothing Then strTestoEmail = ""
                If Htmls Is Nothing Then Htmls = ""
                ElaboraHtml(strHtmlEmail, strTestoEmail, Htmls)

                If strToEx Is Nothing Then strToEx = ""
                ' A blank real-address list is replaced by the display list, which is the case
                ' when the real-address masks are empty.
                If strToEx.Replace(";", "").Trim(" "c) = "" Then strToEx = strTo

                'CARICO LA STRUTTURA DEL DB NELLA VARIABILE DS
                oCleWmai.LeggiStrutturaDB(dsWmai)
                'INIZIALIZZAZIONE DEI DATI STANDARD
                oCleWmai.SetDefaultValue(dsWmai)
                dsWmai.Tables("EMAILS").Rows.Clear()
                dsWmai.Tables("EMAILS").Rows.Add(New Object() {})
                With dsWmai.Tables("EMAILS").Rows(0)
                    .Item("codditt") = strDitta
                    .Item("em_tipork") = strTipork
                    .Item("em_numcontr") = lContr
                    .Item("em_anno") = lAnno
                    .Item("em_serie") = strSerie
                    .Item("em_numord") = lNum
                    .Item("em_vers") = lVers
                    .Item("em_numrata") = lRata
                    .Item("em_codchia") = lChiam
                    .Item("em_codoppo") = lCodoppo
                    .Item("em_codcrac") = lCodCract
                    .Item("em_oggetto") = strOggetto
                    .Item("em_qsprogr") = lQuesito
                    .Item("em_socodsolu") = lSoluzione
                    ' "S" when a read receipt is requested, " " otherwise.
                    .Item("em_richric") = IIf(bConfermaLetturaDaClient, "S", " ")
                End With
                ' Modal: the editing columns are created if the structure lacks them. The HTML
                ' column gets the HTML body, or else the plain text with "<br>" before each line
                ' break.
                If bModaleOutlook Then
                    'SE NON ESISTONO LE COLONNE ALLORA LE CREO
                    If dsWmai.Tables("EMAILS").Columns.Contains("html") = False Then dsWmai.Tables("EMAILS").Columns.Add("html")
                    If dsWmai.Tables("EMAILS").Columns.Contains("testo") = False Then dsWmai.Tables("EMAILS").Columns.Add("testo")
                    If dsWmai.Tables("EMAILS").Columns.Contains("a") = False Then dsWmai.Tables("EMAILS").Columns.Add("a")
                    If dsWmai.Tables("EMAILS").Columns.Contains("cc") = False Then dsWmai.Tables("EMAILS").Columns.Add("cc")
                    If dsWmai.Tables("EMAILS").Columns.Contains("ccn") = False Then dsWmai.Tables("EMAILS").Columns.Add("ccn")
                    If dsWmai.Tables("EMAILS").Columns.Contains("allegati") = False Then dsWmai.Tables("EMAILS").Columns.Add("allegati")
                    If Not strHtmlEmail.Trim = "" Then
                        dsWmai.Tables("EMAILS").Rows(0).Item("html") = strHtmlEmail
                    Else
                        dsWmai.Tables("EMAILS").Rows(0).Item("html") = strTestoEmail.Replace(vbCrLf, "<br>" & vbCrLf)
                    End If
                    dsWmai.Tables("EMAILS").Rows(0).Item("testo") = strTestoEmail
                    dsWmai.Tables("EMAILS").Rows(0).Item("a") = strToEx
                    ' For caller codes containing "XXSOCI", the configured
                    ' EmailComandiBusForPeople address goes in cc and the given cc moves to ccn.
                    ' The direct path below makes the same swap.
                    If strProgrChiamante.IndexOf("XXSOCI") = -1 Then
                        dsWmai.Tables("EMAILS").Rows(0).Item("cc") = strCC
                    Else
                        dsWmai.Tables("EMAILS").Rows(0).Item("cc") = oCldSend.GetSettingBus("OPZIONI", ".", ".", "EmailComandiBusForPeople", "", ".", "")
                        dsWmai.Tables("EMAILS").Rows(0).Item("ccn") = strCC
                    End If

                    If Not strAllegati Is Nothing Then
                        For Each strAllegReplaced In strAllegati
                            strAllegatiRaggruppati = strAllegatiRaggruppati & strAllegReplaced & ";"
                        Next
                        ' Attachments are joined with ";" and the trailing separator is cut, so
                        ' {"a.pdf","b.pdf"} becomes "a.pdf;b.pdf".
                        If strAllegatiRaggruppati.Length > 0 Then strAllegatiRaggruppati = strAllegatiRaggruppati.Substring(0, strAllegatiRaggruppati.Length - 1)
                        dsWmai.Tables("EMAILS").Rows(0).Item("allegati") = strAllegatiRaggruppati
                    End If
                    ' APRIWMAI_ tells subscribers that dsWmai holds the prepared message.
                    ' Afterwards the connection is closed, but oCleWmai stays assigned.
                    ThrowRemoteEvent(New NTSEventArgs("APRIWMAI_:", ""))
                    oCleWmai.bTieniConnessioneAperta = False
                    oCleWmai.Disconnessione()
                Else
                    ' Direct send: with no plain text, the HTML is passed as text and the HTML
                    ' argument is emptied.
                    If strTestoEmail = "" Then
                        strTestoEmail = strHtmlEmail
                        strHtmlEmail = ""
                    End If
                    If Not strAllegati Is Nothing Then
                        For Each strAllegato In strAllegati
                            arrAllegatiCollection.Add(strAllegato)
                        Next
                    End If
                    ' The attachment folder comes from the setting, or else is the "asc" sibling
                    ' of the report folder: "C:\app\rpt" gives "C:\app\asc". A report path without
                    ' a separator raises an error event and returns False.
                    oCleWmai.strAllegatiDir = oCldSend.GetSettingBus("OPZIONI", ".", ".", "AllegatiDir", "", ".", "")
                    If oCleWmai.strAllegatiDir = "" Then
                        lPosSep = oApp.RptDir.LastIndexOfAny(New Char() {"\"c, "/"c})
                        If Not lPosSep = -1 Then
                            oCleWmai.strAllegatiDir = oApp.RptDir.Substring(0, lPosSep) & "\asc"
                        Else
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128962839159563578, "Cartella degli allegati non trovata. Impossibile procedere all'invio.")))
                            Return False
                        End If
                    End If
                    ' The handler is attached only for SpedisciEmail and removed in Finally, so
                    ' repeated calls never stack handlers on the cached entity.
                    AddHandler CType(oCleWmai, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntityWmai
                    Try
                    strCCN = ""
                    If Not strProgrChiamante.IndexOf("XXSOCI") = -1 Then
                        strCCN = strCC
                        strCC = oCldSend.GetSettingBus("OPZIONI", ".", ".", "EmailComandiBusForPeople", "", ".", "")
                    End If
                    ' The entity sends on behalf of the company passed to this call, which can
                    ' differ from the company CheckUsoSMTP and the sender choice used.
                    CType(oCleWmai, CLE__BASN).strDittaCorrente = strDitta
                    oCleWmai.SpedisciEmail(CLN__STD.NTSCStr(rwDatiUser("codditt")), strToEx, strCC, strCCN, strHtmlEmail, strTestoEmail, arrAllegatiCollection, "N", True)
                    Finally
                    RemoveHandler CType(oCleWmai, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntityWmai
                    End Try
                    ' With EmailPerConnessione 3, calls 1 and 2 keep the connection and reset
                    ' lBozza. Call 3 disconnects, drops oCleWmai and resets the counter, so call 4
                    ' opens a new connection.
                    lCountEmailConnection += 1
                    If lCountEmailConnection >= lEmailPerConnessione Then
                        oCleWmai.bTieniConnessioneAperta = False
                        oCleWmai.Disconnessione()
                        oCleWmai = Nothing
                        lCountEmailConnection = 0
                    Else
                        oCleWmai.lBozza = 0
                    End If
                    ' Pause between direct sends, using the millisecond value computed above.
                    System.Threading.Thread.Sleep(Convert.ToInt32(dSecondiInvioEmail))
                End If

            Else
                '********************************************************************************
                ' MAPI
                '********************************************************************************

                dSecondiInvioEmail = CLN__STD.NTSCDec(oCldSend.GetSettingBus("Opzioni", ".", ".", "MAPISecondiRitardoInvioEmail", "0", " ", "0")) * 1000
                ' An HTML body with nothing between the tags counts as empty, so the text fallback
                ' below applies.
                If strHtmlEmail = "<html><body></body></html>" Then strHtmlEmail = ""
                If strTestoEmail.Trim = "" Then
                    strTestoEmail = strHtmlEmail
                End If

                ' MAPI is used whenever direct SMTP is off, or when the SMTP server or the sender
                ' address is missing.
                If Not bEmailNoOutlook Or strEmailNoOutlookServerSmtp.Trim = "" Or strEmailMittente.Trim = "" Then
                    '****************************
                    'MAPI: APERTURA DELL'EMAIL TRAMITE OUTLOOK
                    '****************************
                    oMapi = New CLE_MAPI
                    ' Each non-blank display address becomes a recipient. The real address at the
                    ' same position is used only when both lists have the same number of entries:
                    ' "A;B" with "a1;b1" pairs A with a1 and B with b1, while a single real
                    ' address for two display addresses is ignored.
                    arrStrTO = strTo.Split(";"c)
                    arrStrTOEx = strToEx.Split(";"c)
                    For iLoop1 = 0 To arrStrTO.Length - 1
                        If Not arrStrTO(iLoop1).Trim = "" Then
                            If arrStrTOEx.Length = arrStrTO.Length Then
                                If arrStrTOEx(iLoop1).Trim = "" Then
                                    oMapi.AddRecip(arrStrTO(iLoop1).Trim, Nothing, False)
                                Else
                                    oMapi.AddRecip(arrStrTO(iLoop1).Trim, arrStrTOEx(iLoop1).Trim, False)
                                End If
                            Else
                                oMapi.AddRecip(arrStrTO(iLoop1).Trim, Nothing, False)
                            End If
                        End If
                    Next
                    If Not strCC.Trim = "" Then
                        ' Each non-blank CC entry is added as a recipient with the copy flag set.
                        arrStrTO = strCC.Split(";"c)
                        For iLoop2 = 0 To arrStrTO.Length - 1
                            If Not arrStrTO(iLoop2).Trim = "" Then oMapi.AddRecip(arrStrTO(iLoop2), "", True)
                        Next
                    End If
                    If Not strAllegati Is Nothing Then
                        For i = 0 To strAllegati.Length - 1
                            oMapi.Attach(strAllegati(i))
                        Next
                    End If
                    ' MAPI sends the plain-text body. On failure the error names strTo and
                    ' oMapi.Errore; when that text contains "[11]", the attachment paths are
                    ' listed as well.
                    If Not oMapi.Send(strOggetto, strTestoEmail, bConfermaLetturaDaClient, bModaleOutlook) Then
                        strSendErrors &= vbCrLf & oApp.Tr(Me, 128962839159563577, "Errore in fase di invio e-mail a |" & vbCrLf & strTo & ":" & vbCrLf & oMapi.Errore & "|")
                        If oMapi.Errore.Contains("[11]") Then
                            If Not strAllegati Is Nothing Then
                                For i = 0 To strAllegati.Length - 1
                                    strSendErrors &= vbCrLf & " - " & strAllegati(i)
                                Next
                            End If
                        End If
                    End If
                    ' Reset runs after every MAPI send, whether it succeeded or not.
                    oMapi.Reset()
                Else
                    '****************************
                    'SMTP: INVIO DIRETTO TRAMITE SERVER SMTP
                    '****************************
                    msgMailSmtp = New System.Net.Mail.MailMessage
                    ' Direct SMTP: sender from the user or company address, recipients and CC as
                    ' given, and the plain-text body marked as HTML. Failure notifications are
                    ' requested, and the client connects to the configured server with the process
                    ' account's default credentials.
                    msgMailSmtp.From = New System.Net.Mail.MailAddress(strEmailMittente)
                    msgMailSmtp.To.Add(strTo)
                    msgMailSmtp.Subject = strOggetto
                    msgMailSmtp.Body = strTestoEmail
                    If Not strCC.Trim = "" Then msgMailSmtp.CC.Add(strCC)
                    If Not strAllegati Is Nothing Then
                        For i = 0 To strAllegati.Length - 1
                            msgMailSmtp.Attachments.Add(New System.Net.Mail.Attachment(strAllegati(i)))
                        Next
                    End If
                    msgMailSmtp.IsBodyHtml = True
                    msgMailSmtp.DeliveryNotificationOptions = System.Net.Mail.DeliveryNotificationOptions.OnFailure
                    smtpClient = New System.Net.Mail.SmtpClient(strEmailNoOutlookServerSmtp)
                    smtpClient.UseDefaultCredentials = True
                    smtpClient.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network
                    ' A failed send is caught and appended, so the method returns False through
                    ' the final comparison. Message and client are disposed in Finally.
                    Try
                        smtpClient.Send(msgMailSmtp)
                    Catch ex1 As Exception
                        strSendErrors &= vbCrLf & oApp.Tr(Me, 128962839214409082, "Errore in fase di invio e-mail a |" & vbCrLf & strTo & ":" & vbCrLf & ex1.Message & "|")
                    Finally
                        msgMailSmtp.Dispose()
                        smtpClient.Dispose()
                    End Try
                End If

                ' MAPI pauses only when the MAPISecondiRitardoInvioEmail setting is above zero;
                ' its default is 0.
                If dSecondiInvioEmail > 0 Then
                    System.Threading.Thread.Sleep(Convert.ToInt32(dSecondiInvioEmail))
                End If
            End If
            ' A MAPI or SMTP send that failed has added its error: the callers show it on False.
            Return strSendErrors = strErroriPrima
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function SEND_InvioMail(ByRef strTo As String, ByRef strToEx As String, ByRef strCC As String, ByRef strOggetto As String, ByRef strAllegati() As String, ByRef bConfermaLetturaDaClient As Boolean, ByRef strHtmlEmail As String, ByRef strTestoEmail As String, ByRef bModaleOutlook As Boolean, ByVal strProgrChiamante As String) As Boolean
        Try
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function SEND_InvioFax(ByRef strOggetto As String, ByRef strFileDaInviare As String, ByRef strFax As String, _
       ByRef strDesconto As String, ByRef dttOrga As DataTable, ByVal strProgrChiamante As String) As Boolean
        Try
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Appends the sender's HTML signature and a footer to the message, keeping HTML and plain text
    ''' in step; both bodies are ByRef. HTML is kept only when it is a full document with
    ''' &lt;html&gt;, &lt;body&gt;, &lt;/body&gt; and &lt;/html&gt; in that order. Otherwise the
    ''' HTML is dropped and the signature goes into the text as plain text.
    ''' </summary>
    Public Overridable Function ElaboraHtml(ByRef strHtmlEmail As String, ByRef strTestoEmail As String, ByVal strFirmaHtml As String) As Boolean
        Dim lPosFirma As Integer = 0
        Dim strAggiuntaFirma As String
        Dim strFirmaTesto As String = ""
        'FRASE AGGIUNTA IN CALCE ALLA FIRMA DI OGNI E-MAIL
        strAggiuntaFirma = oApp.Tr(Me, 129090610962207700, "Questo messaggio di posta è stato inviato utilizzando ""Business e-mail"", il primo sistema di posta che si integra con il tuo ERP. Per informazioni visita www.sytavan.it")
        Try
            ' The footer sentence can be replaced through the FirmaAggiuntiva setting; the
            ' translated text is the default.
            strAggiuntaFirma = oCldSend.GetSettingBus("BSXXWMAI", "OPZIONI", ".", "FirmaAggiuntiva", strAggiuntaFirma, " ", strAggiuntaFirma)
            ' The signature is followed by two breaks and the footer in small Arial, before both
            ' the plain-text and the HTML forms are derived from it.
            strFirmaHtml = strFirmaHtml & vbCrLf & vbCrLf & "<br><br><font face=Arial size=1>" & strAggiuntaFirma & "</font>"
            ' Tags are stripped with a regular expression; HTML entities such as &nbsp; stay in
            ' the text.
            strFirmaTesto = System.Text.RegularExpressions.Regex.Replace(strFirmaHtml, "<[^>]*>", "")
            ' Only bare <p> tags in lower or upper case get zero margins; tags with attributes are
            ' left as they are.
            strFirmaHtml = strFirmaHtml.Replace("<p>", "<p style=""margin: 0px"">")
            strFirmaHtml = strFirmaHtml.Replace("<P>", "<p style=""margin: 0px"">")

            If strHtmlEmail.Trim <> "" Then
                ' The order test runs on a lowercase copy. "<html><body>Hi</body></html>" passes,
                ' while "Hi<br>" fails because "<html" is not found.
                If strHtmlEmail.ToLower.IndexOf("<html") < strHtmlEmail.ToLower.IndexOf("<body") And strHtmlEmail.ToLower.IndexOf("<body") < strHtmlEmail.ToLower.IndexOf("</body>") And strHtmlEmail.ToLower.IndexOf("</body>") < strHtmlEmail.ToLower.IndexOf("</html>") And Not strHtmlEmail.ToLower.IndexOf("<html") = -1 Then
                    ' The signature is inserted before the first </body>, between the IFIRM and
                    ' FFIRM comment markers.
                    lPosFirma = strHtmlEmail.ToLower.IndexOf("</body>")
                    strHtmlEmail = strHtmlEmail.Substring(0, lPosFirma) & vbCrLf & _
                     "<!-- IFIRM --><br>" & _
                    "<br>" & vbCrLf & _
                     strFirmaHtml & _
                    "<!-- FFIRM -->" & vbCrLf & strHtmlEmail.Substring(lPosFirma)

                    'SE IL TESTO E' GIA' STATO VALORIZZATO, NON SI CONVERTE L'HTML IN TESTO
                    If strTestoEmail.Trim <> "" Then
                        ' Text supplied by the caller is kept and only receives the plain-text
                        ' signature.
                        strTestoEmail = strTestoEmail & vbCrLf & vbCrLf & strFirmaTesto
                    Else
                        ' With no text, the text is rebuilt from <body onward, signature included:
                        ' a line break is added after each "<br>" and all tags are stripped.
                        lPosFirma = strHtmlEmail.ToLower.IndexOf("<body")
                        strTestoEmail = System.Text.RegularExpressions.Regex.Replace(strHtmlEmail.Substring(lPosFirma).Replace("<br>", "<br>" & vbCrLf), "<[^>]*>", "")
                    End If
                Else
                    ' Not a complete document: the HTML body is discarded, and the text (or the
                    ' raw HTML when no text was given) gets the plain-text signature.
                    If strTestoEmail.Trim <> "" Then
                        strHtmlEmail = ""
                        strTestoEmail = strTestoEmail & vbCrLf & vbCrLf & strFirmaTesto
                    Else
                        strTestoEmail = strHtmlEmail
                        strHtmlEmail = ""
                        strTestoEmail = strTestoEmail & vbCrLf & vbCrLf & strFirmaTesto
                    End If
                End If
            Else
                ' With an empty HTML body and a text that is a complete HTML document, the text is
                ' treated as HTML, and the text is then regenerated from the whole document.
                If strTestoEmail.ToLower.IndexOf("<html") < strTestoEmail.ToLower.IndexOf("<body") And strTestoEmail.ToLower.IndexOf("<body") < strTestoEmail.ToLower.IndexOf("</body>") And strTestoEmail.ToLower.IndexOf("</body>") < strTestoEmail.ToLower.IndexOf("</html>") And Not strTestoEmail.ToLower.IndexOf("<html") = -1 Then
                    strHtmlEmail = strTestoEmail

                    lPosFirma = strHtmlEmail.ToLower.IndexOf("</body>")
                    If Not lPosFirma = -1 Then
                        strHtmlEmail = strHtmlEmail.Substring(0, lPosFirma) & vbCrLf & _
                        "<!-- IFIRM --><br>" & _
                        "<br>" & vbCrLf & _
                        strFirmaHtml & _
                        "<!-- FFIRM -->" & vbCrLf & strHtmlEmail.Substring(lPosFirma)
                    Else
                        strHtmlEmail = strHtmlEmail & vbCrLf & _
                       "<!-- IFIRM --><br>" & _
                       "<br>" & vbCrLf & _
                       strFirmaHtml & _
                       "<!-- FFIRM -->"
                    End If

                    strTestoEmail = System.Text.RegularExpressions.Regex.Replace(strHtmlEmail.Replace("<br>", "<br>" & vbCrLf), "<[^>]*>", "")
                Else
                    ' Plain text only: the HTML stays empty and the signature is added as text.
                    strHtmlEmail = ""
                    strTestoEmail = strTestoEmail & vbCrLf & vbCrLf & strFirmaTesto
                End If
            End If
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Fills an address mask: &lt;indirizzoemail&gt; for send type "S", &lt;numerofax&gt; for every
    ''' other type, and &lt;nomedestinatario&gt; always. Example: "[FAX:&lt;numerofax&gt;]" with
    ''' "0123456" and type "N" gives "[FAX:0123456]". Replace returns Nothing for an empty mask,
    ''' which callers must handle.
    ''' </summary>
    Private Function SostituisciIndirizzo(ByVal strMascheraInidirizzo As String, _
      ByVal strAddress As String, ByVal strTiposend As String, ByVal strNome As String) As String
        SostituisciIndirizzo = strMascheraInidirizzo
        If strTiposend = "S" Then _
          SostituisciIndirizzo = Replace(SostituisciIndirizzo, "<indirizzoemail>", strAddress)
        If strTiposend <> "S" Then _
          SostituisciIndirizzo = Replace(SostituisciIndirizzo, "<numerofax>", strAddress)
        SostituisciIndirizzo = Replace(SostituisciIndirizzo, "<nomedestinatario>", strNome)
    End Function

    ''' <summary>
    ''' True for caller codes of at least 8 characters whose third and fourth characters are "CR",
    ''' as in "XXCRABCD"; blank or shorter codes give False.
    ''' </summary>
    Private Function PrgModuloCrm(ByVal strProgr As String) As Boolean
        Try
            If strProgr.Trim = "" OrElse strProgr.Length < 8 Then Return False
            Return strProgr.Substring(2, 2) = "CR"
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function CheckEMail(ByVal strEmail As String) As Boolean
        'CONTROLLA OGNI INDIRIZZO DELLA LISTA SEPARATA DA ';'
        Dim strEmailToCheck As String
        Dim arrEmail As String()

        Try
            arrEmail = strEmail.Split(";"c)
            For Each strEmailToCheck In arrEmail
                If Not System.Text.RegularExpressions.Regex.Match(strEmailToCheck, "[a-zA-Z0-9._%+-]+@[a-zA-Z0-9.-]+\.[a-zA-Z]{2,}").Success Then
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function SendFaxHylafax(ByVal bHylafaxJar As Boolean, ByVal strJavaExePath As String, ByVal strYajhfcPath As String, ByRef oHylaFax As Object, ByVal strNomeFile As String, ByVal strFaxNumber As String) As Integer
        'INVIO GENERICO DI FAX CON HYLAFAX: I FILE WORD O PDF VANNO CONVERTITI IN PS PRIMA DELLA CHIAMATA
        'L'OGGETTO COM VIENE PASSATO AL METODO PER UNIFORMARE JAR E COM
        Dim JavaProcess As System.Diagnostics.Process = Nothing
        Dim infoP As System.Diagnostics.ProcessStartInfo = Nothing
        Dim lJobId As Integer
        Try
            lJobId = 0
            If bHylafaxJar Then
                '*****************
                'CLIENT JAVA: SI AVVIA UN PROCESSO
                '*****************
                Try
                    JavaProcess = New System.Diagnostics.Process
                    infoP = New System.Diagnostics.ProcessStartInfo
                    infoP.FileName = strJavaExePath
                    infoP.WorkingDirectory = oApp.AscDir
                    infoP.CreateNoWindow = True
                    infoP.WindowStyle = ProcessWindowStyle.Hidden
                    infoP.Arguments = " -jar """ & strYajhfcPath & """ -r""" & strFaxNumber.Trim.Replace("""", "") & """ --no-gui --no-wait --noclose """ & strNomeFile & """"
                    JavaProcess.StartInfo = infoP
                    JavaProcess.Start()
                    JavaProcess.WaitForExit()
                Catch ex3 As Exception
                    Throw New NTSException(GestError(ex3, Me, "", oApp.InfoError, "", False))
                Finally
                    ' Close and Dispose run in Finally, so the process handle is released whether
                    ' or not the start failed.
                    JavaProcess.Close()
                    JavaProcess.Dispose()
                End Try
            Else
                '*****************
                'CLIENT COM: BASTA L'OGGETTO HYLAFAX
                '*****************
                lJobId = oHylaFax.SendFax(strNomeFile, strFaxNumber, False)
            End If
            SendFaxHylafax = lJobId
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' True for ASCII letters, digits, '-', '.', '_' and the listed symbols such as '+', '=' and
    ''' '~'; any other character, for example a space, gives False. Asc of an empty string throws,
    ''' which the handler below turns into an error.
    ''' </summary>
    Public Overridable Function EmailCheckChar(ByVal strchar As String) As Boolean
        Try
            'CARATTERI AMMESSI IN UN INDIRIZZO E-MAIL
            If Asc(strchar) <> 45 And Asc(strchar) <> 46 And (Asc(strchar) < 48 Or Asc(strchar) > 57) And (Asc(strchar) < 65 Or Asc(strchar) > 90) And Asc(strchar) <> 95 And (Asc(strchar) < 97 Or Asc(strchar) > 122) _
              And strchar <> "&" And strchar <> "#" And strchar <> "!" And strchar <> "#" And strchar <> "$" And strchar <> "%" And strchar <> "'" And strchar <> "*" _
              And strchar <> "+" And strchar <> "-" And strchar <> "/" And strchar <> "=" And strchar <> "?" And strchar <> "^" And strchar <> "_" And strchar <> "{" _
              And strchar <> "|" And strchar <> "}" And strchar <> "~" Then
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    'Questa funzione serve a verificare se bisogna usare l'e-mail integrata o meno
    Private Function CheckUsoSMTP(ByVal strProgrChiamante As String) As Boolean

        Dim bEmailNoOutlook As Boolean = False
        Dim dttRisulta As DataTable
        Dim oCleMapi As Object
        Dim strErrLock As String
        Dim strErrore As String

        Try
            ' Decides whether InviaMail uses the integrated mail entity. It first checks bit 32 of
            ' ModuliSupDittaDitt for the current company. Next come CRM callers with
            ' UsaEmailIntegrata on and bit 32 of ModuliExtDittaDitt set. Finally, batch runs from
            ' BN__SIAL or companies with bit 1048576 of ModuliSupDittaDitt qualify when the user
            ' has at least one sender account.
            If (ModuliSupDittaDitt(strDittaCorrente) And 32) <> 0 Then
                Return True
            End If
            bEmailNoOutlook = CBool(oCldSend.GetSettingBus("Opzioni", ".", ".", "UsaEmailIntegrata", "0", " ", "0"))
            If PrgModuloCrm(strProgrChiamante) And bEmailNoOutlook And (ModuliExtDittaDitt(strDittaCorrente) And 32) <> 0 Then
                Return True
            End If

            If (oApp.Batch AndAlso strProgrChiamante = "BN__SIAL") OrElse (ModuliSupDittaDitt(strDittaCorrente) And 1048576) <> 0 Then
                dttRisulta = Nothing
                oCleMapi = Nothing
                strErrLock = ""
                ' Creates and caches oCleWmai with its connection kept open, so InviaMail reuses
                ' the same instance right after this check.
                If oCleWmai Is Nothing Then
                    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BE__SEND", "BEXXWMAI", oCleMapi, strErrLock, False, "", "") Then
                        If Not strErrLock = "" Then
                            ThrowRemoteEvent(New NTSEventArgs("", strErrLock))
                        End If
                        Return False
                    End If
                    oCleWmai = CType(oCleMapi, CLEXXWMAI)
                    oCleWmai.Init(oApp, Nothing, Nothing, "", False, "", "")
                    oCleWmai.bTieniConnessioneAperta = True
                End If
                If oCleWmai.CaricaMittenti(oApp.User.Nome, dttRisulta) Then
                    Return (dttRisulta.Rows.Count > 0)
                End If
            End If
            Return False
        Catch ex As Exception
            ' Errors are logged to the error log file and not rethrown, so the method returns
            ' False and InviaMail falls back to MAPI or SMTP.
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

#End Region

End Class
