' Downloads mail for one address and manages a one-row table of mail options. Scarica creates a
' download entity on first use, configures it from settings and a company-module check, and starts
' it. It then polls the entity and forwards its status text and queued errors as remote events
' until the entity is idle and both queues are empty. ApriOpzi fills dttOpzi from per-user
' settings, falling back to general ones, and hooks AfterColUpdateOpzi so edits set
' bHasChangesOpzi. SalvaOpzi writes the row back and clears that flag, so ApriOpzi must run first.
Imports System.Threading
Imports SytaVan.CLN__STD

Partial Public Class CLEXXCMAI
    Inherits CLE__BASE

    Public Overridable Function Scarica(ByVal strEmail As String) As Boolean

        Const PROC As String = "Scarica()"  'DO NOT LOCALIZE!!! 

        Dim oErrGmai As Object = Nothing
        Dim strErr As String = ""

        Dim strDittaSave As String = ""

        Try

            ' The current company is saved here and restored in Finally, so filling a blank value
            ' with oApp.Ditta lasts only for this call, even when an exception occurs.
            strDittaSave = strDittaCorrente
            If strDittaCorrente = "" Then
                strDittaCorrente = oApp.Ditta
            End If

            ' The entity is built and configured only once, then reused. Settings read inside this
            ' block are not reread on later calls while oCleGmai stays set.
            If oCleGmai Is Nothing Then
                If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNXXCMAI", "BEEMGMAI", oErrGmai, strErr) Then
                    ' Creation failure is reported to the client as an event, with the loader's
                    ' error text appended, and the call returns False.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129163390382343750, "ERRORE in fase di creazione Entity:" & vbCrLf & strErr)))
                    Return False
                End If
                oCleGmai = CType(oErrGmai, CLEEMGMAI)
                If Not oCleGmai.Init(oApp) Then
                    Return False
                End If
                oCleGmai.PreparaTabelle()

                oCleGmai.bGeneraAttivit = oCldCmai.GetSettingBus("BSEMGMAI", "OPZIONI", ".", "GeneraAttivitàNuoveEmail", "0", " ", "0")

                'recupera dir allegati posta
                oCleGmai.strAllegatiDir = oCldCmai.GetSettingBus("OPZIONI", ".", ".", "AllegatiDir", "", ".", "")
                ' With no configured directory, the report directory's parent plus "\asc" is used.
                ' For example, "C:\app\rpt" has its last "\" at index 6, giving "C:\app" and then
                ' "C:\app\asc". A trailing separator, as in "C:\app\rpt\", gives "C:\app\rpt\asc".
                If oCleGmai.strAllegatiDir = "" Then
                    Dim nPos As Integer = oApp.RptDir.LastIndexOfAny(New Char() {"\"c, "/"c})
                    If nPos <> -1 Then
                        oCleGmai.strAllegatiDir = oApp.RptDir.Substring(0, nPos) & "\asc"
                    Else
                        ' A report path with no "\" or "/" has no parent, so the download is
                        ' abandoned.
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129055396272379901, "Errore durante la ricerca della cartella degli allegati")))
                        Return False
                    End If
                End If

                ' The two module masks are tested with Or. Either bit being set is enough to turn
                ' bModCrm on.
                If (Me.ModuliExtDittaDitt(oApp.Ditta) And 32) <> 0 Or (Me.ModuliSupDittaDitt(oApp.Ditta) And 8) <> 0 Then
                    'CRM
                    oCleGmai.bModCrm = True
                Else
                    'IND. CRM o nessuno dei 2...
                    oCleGmai.bModCrm = False
                End If
            End If

            ' This is reset on every call, including when the entity is reused.
            oCleGmai.strImapFolderSinc = ""

            oCleGmai.Scarica(strEmail)

            ' Poll until the engine finishes and its queues are empty, relaying its status every 5 ms. Each error queue is
            ' drained from the front, so messages reach the client in the order they were raised.
            Do While oCleGmai.bInElaborazione OrElse oCleGmai.oException.Count <> 0 OrElse oCleGmai.strErrorMsgBox.Count <> 0
                Thread.Sleep(5)
                ' The status text is sent on every pass, whether or not it has changed.
                ThrowRemoteEvent(New NTSEventArgs("LABELSTATO", oCleGmai.strStatus))
                ' oException and strInfoError are parallel lists. Both lose their first item
                ' together, so each exception stays paired with its info text.
                While oCleGmai.oException.Count <> 0
                    Try
                        Dim oEx As System.Exception = oCleGmai.oException.Item(0)
                        CLN__STD.GestError(oEx, Me, "", oCleGmai.strInfoError.Item(0).ToString, "", True)
                    Catch ex As System.Exception
                        ' If handling the exception itself fails, only the paired info text is
                        ' sent.
                        ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.NTSCStr(oCleGmai.strInfoError.Item(0))))
                    End Try

                    oCleGmai.oException.RemoveAt(0)
                    oCleGmai.strInfoError.RemoveAt(0)
                End While
                Do While oCleGmai.strErrorMsgBox.Count <> 0
                    ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.NTSCStr(oCleGmai.strErrorMsgBox.Item(0))))
                    oCleGmai.strErrorMsgBox.RemoveAt(0)
                Loop
            Loop
            ' Reaching this point means True even when errors were relayed, because those errors
            ' travel as events. The Catch path ends with no Return, so the function yields False.
            Return True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Finally
            strDittaCorrente = strDittaSave
        End Try

    End Function

    Public Overridable Function ApriOpzi(ByRef dttOut As DataTable) As Boolean
        Try
            ' An existing table passed in is disposed and replaced by a new one that goes back
            ' through dttOut.
            dttOut.Dispose()
            dttOut = New DataTable
            dttOut.TableName = "OPZI"
            dttOut.Columns.Add("xx_prior")
            dttOut.Columns.Add("xx_notifica")
            dttOut.Columns.Add("xx_invio")
            dttOut.Columns.Add("xx_font")
            dttOut.Columns.Add("xx_fontdim")
            dttOut.Columns.Add("xx_letta")
            dttOut.Columns.Add("xx_word")
            dttOut.Columns.Add("xx_eventi")
            dttOut.Rows.Add()
            With dttOut.Rows(0)
                ' Each option first reads the per-user section with " " as its default. That " "
                ' then means unset and triggers the general-section fallback below.
                .Item("xx_prior") = oCldCmai.GetSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultPriorità", " ", " ", " ")
                .Item("xx_notifica") = oCldCmai.GetSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultNotifica", " ", " ", " ")
                .Item("xx_invio") = oCldCmai.GetSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultNoInvio", " ", " ", " ")
                .Item("xx_font") = oCldCmai.GetSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultFont", " ", " ", " ")
                .Item("xx_fontdim") = oCldCmai.GetSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultDimensioneFont", "", " ", " ")
                .Item("xx_letta") = oCldCmai.GetSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultAnteprimaLetta", " ", " ", " ")
                .Item("xx_word") = oCldCmai.GetSettingBus("BSXXCMAI", "OPZIONIUT", ".", "UsaWinwordNewMail", " ", " ", " ")
                .Item("xx_eventi") = oCldCmai.GetSettingBus("BSEMWMAI", "OPZIONIUT", ".", "InvioAutomaticoAvvisiEventi", " ", ".", " ")
                ' The fallback reads the general "OPZIONI" section with concrete defaults. For
                ' example, a font that is unset for the user becomes the general value, or
                ' "Arial".
                If NTSCStr(.Item("xx_prior")) = " " Then .Item("xx_prior") = oCldCmai.GetSettingBus("BSXXCMAI", "OPZIONI", ".", "DefaultPriorità", "0", " ", "0")
                If NTSCStr(.Item("xx_notifica")) = " " Then .Item("xx_notifica") = oCldCmai.GetSettingBus("BSXXCMAI", "OPZIONI", ".", "DefaultNotifica", "0", " ", "0")
                If NTSCStr(.Item("xx_invio")) = " " Then .Item("xx_invio") = oCldCmai.GetSettingBus("BSXXCMAI", "OPZIONI", ".", "DefaultNoInvio", "0", " ", "0")
                If NTSCStr(.Item("xx_font")) = " " Then .Item("xx_font") = oCldCmai.GetSettingBus("BSXXCMAI", "OPZIONI", ".", "DefaultFont", "Arial", " ", "Arial")
                If NTSCStr(.Item("xx_fontdim")) = " " Then .Item("xx_fontdim") = oCldCmai.GetSettingBus("BSXXCMAI", "OPZIONI", ".", "DefaultDimensioneFont", "2", " ", "2")
                If NTSCStr(.Item("xx_letta")) = " " Then .Item("xx_letta") = oCldCmai.GetSettingBus("BSXXCMAI", "OPZIONI", ".", "DefaultAnteprimaLetta", "-1", " ", "-1")
                If NTSCStr(.Item("xx_word")) = " " Then .Item("xx_word") = oCldCmai.GetSettingBus("BSXXCMAI", "OPZIONI", ".", "UsaWinwordNewMail", "-1", " ", "-1")
                If NTSCStr(.Item("xx_eventi")) = " " Then .Item("xx_eventi") = oCldCmai.GetSettingBus("BSEMWMAI", "OPZIONI", ".", "InvioAutomaticoAvvisiEventi", " ", ".", " ")
            End With

            ' dttOpzi and dttOut refer to the same table. AcceptChanges leaves the row unchanged
            ' after loading.
            dttOpzi = dttOut
            dttOpzi.AcceptChanges()
            bHasChangesOpzi = False
            ' The handler is attached only after the row is filled, so the loading writes above do
            ' not set bHasChangesOpzi.
            AddHandler dttOut.ColumnChanged, AddressOf Me.AfterColUpdateOpzi

            Return True

        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try

    End Function

    Public Overridable Sub AfterColUpdateOpzi(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' Any column edit on the options table marks it dirty. ApriOpzi and SalvaOpzi clear
            ' the flag.
            bHasChangesOpzi = True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    Public Overridable Function SalvaOpzi() As Boolean
        Try
            ' Every value is written to the per-user section, including values that came from the
            ' general fallback. After a save, those values become per-user settings. This needs
            ' dttOpzi with a row 0, which ApriOpzi creates.
            oCldCmai.SaveSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultPriorità", CLN__STD.NTSCStr(Me.dttOpzi.Rows(0).Item("xx_prior")), " ", "NS.", "NNN", "NNN")
            oCldCmai.SaveSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultNotifica", CLN__STD.NTSCStr(Me.dttOpzi.Rows(0).Item("xx_notifica")), " ", "NS.", "NNN", "NNN")
            oCldCmai.SaveSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultNoInvio", CLN__STD.NTSCStr(Me.dttOpzi.Rows(0).Item("xx_invio")), " ", "NS.", "NNN", "NNN")
            oCldCmai.SaveSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultFont", CLN__STD.NTSCStr(Me.dttOpzi.Rows(0).Item("xx_font")), " ", "NS.", "NNN", "NNN")
            oCldCmai.SaveSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultDimensioneFont", CLN__STD.NTSCStr(Me.dttOpzi.Rows(0).Item("xx_fontdim")), " ", "NS.", "NNN", "NNN")
            oCldCmai.SaveSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultAnteprimaLetta", CLN__STD.NTSCStr(Me.dttOpzi.Rows(0).Item("xx_letta")), " ", "NS.", "NNN", "NNN")
            oCldCmai.SaveSettingBus("BSXXCMAI", "OPZIONIUT", ".", "UsaWinwordNewMail", CLN__STD.NTSCStr(Me.dttOpzi.Rows(0).Item("xx_word")), " ", "NS.", "NNN", "NNN")
            oCldCmai.SaveSettingBus("BSEMWMAI", "OPZIONIUT", ".", "InvioAutomaticoAvvisiEventi", CLN__STD.NTSCStr(Me.dttOpzi.Rows(0).Item("xx_eventi")), " ", "NS.", "NNN", "NNN")
            ' The table is accepted and the flag cleared only after every setting has been
            ' written. If any write throws, the dirty state is kept.
            Me.dttOpzi.AcceptChanges()
            bHasChangesOpzi = False
            Return True

        Catch ex As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Function
End Class
