' Checks, before a grid row is saved, that the analytic fields on that row agree with the
' requirement flags stored for its account, and derives the row's start and end competence dates.
' Each call handles one side of the entry: with strDarave "D" it works on the pa2_ columns,
' otherwise on the xx2_ columns. Both paths follow the same sequence: an account lookup, seven
' paired flag checks, then date assignment. A failure is reported through ThrowRemoteEvent as a
' translated message followed by a SETFOCUS event naming the grid column to select, and the method
' then returns False.
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLD__CLBASE

Partial Public Class CLECXPRIA
    Inherits CLE__BASN
    ''' <summary>
    ''' Returns True only when every flag check passes. strAccperi receives the account's ac_accperi
    ''' flag upper-cased, so the caller can see how competence dates were treated. dtrT is written
    ''' to even when False is returned, because the date columns are set before the checks run.
    ''' </summary>
    Public Overridable Function TestPreSalva_CampiObbligatoriConto(ByRef dtrT As DataRow, ByVal strDarave As String, ByRef strAccperi As String) As Boolean

        Dim dtrTemp As DataRow
        ' Scratch table filled by the account lookup; it is cleared in the Finally block on every
        ' exit path, including the early Returns.
        Dim dtbTemp As New DataTable

        Try

            ' Only the exact value "D" selects the pa2_ columns; any other value, including an
            ' empty string, falls through to the xx2_ branch.
            If strDarave = "D" Then
                ' Default both competence ends to the registration date first; the ac_accperi
                ' block below overwrites them only when all the flag checks pass.
                dtrT("pa2_datini") = dtrT("pa2_datreg")
                dtrT("pa2_datfin") = dtrT("pa2_datreg")

                ' Looks up the row's account in ANAGCA through oCldPria; the code expects at least
                ' one row in dtbTemp afterwards.
                oCldPria.ValCodiceDb(dtrT("pa2_conto").ToString, strDittaCorrente, "ANAGCA", "N", "", dtbTemp, "", "", "")
                ' If the lookup returns no rows, Rows(0) throws and control goes to the Catch
                ' block, so the method cannot return True.
                dtrTemp = dtbTemp.Rows(0)

                ' Each flag is tested only for "S" and "N". "S" demands a non-zero value in the
                ' matching row field, "N" demands zero, and any other flag value skips the check.
                ' For example, ac_richcena "S" with pa2_codcena 0 fails here, while "S" with 12
                ' moves on to the next check.
                If NTSCStr(dtrTemp("ac_richcena")) = "S" And NTSCInt(dtrT("pa2_codcena")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228796079599609, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede un codice centro DARE diverso da 0 ")))
                    ' The focus event is raised after the message and carries the grid column to
                    ' select, in the form grid name dot column name.
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_codcena"))
                    Return False
                ElseIf NTSCStr(dtrTemp("ac_richcena")) = "N" And NTSCInt(dtrT("pa2_codcena")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228797787666015, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede un codice centro DARE uguale a 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_codcena"))
                    Return False
                End If

                ' Text fields are compared after Trim, so a value made only of spaces counts as
                ' empty for both the "S" and the "N" test.
                If NTSCStr(dtrTemp("ac_richcfam")) = "S" And NTSCStr(dtrT("pa2_codcfam")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228802081621093, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede un codice linea/famiglia DARE diverso da ' '")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_codcfam"))
                    Return False
                ElseIf NTSCStr(dtrTemp("ac_richcfam")) = "N" And NTSCStr(dtrT("pa2_codcfam")).Trim <> "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228802096152343, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede un codice linea/famiglia DARE uguale a ' '")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_codcfam"))
                    Return False
                End If

                ' Checks run in a fixed order: centre, line/family, job, division, establishment,
                ' article, customer/supplier. The first mismatch returns, so at most one message
                ' is raised per call.
                If NTSCStr(dtrTemp("ac_richcomm")) = "S" And NTSCInt(dtrT("pa2_commeca")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228801704423828, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede un codice commessa DARE diverso da 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_commeca"))
                    Return False
                ElseIf NTSCStr(dtrTemp("ac_richcomm")) = "N" And NTSCInt(dtrT("pa2_commeca")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228801717861328, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede un codice commessa DARE uguale a 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_commeca"))
                    Return False
                End If

                If NTSCStr(dtrTemp("ac_richdivi")) = "S" And NTSCInt(dtrT("pa2_coddivi")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228803604091797, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede un codice divisione DARE diverso da 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_coddivi"))
                    Return False
                ElseIf NTSCStr(dtrTemp("ac_richdivi")) = "N" And NTSCInt(dtrT("pa2_coddivi")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228803590322265, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede un codice divisione DARE uguale a 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_coddivi"))
                    Return False
                End If

                If NTSCStr(dtrTemp("ac_richstab")) = "S" And NTSCInt(dtrT("pa2_codstab")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228803564541015, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede un codice stabilimento/filiale/negozio DARE diverso da 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_codstab"))
                    Return False
                ElseIf NTSCStr(dtrTemp("ac_richstab")) = "N" And NTSCInt(dtrT("pa2_codstab")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228803551601562, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede un codice stabilimento/filiale/negozio DARE uguale a 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_codstab"))
                    Return False
                End If

                If NTSCStr(dtrTemp("ac_richarti")) = "S" And NTSCStr(dtrT("pa2_codart")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228803537919922, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede un codice articolo DARE diverso da ''")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_codart"))
                    Return False
                ElseIf NTSCStr(dtrTemp("ac_richarti")) = "N" And NTSCStr(dtrT("pa2_codart")).Trim <> "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228803521630859, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede un codice articolo DARE uguale a ''")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_codart"))
                    Return False
                End If

                If NTSCStr(dtrTemp("ac_richcli")) = "S" And NTSCInt(dtrT("pa2_codcli")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228803503203125, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede un codice cliente/fornitore DARE diverso da 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_codcli"))
                    Return False
                ElseIf NTSCStr(dtrTemp("ac_richcli")) = "N" And NTSCInt(dtrT("pa2_codcli")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228803491123047, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede un codice cliente/fornitore DARE uguale a 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_codcli"))
                    Return False
                End If

                ' strAccperi is upper-cased, but the branch below compares the raw flag value, so
                ' the date handling reacts only to exact "S" and "D".
                strAccperi = NTSCStr(dtrTemp("ac_accperi")).ToUpper
                ' Flag "S": the row's xx_datini and xx_datfin become the competence period, and
                ' they must differ. For example, start and end set to the same day are rejected
                ' here, while two different days are copied as start and end.
                If NTSCStr(dtrTemp("ac_accperi")) = "S" Then
                    If NTSCDate(dtrT("xx_datini")) = NTSCDate(dtrT("xx_datfin")) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228806961884765, "Il conto |" & dtrT("pa2_conto").ToString & "| richiede che le date di inizio e fine competenza siano diverse ")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx_datfin"))
                        Return False
                    End If
                    dtrT("pa2_datini") = dtrT("xx_datini")
                    dtrT("pa2_datfin") = dtrT("xx_datfin")
                ElseIf NTSCStr(dtrTemp("ac_accperi")) = "D" Then
                    dtrT("pa2_datini") = dtrT("xx_datini")
                    dtrT("pa2_datfin") = dtrT("xx_datini")
                Else
                    ' Any other flag value, including "N" or blank, keeps the registration date
                    ' for both ends, the same values written before the checks.
                    dtrT("pa2_datini") = dtrT("pa2_datreg")
                    dtrT("pa2_datfin") = dtrT("pa2_datreg")
                End If
                dtrTemp = Nothing

            Else

                ' The AVERE side mirrors the branch above column for column. It reads xx2_conto
                ' and the xx2_ analytic fields and writes xx2_datini/xx2_datfin. The competence
                ' period still comes from the shared xx_datini/xx_datfin, and the registration
                ' date from pa2_datreg.
                dtrT("xx2_datini") = dtrT("pa2_datreg")
                dtrT("xx2_datfin") = dtrT("pa2_datreg")

                ' Same account lookup as the DARE side, but on xx2_conto; a missing account ends
                ' in the Catch block as above.
                oCldPria.ValCodiceDb(dtrT("xx2_conto").ToString, strDittaCorrente, "ANAGCA", "N", "", dtbTemp, "", "", "")
                dtrTemp = dtbTemp.Rows(0)

                ' Same pairing rules as the DARE checks, with messages and SETFOCUS targets naming
                ' the xx2_ columns.
                If NTSCStr(dtrTemp("ac_richcena")) = "S" And NTSCInt(dtrT("xx2_codcena")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825073984375, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede un codice centro AVERE diverso da 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_codcena"))
                    Return False
                ElseIf NTSCStr(dtrTemp("ac_richcena")) = "N" And NTSCInt(dtrT("xx2_codcena")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825101093750, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede un codice centro AVERE uguale a 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_codcena"))
                    Return False
                End If

                If NTSCStr(dtrTemp("ac_richcfam")) = "S" And NTSCStr(dtrT("xx2_codcfam")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825116855468, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede un codice linea/famiglia AVERE diverso da ' '")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_codcfam"))
                    Return False
                ElseIf NTSCStr(dtrTemp("ac_richcfam")) = "N" And NTSCStr(dtrT("xx2_codcfam")).Trim <> "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825140615234, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede un codice linea/famiglia AVERE uguale a ' '")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_codcfam"))
                    Return False
                End If

                If NTSCStr(dtrTemp("ac_richcomm")) = "S" And NTSCInt(dtrT("xx2_commeca")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825155742187, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede un codice commessa AVERE diverso da 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_commeca"))
                    Return False
                ElseIf NTSCStr(dtrTemp("ac_richcomm")) = "N" And NTSCInt(dtrT("xx2_commeca")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825173173828, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede un codice commessa AVERE uguale a 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_commeca"))
                    Return False
                End If

                If NTSCStr(dtrTemp("ac_richdivi")) = "S" And NTSCInt(dtrT("xx2_coddivi")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825184775390, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede un codice divisione AVERE diverso da 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_coddivi"))
                    Return False
                ElseIf NTSCStr(dtrTemp("ac_richdivi")) = "N" And NTSCInt(dtrT("xx2_coddivi")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825223652343, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede un codice divisione AVERE uguale a 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_coddivi"))
                    Return False
                End If

                If NTSCStr(dtrTemp("ac_richstab")) = "S" And NTSCInt(dtrT("xx2_codstab")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825235175781, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede un codice stabilimento/filiale/negozio AVERE diverso da 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_codstab"))
                    Return False
                ElseIf NTSCStr(dtrTemp("ac_richstab")) = "N" And NTSCInt(dtrT("xx2_codstab")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825253017578, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede un codice stabilimento/filiale/negozio AVERE uguale a 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_codstab"))
                    Return False
                End If

                If NTSCStr(dtrTemp("ac_richarti")) = "S" And NTSCStr(dtrT("xx2_codart")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825268457031, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede un codice articolo AVERE diverso da ''")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_codart"))
                    Return False
                ElseIf NTSCStr(dtrTemp("ac_richarti")) = "N" And NTSCStr(dtrT("xx2_codart")).Trim <> "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825294941406, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede un codice articolo AVERE uguale a ''")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_codart"))
                    Return False
                End If

                If NTSCStr(dtrTemp("ac_richcli")) = "S" And NTSCInt(dtrT("xx2_codcli")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825308056640, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede un codice cliente/fornitore AVERE diverso da 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_codcli"))
                    Return False
                ElseIf NTSCStr(dtrTemp("ac_richcli")) = "N" And NTSCInt(dtrT("xx2_codcli")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825320615234, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede un codice cliente/fornitore AVERE uguale a 0 ")))
                    ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_codcli"))
                    Return False
                End If

                strAccperi = NTSCStr(dtrTemp("ac_accperi")).ToUpper
                If NTSCStr(dtrTemp("ac_accperi")) = "S" Then
                    ' The focus target is xx_datfin in both branches, because both sides share the
                    ' same competence date inputs.
                    If NTSCDate(dtrT("xx_datini")) = NTSCDate(dtrT("xx_datfin")) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228825334296875, "Il conto |" & dtrT("xx2_conto").ToString & "| richiede che le date di inizio e fine competenza siano diverse ")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx_datfin"))
                        Return False
                    End If
                    dtrT("xx2_datini") = dtrT("xx_datini")
                    dtrT("xx2_datfin") = dtrT("xx_datfin")
                ElseIf NTSCStr(dtrTemp("ac_accperi")) = "D" Then
                    dtrT("xx2_datini") = dtrT("xx_datini")
                    dtrT("xx2_datfin") = dtrT("xx_datini")
                Else
                    dtrT("xx2_datini") = dtrT("pa2_datreg")
                    dtrT("xx2_datfin") = dtrT("pa2_datreg")
                End If
                dtrTemp = Nothing

            End If

            ' Reached only when every check passed and the competence dates have been written into
            ' the row.
            Return True

        Catch ex As Exception
            ' When GestErrorCallThrow is true, the error formatted by GestError is rethrown as an
            ' NTSException for the caller to handle.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            End If
            ' Otherwise the formatted error is sent as a remote event and Exit Try leaves the
            ' block. Since no Return follows, the function yields the Boolean default False.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Exit Try
        Finally
            ' Runs after every Return as well as after errors, emptying the lookup table; dtrTemp
            ' was already set to Nothing on the paths that reach the date assignment.
            dtbTemp.Clear()
        End Try

    End Function

End Class
