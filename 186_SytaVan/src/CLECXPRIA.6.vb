' Validates and completes the cost-accounting columns of the rows edited by the CLECXPRIA entity.
' The Before handlers check a proposed currency code or task id through oCldPria and reject bad
' input by overwriting e.ProposedValue and raising a remote message event. AfterColUpdate runs
' after each change: it marks the entity as changed, notifies the client and dispatches by
' reflection to a per-column AfterColUpdate_ handler such as the codart ones. Every handler shares
' one error path: throw an NTSException when GestErrorCallThrow says so, otherwise send the error
' text as a remote event.
Imports System
Imports Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__SQL
Imports System.Data.Common
Imports SytaVan.CLDCXPRIA
Imports SytaVan.CLEBASN

Partial Public Class CLECXPRIA
	Inherits CLE__BASN
	
    ''' <summary>
    ''' Accepts a currency code for pa2_codvalu and stores the code's lookup result in the display
    ''' column xx_codvalu; returns True when the value may stand.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_pa2_codvalu(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim cCodice As String = ""

        Try

            ' A zero code (NTSCInt of an empty or non-numeric value also gives 0) means no
            ' currency, so the display column is blanked and the change is accepted.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_codvalu") = ""
                BeforeColUpdate_pa2_codvalu = True
                Exit Function
            End If

            If Not oCldPria.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "TABVALU", "N", cCodice) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228204259384765, "Codice valuta '|" & e.ProposedValue.ToString & "|' non corretto")))
                ' Puts back the row's current value so that the rejected code never reaches the
                ' column.
                e.ProposedValue = e.Row("pa2_codvalu").ToString
                BeforeColUpdate_pa2_codvalu = False
                Exit Function
            End If

            e.Row("xx_codvalu") = cCodice

            BeforeColUpdate_pa2_codvalu = True

        Catch exc As Exception
            ' After a caught exception the function returns its default value, False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(exc, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me, , oApp.InfoError)))
        End Try

    End Function
    ''' <summary>
    ''' Validates a task id typed on a cost-accounting row and, when it is accepted, fills the row's
    ''' WBS, cost-management and residual columns from the task. bDare selects the side: True works
    ''' on the pa2_ columns with xx_ helper columns, and False works on xx2_ with xxa_.
    ''' </summary>
    Public Overridable Function BeforecolUpdate_CheckTaskId(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs, ByVal bDare As Boolean) As Boolean
        Dim strWbsId As String = ""
        Dim cTipoTask As String = ""
        Dim strWbsText As String = ""
        Dim strPresCostiTsk As String = ""
        Dim strAggIncTsk As String = ""
        Dim strPrevGrup As String = ""
        Dim strAggSubTask As String = ""
        Dim nEsecId As Integer = 0
        Dim strTskRilasciati As String = ""
        Dim decCostoComTsk As Decimal = 0
        Dim decProdComTsk As Decimal = 0
        Dim decQtaComTsk As Decimal = 0
        Dim decImportoComTsk As Decimal = 0
        Dim decCostoUnitResiduoComTsk As Decimal = 0
        Dim decProdotto As Decimal = 0
        Dim decImportoConsegnato As Decimal = 0
        Dim decSegno As String = ""
        Dim decImportoCons As Decimal = 0
        Dim decProdotto2 As Decimal = 0
        Dim decImportoTotConsunit As Decimal = 0
        Dim decQtaUnit As Decimal = 0

        Dim ctRif As String = "pa2_"
        Dim strPSuf As String = "xx_"

        Try

            If Not bDare Then
                ctRif = "xx2_"
                strPSuf = "xxa_"
            End If
 
            If bNonValidare Then
                BeforecolUpdate_CheckTaskId = True
                Exit Function
            End If

            ' Zero clears the task, so the linked WBS id is blanked as well.
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row(strPSuf & "idwbs") = ""
                BeforecolUpdate_CheckTaskId = True
                Exit Function
            End If

            ' Every rejection below forces the proposed task id to 0 rather than keeping the old
            ' value, so a refused task leaves the row with no task.
            If Not oCldPria.LegTaskRk(strDittaCorrente, NTSCInt(e.Row(ctRif & "commeca")), NTSCInt(e.ProposedValue)) Then
                e.ProposedValue = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418250684218750, "Task inesistente")))
                BeforecolUpdate_CheckTaskId = False
                Exit Function
            End If

            ' LegTaskGr returns the task's WBS id, type and flags through ByRef arguments. When it
            ' fails the task is refused without any message of its own.
            If Not oCldPria.LegTaskGr(strDittaCorrente, NTSCInt(e.Row(ctRif & "commeca")).ToString, NTSCInt(e.ProposedValue).ToString, "TASKS", 0, False, strWbsId, cTipoTask, strWbsText, strPresCostiTsk, strPrevGrup, strAggSubTask) Then
                e.ProposedValue = 0
                Return False
            End If

            ' Folds task types to a debit/credit letter: R or S become A, T or U become D, and any
            ' other type is used as it is. For example, type T on a row where bDare is True gives
            ' D, which matches; on a row where bDare is False it is refused.
            Select Case cTipoTask
                Case "R", "S"
                    strAggIncTsk = "A"
                Case "T", "U"
                    strAggIncTsk = "D"
                Case Else
                    strAggIncTsk = cTipoTask
            End Select

            If Not New String(strAggIncTsk.ToCharArray) = IIf(bDare, "D", "A").ToString Then
                e.ProposedValue = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418254827460937, "Il Task ha un segno Dare/avere di C.A. non compatibile con quello della riga corrente ! Non ammesso. ")))
                Return False
            End If

            If strPrevGrup = "S" Then
                e.ProposedValue = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418255454335937, "Task di preventivazione di gruppo non compatibile con il tipo di registrazioni correnti")))
                Return False
            End If

            If strAggSubTask = "S" Then
                e.ProposedValue = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418256033203125, "Task di gruppo non compatibile con il tipo di registrazioni correnti")))
                Return False
            End If

            ' The WBS id is written before the remaining checks, so it stays set even if a later
            ' check refuses the task.
            e.Row(strPSuf & "idwbs") = strWbsId

            ' These three calls must run in this order. The task's execution records are first
            ' loaded into the work table lIITtproesebappo, then searched for the execution id, and
            ' the id is then passed to LegTasksCompleteDao. That call returns the residual
            ' quantity and amount, computed up to the fixed end date.
            If Not oCldPria.Caricattproesebappo(strDittaCorrente, lIITtproesebappo, NTSCInt(e.Row(ctRif & "commeca")), NTSCInt(e.ProposedValue)) Then
                e.ProposedValue = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418256326083984, "Problemi a caricare i record di proeseb su ttproesebappo!")))
                Return False
            End If
            nEsecId = oCldPria.TrovaEsecIdDaPriana(strDittaCorrente, "TTPROESEC", lIITtproesebappo, NTSCInt(e.Row(ctRif & "commeca")), NTSCInt(e.ProposedValue))
            If Not oCldPria.LegTasksCompleteDao(strDittaCorrente, "TTPROESEC", lIITtproesebappo, lIItttasks, NTSCInt(e.Row(ctRif & "commeca")), NTSCInt(e.ProposedValue), nEsecId, IntSetDate("31/12/2099"), bPMControllaBaseCost, decSegno, cTipoTask, strWbsText, strPresCostiTsk, decQtaComTsk, decCostoComTsk, decImportoComTsk, decImportoCons, decProdotto2, decImportoTotConsunit, decQtaUnit, strPrevGrup, False, strTskRilasciati) Then
                e.ProposedValue = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418256724560546, "Sul Task è stato rilevato un problema in LegTaskCompleteDao!")))
                Return False
            End If

            If strWbsText <> "A" Then
                e.ProposedValue = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418256961757812, "Task non compatibile con il tipo di registrazioni correnti")))
                Return False
            End If

            If strPresCostiTsk <> "2" And strPresCostiTsk <> "3" Then
                e.ProposedValue = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418257219355468, "Task con tipo gest. costi non compatibile con il tipo di registrazioni correnti")))
                Return False
            End If

            ' A task with both a residual amount and a residual quantity of zero has nothing left
            ' to post against.
            If decImportoComTsk = 0 And decQtaComTsk = 0 Then
                e.ProposedValue = 0
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418257367587890, "Task già completato (costo residuo = 0), non evadibile")))
                Return False
            End If

            If bPMSoloTaskRilasciatiCA Then
                If strTskRilasciati <> "S" Then
                    e.ProposedValue = 0
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129418257641591796, "Task non ancora rilasciato , non evadibile")))
                    Return False
                End If
            End If

            e.Row(strPSuf & "prevgrup") = strPrevGrup
            e.Row(strPSuf & "gestcost") = strPresCostiTsk

            ' On a row with neither quantity nor amount, the row is prefilled with the task's
            ' whole residual and the remaining values are reset to zero. The distributed quantity
            ' and value take the sign of the side: with a residual of 5 and darave A, pmqtadis
            ' becomes -5; with D it stays 5.
            If NTSCDec(e.Row(ctRif & "quantda")) = 0 And NTSCDec(e.Row(ctRif & "importoda")) = 0 Then
                e.Row(ctRif & "quantda") = decQtaComTsk
                e.Row(ctRif & "importoda") = decImportoComTsk
                e.Row(strPSuf & "pmvalres") = decImportoComTsk
                e.Row(strPSuf & "pmqtares") = decQtaComTsk
                e.Row(strPSuf & "pmvalrim") = 0
                e.Row(strPSuf & "pmqtarim") = 0
                e.Row(ctRif & "pmsalcon") = "S"
                e.Row(strPSuf & "pmqtadisda") = decQtaComTsk

                If NTSCStr(e.Row(ctRif & "darave")) = "A" Then
                    e.Row(ctRif & "pmqtadis") = NTSCDec(e.Row(strPSuf & "pmqtadisda")) * -1
                Else
                    e.Row(ctRif & "pmqtadis") = NTSCDec(e.Row(strPSuf & "pmqtadisda"))
                End If

                e.Row(strPSuf & "pmvaldisda") = decImportoComTsk

                If NTSCStr(e.Row(ctRif & "darave")) = "A" Then
                    e.Row(ctRif & "pmvaldis") = NTSCDec(e.Row(strPSuf & "pmvaldisda")) * -1
                Else
                    e.Row(ctRif & "pmvaldis") = NTSCDec(e.Row(strPSuf & "pmvaldisda"))
                End If
            Else
                ' Prices a quantity entered without an amount at the task's unit cost. For
                ' example, quantda 2, decImportoCons 300 and decQtaUnit 10 give importoda 2 × 300
                ' / 10 = 60. A zero decQtaUnit skips this step to avoid dividing by zero.
                If NTSCDec(e.Row(ctRif & "importoda")) = 0 And (strPresCostiTsk = "3" Or strPresCostiTsk = "4") Then
                    If decQtaUnit <> 0 Then
                        e.Row(ctRif & "importoda") = NTSCDec(e.Row(ctRif & "quantda")) * (decImportoCons / decQtaUnit)
                    End If
                End If

                ' For cost management 2 an amount that is still zero takes the task's whole
                ' residual amount.
                If NTSCDec(e.Row(ctRif & "importoda")) = 0 And decImportoComTsk <> 0 And strPresCostiTsk = "2" Then
                    e.Row(ctRif & "importoda") = decImportoComTsk
                End If

                ' The residual columns are refreshed in every case, so they reflect the task just
                ' chosen even when the user's quantity and amount are kept.
                e.Row(strPSuf & "pmvalres") = decImportoComTsk
                e.Row(strPSuf & "pmqtares") = decQtaComTsk

            End If


            BeforecolUpdate_CheckTaskId = True

        Catch exc As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(exc, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Central handler run after any column change. It skips work while validation is off or for a
    ''' change that was announced to be suppressed, and otherwise chains into the column-specific
    ''' handlers.
    ''' </summary>
    Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim cName As String
        Dim mi As MethodInfo

        Try
            If bNonValidare Then Exit Sub

            ' strPrevCelValue holds upper-case column names each followed by ';'. A name found
            ' there removes one occurrence and skips this update once, so a column listed twice is
            ' skipped twice.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            bHasChanges = True
            ' Tells the client which table and column changed, using the form "table§column".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()

            ' Looks up a public method named AfterColUpdate_ plus the lower-case column name, for
            ' example AfterColUpdate_pa2_codart. A column with no such method just skips this
            ' step.
            cName = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            mi = Me.GetType.GetMethod(cName)
            If mi IsNot Nothing Then mi.Invoke(Me, New Object() {sender, e})

            ' A change to the amount, quantity or WBS on either side recomputes the progress
            ' columns through SistemaPMSalconDaQta. The flag tells it which side it is working on:
            ' True for the pa2_ columns and False for the xx2_ columns.
            If e.Column.ColumnName = "pa2_importoda" Or e.Column.ColumnName = "pa2_quantda" Or e.Column.ColumnName = "pa2_idwbs" Then
                SistemaPMSalconDaQta(e.Row, True)
            End If

            If e.Column.ColumnName = "xx2_importoda" Or e.Column.ColumnName = "xx2_quantda" Or e.Column.ColumnName = "xx2_idwbs" Then
                SistemaPMSalconDaQta(e.Row, False)
            End If

        Catch exc As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(exc, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Sets the phase pa2_fase from the chosen article's last phase (ar_ultfase). A blank article
    ''' code resets the phase to 0. An article that is not found leaves the phase unchanged. Returns
    ''' True in both cases.
    ''' </summary>
    Public Overridable Function AfterColUpdate_pa2_codart(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
        Dim strTmp As String = ""
        Dim dtarticoPM As New DataTable
        Try
            If e.ProposedValue.ToString.Trim = "" Then
                e.Row("pa2_fase") = 0
                Return True
            End If

            ' ValCodiceDb fills dtarticoPM with the article record, so the first row holds
            ' ar_ultfase.
            If oCldPria.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ARTICO", "S", strTmp, dtarticoPM) Then
                e.Row("pa2_fase") = NTSCInt(dtarticoPM.Rows(0).Item("ar_ultfase"))
            End If

            Return True

        Catch exc As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(exc, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me, , oApp.InfoError)))
        Finally
            ' Empties the lookup table on every exit, including the early return for a blank code.
            dtarticoPM.Clear()
        End Try
    End Function
    ''' <summary>
    ''' Same logic as AfterColUpdate_pa2_codart, applied to the credit-side columns xx2_codart and
    ''' xx2_fase.
    ''' </summary>
    Public Overridable Function AfterColUpdate_xx2_codart(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean

        Dim strTmp As String = ""
        Dim dtarticoPM As New DataTable
        Try
            If e.ProposedValue.ToString.Trim = "" Then
                e.Row("xx2_fase") = 0
                Return True
            End If

            If oCldPria.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ARTICO", "S", strTmp, dtarticoPM) Then
                e.Row("xx2_fase") = NTSCInt(dtarticoPM.Rows(0).Item("ar_ultfase"))
            End If

            Return True

        Catch exc As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(exc, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me, , oApp.InfoError)))
        Finally
            dtarticoPM.Clear()
        End Try
    End Function

End Class
