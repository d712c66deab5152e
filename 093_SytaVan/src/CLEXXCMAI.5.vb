' Manages the entity's mail accounts. It keeps a list of rules stored in settings, runs downloads
' and IMAP folder syncs through a CLEEMGMAI entity held in oCleGmai, and passes lookups to
' oCldCmai. IstanziaGmai must run before each download or sync: on first use it creates and
' configures oCleGmai, on later calls it disconnects it, and each time it loads the account's
' connection values into the GLOB fields. ScaricaID and ImapSincFolder then start the work and
' poll oCleGmai, forwarding its status and queued errors as remote events. Every method handles
' exceptions the same way: it rethrows them wrapped in NTSException when GestErrorCallThrow says
' so, and otherwise raises a remote event and returns its default result.
Imports SytaVan.CLN__STD

Partial Public Class CLEXXCMAI
    Inherits CLE__BASE

    ''' <summary>
    ''' Removes strSblocca from the settings list Regola000, Regola001, … under BSEMGMAI/OPZIONIUT,
    ''' a list that ends at the first empty value. The result is True whether or not the value was
    ''' found; it is False only after a handled exception.
    ''' </summary>
    Public Overridable Function SbloccaEmail(strSblocca As String) As Boolean
        Dim bRet As Boolean
        Dim bTrovato As Boolean
        Dim i As Integer = 0
        Dim strValore As String
        Try
            ' The key suffix is the index padded to three digits, so i = 7 reads "Regola007".
            strValore = oCldCmai.GetSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" + i.ToString.PadLeft(3, "0"))
            While strValore <> ""
                If strSblocca = strValore Then
                    bTrovato = True
                    Exit While
                Else
                    i = i + 1
                    strValore = oCldCmai.GetSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" + i.ToString.PadLeft(3, "0"))
                End If
            End While

            ' The later entries shift down one slot so the list stays contiguous; a gap would end
            ' the search loop early. Example: with 000=a, 001=b, 002=c and strSblocca=b, slot 001
            ' is cleared and then set to c, i becomes 2, slot 003 is empty, so 002 is cleared,
            ' leaving a, c.
            If bTrovato Then
                oCldCmai.SaveSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" + i.ToString.PadLeft(3, "0"), "")

                strValore = oCldCmai.GetSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" + (i + 1).ToString.PadLeft(3, "0"))
                While strValore <> ""
                    oCldCmai.SaveSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" + i.ToString.PadLeft(3, "0"), strValore)
                    i = i + 1
                    strValore = oCldCmai.GetSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" + (i + 1).ToString.PadLeft(3, "0"))
                End While
                ' Clears the last slot, which now holds a copy of the value moved down into the
                ' slot before it.
                oCldCmai.SaveSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" + i.ToString.PadLeft(3, "0"), "")
            End If

            bRet = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Finally
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Downloads message strId of account strEmail and blocks until the download entity is idle and
    ''' its queues are drained.
    ''' </summary>
    Public Overridable Function ScaricaID(strEmail As String, strId As String) As Boolean
        Dim bRet As Boolean
        Dim strOperatoreEntry As String = ""
        Try
            ' The current company code is saved here and restored in Finally, so the fallback to
            ' oApp.Ditta lasts only for this call.
            strOperatoreEntry = strDittaCorrente
            If strDittaCorrente = "" Then strDittaCorrente = oApp.Ditta
            If Not IstanziaGmai(strEmail) Then Return False
            'Attivazione log lato Client-Server
            If oCleGmai.bLogClientServer Then
                ' The log name ends with the local date, then "_" and the time as HHmmss, so
                ' 9:05:03 gives "_090503".
                oCleGmai.LogStart("BNEMGMAI_Comunicazione_" & Now.Year & Now.Month.ToString("00") & Now.Day.ToString("00") & "_" & Now.Hour.ToString("00") &
                 Now.Minute.ToString("00") & Now.Second.ToString("00"), "Comunicazione Client\Server")
            End If
            ' Cleared because the same entity instance is reused and ImapSincFolder sets a folder
            ' name here before its own Scarica call.
            oCleGmai.strImapFolderSinc = ""
            oCleGmai.ScaricaId(strEmail, strId, True)
            ' The loop keeps going while either queue is non-empty, so errors queued just as the
            ' worker finishes are still reported.
            While oCleGmai.bInElaborazione OrElse oCleGmai.oException.Count <> 0 OrElse oCleGmai.strErrorMsgBox.Count <> 0
                'Qui si aspetta che termini il thread se tutto funziona non ci dovrebbero essere problemi
                System.Threading.Thread.Sleep(25)
                ThrowRemoteEvent(New NTSEventArgs("LABELSTATO", oCleGmai.strStatus))
                ' oException and strInfoError are paired by index and removed together; removing
                ' only one would attach messages to the wrong exceptions. If GestError itself
                ' throws, the info text is sent as a plain remote event instead.
                While oCleGmai.oException.Count
                    Try

                        GestError(CType(oCleGmai.oException.Item(0), Exception), Me, , oCleGmai.strInfoError.Item(0).ToString, , True)
                    Catch ex As Exception
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129554449452031250, NTSCStr(oCleGmai.strInfoError.Item(0)))))
                    End Try
                    oCleGmai.oException.RemoveAt(0)
                    oCleGmai.strInfoError.RemoveAt(0)
                End While

                While oCleGmai.strErrorMsgBox.Count
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129554449442343750, NTSCStr(oCleGmai.strErrorMsgBox.Item(0)))))
                    oCleGmai.strErrorMsgBox.RemoveAt(0)
                End While
            End While
            bRet = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Finally
            ' Runs even after an early return or an exception; the null check covers the case
            ' where the entity was never created.
            If Not oCleGmai Is Nothing AndAlso oCleGmai.bLogClientServer Then oCleGmai.LogStop()
            strDittaCorrente = strOperatoreEntry
        End Try

        Return bRet
    End Function
    Public Overridable Function IDDaSpedire(ByRef dttId As DataTable) As Boolean
        Dim bRet As Boolean
        Try
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Finally
        End Try

        Return bRet
    End Function
    ''' <summary>
    ''' Passes strDittaCorrente, not a parameter, as the company for the lookup.
    ''' </summary>
    Public Overridable Function OperatoreDaEmail(strEmail As String, ByRef dttTmp As DataTable) As Boolean
        Dim bRet As Boolean
        Try
            bRet = oCldCmai.OperatoreDaEmail(strDittaCorrente, strEmail, dttTmp)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Finally
        End Try

        Return bRet
    End Function
    ''' <summary>
    ''' Returns the text after the last "_" of the server id once everything from "INTERNALDATE" on
    ''' is cut away. Example: "abc_42 INTERNALDATE x" becomes "abc_42" and then "42".
    ''' </summary>
    Public Overridable Function GetUIdFromIdMsgServer(strIdMsgServer As String) As String
        Dim nPos As Integer
        Dim strRet As String
        Try
            'Rimuove parte finale ottenuta con Imap
            nPos = strIdMsgServer.IndexOf("INTERNALDATE")
            If nPos > -1 Then strIdMsgServer = strIdMsgServer.Remove(nPos).Trim
            'Cerca Id
            nPos = strIdMsgServer.Length - 1
            ' With no "_" in the string, or with empty input, nPos reaches -1 and Substring
            ' throws; the Catch then returns "" unless it rethrows.
            While strIdMsgServer.Substring(nPos, 1) <> "_"
                nPos = nPos - 1
            End While
            strRet = strIdMsgServer.Substring(nPos + 1)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            strRet = ""
        Finally
        End Try
        Return strRet
    End Function
    Public Overridable Function IsMailServerImap(strDitta As String, strEmail As String, ByRef dttOut As DataTable) As Boolean
        Dim bRet As Boolean
        Try
            ' A value without "@" is resolved through ControllaConfigurazione and replaced by
            ' em_email of the first row; when no rows come back, the original string is passed on
            ' unchanged.
            If Not strEmail.Contains("@") Then
                Dim dttTmp As New DataTable
                oCldCmai.ControllaConfigurazione(strDitta, strEmail, dttTmp)
                If dttTmp.Rows.Count > 0 Then
                    strEmail = NTSCStr(dttTmp.Rows(0)("em_email"))
                End If
            End If

            bRet = oCldCmai.IsMailServerImap(strDitta, strEmail, dttOut)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Finally
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Makes sure five standard folders exist for the account, creating each missing one. It stops
    ''' and returns False at the first failed check or create. A blank strDitta falls back to
    ''' strDittaCorrente.
    ''' </summary>
    Public Overridable Function GeneraCartelle(strDitta As String, strEmail As String) As Boolean
        Dim bRet As Boolean
        Dim dttCartella As New DataTable
        Try
            If strDitta = "" Then
                strDitta = strDittaCorrente
            End If

            ' The same table serves every check, and its row count is read right after each call.
            If Not oCldCmai.VerificaEsistenzaCartelle(strDitta, strEmail, dttCartella, "Bozze") Then Return False
            If dttCartella.Rows.Count = 0 Then
                If Not oCldCmai.CreaCartelle(strDitta, strEmail, "Bozze") Then Return False
            End If
            If Not oCldCmai.VerificaEsistenzaCartelle(strDitta, strEmail, dttCartella, "Posta in arrivo") Then Return False
            If dttCartella.Rows.Count = 0 Then
                If Not oCldCmai.CreaCartelle(strDitta, strEmail, "Posta in arrivo") Then Return False
            End If
            If Not oCldCmai.VerificaEsistenzaCartelle(strDitta, strEmail, dttCartella, "Posta inviata") Then Return False
            If dttCartella.Rows.Count = 0 Then
                If Not oCldCmai.CreaCartelle(strDitta, strEmail, "Posta inviata") Then Return False
            End If
            If Not oCldCmai.VerificaEsistenzaCartelle(strDitta, strEmail, dttCartella, "Cestino") Then Return False
            If dttCartella.Rows.Count = 0 Then
                If Not oCldCmai.CreaCartelle(strDitta, strEmail, "Cestino") Then Return False
            End If
            If Not oCldCmai.VerificaEsistenzaCartelle(strDitta, strEmail, dttCartella, "Posta in uscita") Then Return False
            If dttCartella.Rows.Count = 0 Then
                If Not oCldCmai.CreaCartelle(strDitta, strEmail, "Posta in uscita") Then Return False
            End If

            bRet = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Finally
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Returns True only when the first row found for the address has em_useimap = "S"; no rows or
    ''' any other value gives False.
    ''' </summary>
    Public Overridable Function CheckAccountImap(strDitta As String, strEmail As String) As Boolean
        Dim bRet As Boolean
        Dim dttMail As New DataTable
        Try
            If Not oCldCmai.OperatoreDaEmail(strDitta, strEmail, dttMail) Then Return False
            If dttMail.Rows.Count > 0 Then
                If NTSCStr(dttMail.Rows(0)("em_useimap")) = "S" Then
                    Return True
                End If
            End If
            bRet = False
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Finally
            ' Also runs after the early Return True.
            dttMail.Clear()
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Syncs one folder of an IMAP account through the download entity, with the same polling and
    ''' error forwarding as ScaricaID but without the client-server log.
    ''' </summary>
    Public Overridable Function ImapSincFolder(strDitta As String, strEmail As String, strFolder As String) As Boolean
        Dim bRet As Boolean
        Dim strOperatoreEntry As String = ""
        Try
            strOperatoreEntry = strDittaCorrente
            If strDittaCorrente = "" Then strDittaCorrente = oApp.Ditta
            ' The comparison ignores case. Folders matching here return True without a sync; the
            ' exact "posta in uscita" test is already covered by StartsWith.
            If strFolder.ToLower = "posta in uscita" Or strFolder.ToLower.StartsWith("archivio storico business") Or strFolder.ToLower.StartsWith("posta in uscita") Then
                Return True
            End If
            ' Checked before IstanziaGmai, so a non-IMAP account never disconnects or reconfigures
            ' the shared entity.
            If Not oCldCmai.IsImapIndir(strDitta, strEmail) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129847600898541882, "Funzionalità abilitata solo su server di posta con protocollo IMAP")))
                Return False
            End If

            If Not IstanziaGmai(strEmail) Then Return False

            oCleGmai.strImapFolderSinc = strFolder
            oCleGmai.Scarica(strEmail)
            While oCleGmai.bInElaborazione OrElse oCleGmai.oException.Count <> 0 OrElse oCleGmai.strErrorMsgBox.Count <> 0
                'Qui si aspetta che termini il thread se tutto funziona non ci dovrebbero essere problemi
                System.Threading.Thread.Sleep(25)
                ThrowRemoteEvent(New NTSEventArgs("LABELSTATO", oCleGmai.strStatus))
                While oCleGmai.oException.Count
                    Try

                        GestError(CType(oCleGmai.oException.Item(0), Exception), Me, , oCleGmai.strInfoError.Item(0).ToString, , True)
                    Catch ex As Exception
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129845020581269201, NTSCStr(oCleGmai.strInfoError.Item(0)))))
                    End Try
                    oCleGmai.oException.RemoveAt(0)
                    oCleGmai.strInfoError.RemoveAt(0)
                End While

                While oCleGmai.strErrorMsgBox.Count
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129845020625629290, NTSCStr(oCleGmai.strErrorMsgBox.Item(0)))))
                    oCleGmai.strErrorMsgBox.RemoveAt(0)
                End While
            End While
            bRet = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Finally
            strDittaCorrente = strOperatoreEntry
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Prepares oCleGmai for strIndirizzo and returns False when creation, Init, the attachment
    ''' folder or the address lookup fails.
    ''' </summary>
    Public Overridable Function IstanziaGmai(strIndirizzo As String) As Boolean
        Dim bRet As Boolean
        Dim strErrore As String = ""
        Dim oEntity As Object = Nothing
        Dim dttEmail As DataTable = Nothing
        Try
            If oCleGmai Is Nothing Then
                ' The handler is attached only in this branch, which runs only while oCleGmai is
                ' Nothing, so a reused entity never gets a second subscription.
                If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNXXCMAI", "BEEMGMAI", oEntity, strErrore) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129554449396250000, "ERRORE in fase di creazione Entity:" & vbNewLine & strErrore)))
                    Return False
                End If

                oCleGmai = CType(oEntity, CLEEMGMAI)
                AddHandler oCleGmai.RemoteEvent, AddressOf GestisciEventiEntity

                If Not oCleGmai.Init(oApp) Then Return False

                oCleGmai.PreparaTabelle()

                ' CType from String to Boolean parses numeric text, so "0" gives False and any
                ' non-zero number gives True.
                oCleGmai.bGeneraAttivit = CType(oCldCmai.GetSettingBus("BSEMGMAI", "OPZIONI", ".", "GeneraAttivitàNuoveEmail", "0", " ", "0"), Boolean)
                oCleGmai.bLogClientServer = CType(oCldCmai.GetSettingBus("BSEMGMAI", "OPZIONI", ".", "LogClientServer", "0", " ", "0"), Boolean)
                oCleGmai.bLogClientServerVerbose = CType(oCldCmai.GetSettingBus("BSEMGMAI", "OPZIONI", ".", "LogClientServerVerbose", "0", " ", "0"), Boolean)
                oCleGmai.strAllegatiDir = oCldCmai.GetSettingBus("OPZIONI", ".", ".", "AllegatiDir", "", ".", "")
                If oCleGmai.strAllegatiDir = "" Then
                    'Cartella deve essere Rptdir\asc
                    Dim nPos As Integer = oApp.RptDir.LastIndexOfAny({"\"c, "/"c})
                    If nPos <> -1 Then
                        oCleGmai.strAllegatiDir = oApp.RptDir.Substring(0, nPos) & "\asc"
                    Else
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129554449404218750, "Errore durante la ricerca della cartella degli allegati")))
                        Return False
                    End If
                End If
                ' Set when bit 32 of ModuliExtDittaDitt or bit 8 of ModuliSupDittaDitt is on for
                ' oApp.Ditta.
                oCleGmai.bModCrm = ((ModuliExtDittaDitt(oApp.Ditta) And 32) <> 0 Or (ModuliSupDittaDitt(oApp.Ditta) And 8) <> 0)
            Else
                ' A reused entity is disconnected before it is reconfigured below, possibly for a
                ' different address.
                oCleGmai.Disconnessione()
            End If

            ' If the table comes back with no rows, Rows(0) throws and the Catch path returns
            ' False or rethrows.
            If Not oCleGmai.ListaIndirizzi(strIndirizzo, dttEmail) Then Return False

            oCleGmai.ThreadScarica_CaricaImpostazioni(dttEmail.Rows(0))
            oCleGmai.strServerGLOB = oCleGmai.strDMServer
            oCleGmai.lPortaGLOB = oCleGmai.nDMServerPorta
            ' The login name is strDMUser when it is not blank, and otherwise the account address.
            oCleGmai.strEmailGLOB = NTSCStr(IIf(oCleGmai.strDMUser.Trim <> "", oCleGmai.strDMUser, oCleGmai.strDMEmailIndir))
            oCleGmai.strPassCriptGLOB = oCleGmai.strDMPwd
            oCleGmai.bSSLGLOB = oCleGmai.bDMIntSec
            oCleGmai.bSecurePwdGLOB = oCleGmai.bDMPwdSecure
            oCleGmai.bUseImapGLOB = oCleGmai.strDMUseImap = "S"

            bRet = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Finally
        End Try
        Return bRet
    End Function
    Public Overridable Function RitornaEmailDaEmailDitta(strEmailDitta As String) As String
        Dim strEmail As String
        Try
            Dim strTemp As String() = strEmailDitta.Split({" - "}, StringSplitOptions.RemoveEmptyEntries)
            strEmail = strTemp(0)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            strEmail = ""
        Finally
        End Try
        Return strEmail
    End Function
    Public Overridable Function CercaCestinoDaAccount(strEmail As String) As String
        Dim strCestino As String
        Try
            ' On a handled error the result is "".
            strCestino = oCldCmai.CercaCestinoDaAccount(strEmail)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            strCestino = ""
        Finally
        End Try
        Return strCestino
    End Function
End Class
