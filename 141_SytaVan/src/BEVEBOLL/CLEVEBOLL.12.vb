' Checks that proforma documents use only "null" warehouse reason codes, and rolls back pending
' edits on a lot record or on the whole document. CheckCausaleProforma reads the header row in
' dttET and the detail rows in dttEC. It looks up each reason code in TABCAUM through
' oCldDocu.ValCodiceDb and rejects any reason with a flag set. The header lookup is kept in
' dttTabucamTesta and reused on later calls. RipristinaDocumento chains the base restore, lock
' removal and clearing of the header change flag, in that order.
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    '********************************************************	
    ' Funzione di controllo della causale di tipo proforma	
    '********************************************************	
    Public Overridable Function CheckCausaleProforma() As Boolean
        Dim i As Integer = 0
        Dim dttProforma As New DataTable
        Dim clsDatagroup As New CLEGROUPBY
        Dim drwFinded As DataRow = Nothing
        Dim drwSingle As DataRow
        Try

            ' Only documents with et_tipork "A" whose et_proforma is not "N" are checked; every
            ' other document passes at once.
            If dttET.Rows(0).Item("et_tipork").ToString <> "A" Or dttET.Rows(0).Item("et_proforma").ToString = "N" Then
                CheckCausaleProforma = True
                Exit Function
            End If

            ' A header reason that converts to zero means there is no warehouse reason, so nothing
            ' can break the rule.
            If CLN__STD.NTSCInt(dttET.Rows(0).Item("et_causale")) = 0 Then
                CheckCausaleProforma = True
                Exit Function
            End If

            '-- la causale di testata deve essere NULLA
            If dttTabucamTesta.Rows.Count = 0 Then
                ' The lookup runs only when dttTabucamTesta is empty, so a row loaded by an
                ' earlier call is reused without reloading.
                oCldDocu.ValCodiceDb(dttET.Rows(0).Item("et_causale").ToString, strDittaCorrente, "TABCAUM", "N", "", dttTabucamTesta, "", "", "")
            End If

            If dttTabucamTesta.Rows.Count > 0 Then
                drwSingle = dttTabucamTesta.Rows(0)
                ' A reason counts as "null" only when every numeric flag is zero, none of the four
                ' date/price flags is "S" and tb_testci is a single space; for example tb_carfor =
                ' 1 alone is enough to reject it.
                If NTSCInt(drwSingle("tb_esist")) <> 0 Or
                NTSCInt(drwSingle("tb_carfor")) <> 0 Or
                NTSCInt(drwSingle("tb_carpro")) <> 0 Or
                NTSCInt(drwSingle("tb_carvar")) <> 0 Or
                NTSCInt(drwSingle("tb_rescli")) <> 0 Or
                NTSCInt(drwSingle("tb_scacli")) <> 0 Or
                NTSCInt(drwSingle("tb_scapro")) <> 0 Or
                NTSCInt(drwSingle("tb_scavar")) <> 0 Or
                NTSCInt(drwSingle("tb_resfor")) <> 0 Or
                NTSCInt(drwSingle("tb_giaini")) <> 0 Or
                NTSCInt(drwSingle("tb_vcarfor")) <> 0 Or
                NTSCInt(drwSingle("tb_vcarpro")) <> 0 Or
                NTSCInt(drwSingle("tb_vcarvar")) <> 0 Or
                NTSCInt(drwSingle("tb_vrescli")) <> 0 Or
                NTSCInt(drwSingle("tb_vscacli")) <> 0 Or
                NTSCInt(drwSingle("tb_vscapro")) <> 0 Or
                NTSCInt(drwSingle("tb_vscavar")) <> 0 Or
                NTSCInt(drwSingle("tb_vresfor")) <> 0 Or
                NTSCInt(drwSingle("tb_vgiaini")) <> 0 Or
                drwSingle("tb_ultcos").ToString = "S" Or
                drwSingle("tb_ultpre").ToString = "S" Or
                drwSingle("tb_dtulcar").ToString = "S" Or
                drwSingle("tb_dtulsca").ToString = "S" Or
                NTSCInt(drwSingle("tb_causec")) <> 0 Or
                NTSCInt(drwSingle("tb_valoriz")) <> 0 Or
                drwSingle("tb_testci").ToString <> " " Or
                NTSCInt(drwSingle("tb_vvaloriz")) <> 0 Then
                    ' While bInDuplicadoc is set the message is suppressed, but the check still
                    ' fails.
                    If Not bInDuplicadoc Then
                        Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128734886877337839, "Nelle fatture proforma la causale di magazzino deve essere 'NULLA', ovvero non deve aver impostato nessun flag. " & vbCrLf & "La causale '" & "|" & dttET.Rows(0).Item("et_causale").ToString & "|" & "' non soddisfa questi requisiti.")))
                    End If
                    Return False
                End If
                drwSingle = Nothing
            End If

            '-- relativamente alle RIGHE del documento
            For i = 0 To dttEC.Rows.Count - 1
                clsDatagroup = New CLEGROUPBY
                ' Emptied so each grouping starts from no rows instead of adding to the previous
                ' pass.
                dttProforma.Clear()
                ' Rows are grouped by ec_causale under the filter "ec_causale <> 0"; a grouping
                ' failure returns False without any message.
                If Not clsDatagroup.NTSGroupBy(dttEC, dttProforma, "ec_causale", "ec_causale <> 0", "ec_causale") Then
                    CheckCausaleProforma = False
                    Exit Function
                End If

                For Each drwSingle In dttProforma.Rows
                    ' A fresh table per reason keeps one lookup's row from carrying over to the
                    ' next, unlike the cached header table.
                    Dim dttTabucamRiga As New DataTable
                    oCldDocu.ValCodiceDb(drwSingle.Item("ec_causale").ToString, strDittaCorrente, "TABCAUM", "N", "", dttTabucamRiga, "", "", "")

                    If dttTabucamRiga.Rows.Count > 0 Then
                        drwFinded = dttTabucamRiga.Rows(0)

                        ' Same rule as the header test, applied to the grouped row reason.
                        If NTSCInt(drwFinded("tb_esist")) <> 0 Or
                        NTSCInt(drwFinded("tb_carfor")) <> 0 Or
                        NTSCInt(drwFinded("tb_carpro")) <> 0 Or
                        NTSCInt(drwFinded("tb_carvar")) <> 0 Or
                        NTSCInt(drwFinded("tb_rescli")) <> 0 Or
                        NTSCInt(drwFinded("tb_scacli")) <> 0 Or
                        NTSCInt(drwFinded("tb_scapro")) <> 0 Or
                        NTSCInt(drwFinded("tb_scavar")) <> 0 Or
                        NTSCInt(drwFinded("tb_resfor")) <> 0 Or
                        NTSCInt(drwFinded("tb_giaini")) <> 0 Or
                        NTSCInt(drwFinded("tb_vcarfor")) <> 0 Or
                        NTSCInt(drwFinded("tb_vcarpro")) <> 0 Or
                        NTSCInt(drwFinded("tb_vcarvar")) <> 0 Or
                        NTSCInt(drwFinded("tb_vrescli")) <> 0 Or
                        NTSCInt(drwFinded("tb_vscacli")) <> 0 Or
                        NTSCInt(drwFinded("tb_vscapro")) <> 0 Or
                        NTSCInt(drwFinded("tb_vscavar")) <> 0 Or
                        NTSCInt(drwFinded("tb_vresfor")) <> 0 Or
                        NTSCInt(drwFinded("tb_vgiaini")) <> 0 Or
                        drwFinded("tb_ultcos").ToString = "S" Or
                        drwFinded("tb_ultpre").ToString = "S" Or
                        drwFinded("tb_dtulcar").ToString = "S" Or
                        drwFinded("tb_dtulsca").ToString = "S" Or
                        NTSCInt(drwFinded("tb_causec")) <> 0 Or
                        NTSCInt(drwFinded("tb_valoriz")) <> 0 Or
                        drwFinded("tb_testci").ToString <> " " Or
                        NTSCInt(drwFinded("tb_vvaloriz")) <> 0 Then
                            ' Unlike the header case, a failing row reason always raises the
                            ' message, even while duplicating.
                            Call MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128665619270156250, "Nelle fatture proforma la causale di magazzino deve essere 'NULLA', ovvero non deve aver impostato nessun flag. " & vbCrLf & "La causale '" & "|" & drwSingle.Item("ec_causale").ToString & "|" & "' non soddisfa questi requisiti.")))
                            CheckCausaleProforma = False
                            Exit Function
                        End If
                        drwFinded = Nothing
                    End If
                Next
            Next
            CheckCausaleProforma = True
            Exit Function

        Catch ex As Exception
            ' No result has been assigned before an exception can reach here, so the function
            ' returns False after GestErr reports it.
            GestErr(ex, Me, "")
        End Try
        Exit Function

    End Function

    '-------------------------------------------------------	
    ' Funzione per ripristinare un record dei lotti	
    '-------------------------------------------------------	
    Public Overridable Function RecordRipristinaClav(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            ' nRow indexes the array of rows matching strFilter, not the whole MOVCLA table. With
            ' filter "x = 1" and nRow 0, only the first matching row reverts to its original
            ' values.
            dsShared.Tables("MOVCLA").Select(strFilter)(nRow).RejectChanges()
            RecordRipristinaClav = True
            ' An invalid filter or an out-of-range nRow throws, and the empty Catch turns that
            ' into a silent False.
            Exit Function
        Catch ex As Exception
        End Try
    End Function

    '-------------------------------------------------------	
    ' Funzione per ripristinare il documento	
    '-------------------------------------------------------	
    Public Overrides Function RipristinaDocumento() As Boolean
        Dim blnSpseConsentite As Boolean = False
        Try
            ' The base restore's Boolean result is ignored; only an exception makes this method
            ' return False.
            Call MyBase.RipristinaDocumento()
            Call DocumentLockRemove()
            ' Cleared after the base restore and lock removal so the restored header is not
            ' reported as modified.
            MyBase.SetHasChangesET = False
            RipristinaDocumento = True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function

End Class
