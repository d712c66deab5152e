' Loads and lays out a settings screen for reading terminal files: CaricaMaschera copies the
' stored values from oCleLsar into checkboxes, option buttons and text fields, then calls
' ImpostaCampi once to enable, disable or zero the fields for the chosen mode. bInLoad is the
' shared flag that holds ImpostaCampi back while those controls are being filled.
' ckEsis_CheckedChanged calls ImpostaCampi again when that checkbox is toggled. CaricaCombo binds
' cbImpostaFile to a default entry, the entries returned by GetImpostazioniFile and an optional
' new entry. Every method sends exceptions to GestError with the form and the oApp error settings.
#Region "Imports"
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLNSTSCRIPT

Imports SytaVan.CLE__CLDP

Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
#End Region

Partial Public Class FRMMGTERM
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Reapplies the enabling rules when ckEsis toggles, so edEsisDa, edEsisA, edPosEsis and
    ''' edDivEsis follow the checkbox; any exception is reported through GestError and not passed
    ''' back to the event source.
    ''' </summary>
    Public Overridable Sub ckEsis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckEsis.CheckedChanged
        Try
            ImpostaCampi()
        Catch Err As Exception
            Dim nResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when it finishes or when it is skipped during loading; if an exception is
    ''' reported, the function falls through to the Boolean default of False.
    ''' </summary>
    Public Overridable Function ImpostaCampi() As Boolean
        Try
            ' CaricaMaschera sets checkboxes that raise CheckedChanged while other fields are
            ' still unfilled; returning here keeps the rules off that partial state until its
            ' single call at the end of loading.
            If bInLoad Then Return True

            ' Only the Enabled state changes here, so the Checked value of ckSilent survives when
            ' ckExecute is turned off and back on.
            If ckExecute.Checked Then
                ckSilent.Enabled = True
                cmdCommand.Enabled = True

            Else
                ckSilent.Enabled = False
                cmdCommand.Enabled = False

            End If
            ' In opFixed mode each Pos field is set to "0" and disabled, and the Da/A pair is
            ' enabled only when its group checkbox is on; a group that is off has all three fields
            ' zeroed and disabled, e.g. ckLotto off leaves edPosLotto, edLottoDa and edLottoA at
            ' "0".
            If opFixed.Checked Then
                ' The article group has no checkbox, so in this mode edArtDa and edArtA are always
                ' enabled.
                edPosArt.Text = "0"
                edPosArt.Enabled = False
                edArtDa.Enabled = True
                edArtA.Enabled = True
                If ckFase.Checked Then
                    edPosFase.Text = "0"
                    edPosFase.Enabled = False
                    edFaseDa.Enabled = True
                    edFaseA.Enabled = True

                Else
                    edPosFase.Text = "0"
                    edPosFase.Enabled = False
                    edFaseDa.Text = "0"
                    edFaseDa.Enabled = False
                    edFaseA.Text = "0"
                    edFaseA.Enabled = False

                End If
                If ckCom.Checked Then
                    edPosCom.Text = "0"
                    edPosCom.Enabled = False
                    edComDa.Enabled = True
                    edComA.Enabled = True

                Else
                    edPosCom.Text = "0"
                    edPosCom.Enabled = False
                    edComDa.Text = "0"
                    edComDa.Enabled = False
                    edComA.Text = "0"
                    edComA.Enabled = False

                End If
                If ckLotto.Checked Then
                    edPosLotto.Text = "0"
                    edPosLotto.Enabled = False
                    edLottoDa.Enabled = True
                    edLottoA.Enabled = True

                Else
                    edPosLotto.Text = "0"
                    edPosLotto.Enabled = False
                    edLottoDa.Text = "0"
                    edLottoDa.Enabled = False
                    edLottoA.Text = "0"
                    edLottoA.Enabled = False

                End If
                If ckUbic.Checked Then
                    edPosUbic.Text = "0"
                    edPosUbic.Enabled = False
                    edUbicDa.Enabled = True
                    edUbicA.Enabled = True

                Else
                    edPosUbic.Text = "0"
                    edPosUbic.Enabled = False
                    edUbicDa.Text = "0"
                    edUbicDa.Enabled = False
                    edUbicA.Text = "0"
                    edUbicA.Enabled = False

                End If
                If ckMatr.Checked Then
                    edPosMatr.Text = "0"
                    edPosMatr.Enabled = False
                    edMatrDa.Enabled = True
                    edMatrA.Enabled = True

                Else
                    edPosMatr.Text = "0"
                    edPosMatr.Enabled = False
                    edMatrDa.Text = "0"
                    edMatrDa.Enabled = False
                    edMatrA.Text = "0"
                    edMatrA.Enabled = False

                End If

                ' edDivEsis follows ckEsis in both modes, but its text is never reset, so it keeps
                ' the value loaded from nTermDivEsis.
                If ckEsis.Checked Then
                    edPosEsis.Text = "0"
                    edPosEsis.Enabled = False
                    edEsisDa.Enabled = True
                    edEsisA.Enabled = True
                    edDivEsis.Enabled = True
                Else
                    edPosEsis.Text = "0"
                    edPosEsis.Enabled = False
                    edEsisDa.Text = "0"
                    edEsisDa.Enabled = False
                    edEsisA.Text = "0"
                    edEsisA.Enabled = False
                    edDivEsis.Enabled = False
                End If

                ' The separator is forced to ";" and locked in this mode, which replaces any
                ' separator that was loaded or typed earlier.
                edSepField.Text = ";"
                edSepField.Enabled = False

            Else
                ' When opFixed is not checked the roles flip: the Pos fields are the editable ones
                ' and every Da/A pair is zeroed and disabled, whether its group is on or off.
                edPosArt.Enabled = True
                edArtDa.Text = "0"

                edArtDa.Enabled = False

                edArtA.Text = "0"
                edArtA.Enabled = False
                ' A Pos field whose group is on keeps its current text; only a group that is off
                ' gets its Pos field reset to "0".
                If ckFase.Checked Then
                    edPosFase.Enabled = True
                    edFaseDa.Text = "0"
                    edFaseDa.Enabled = False

                    edFaseA.Text = "0"
                    edFaseA.Enabled = False

                Else
                    edPosFase.Text = "0"
                    edPosFase.Enabled = False
                    edFaseDa.Text = "0"
                    edFaseDa.Enabled = False
                    edFaseA.Text = "0"
                    edFaseA.Enabled = False

                End If
                If ckCom.Checked Then
                    edPosCom.Enabled = True

                    edComDa.Text = "0"
                    edComDa.Enabled = False

                    edComA.Text = "0"
                    edComA.Enabled = False
                Else
                    edPosCom.Text = "0"
                    edPosCom.Enabled = False
                    edComDa.Text = "0"
                    edComDa.Enabled = False
                    edComA.Text = "0"
                    edComA.Enabled = False

                End If
                If ckLotto.Checked Then
                    edPosLotto.Enabled = True
                    edLottoDa.Text = "0"
                    edLottoDa.Enabled = False
                    edLottoA.Text = "0"
                    edLottoA.Enabled = False
                Else
                    edPosLotto.Text = "0"
                    edPosLotto.Enabled = False
                    edLottoDa.Text = "0"
                    edLottoDa.Enabled = False

                    edLottoA.Text = "0"
                    edLottoA.Enabled = False

                End If
                If ckUbic.Checked Then
                    edPosUbic.Enabled = True

                    edUbicDa.Text = "0"
                    edUbicDa.Enabled = False

                    edUbicA.Text = "0"
                    edUbicA.Enabled = False

                Else

                    edPosUbic.Text = "0"
                    edPosUbic.Enabled = False
                    edUbicDa.Text = "0"
                    edUbicDa.Enabled = False
                    edUbicA.Text = "0"
                    edUbicA.Enabled = False

                End If
                If ckMatr.Checked Then
                    edPosMatr.Enabled = True

                    edMatrDa.Text = "0"
                    edMatrDa.Enabled = False

                    edMatrA.Text = "0"
                    edMatrA.Enabled = False

                Else

                    edPosMatr.Text = "0"
                    edPosMatr.Enabled = False
                    edMatrDa.Text = "0"
                    edMatrDa.Enabled = False

                    edMatrA.Text = "0"
                    edMatrA.Enabled = False

                End If
                If ckEsis.Checked Then
                    edPosEsis.Enabled = True

                    edEsisDa.Text = "0"
                    edEsisDa.Enabled = False

                    edEsisA.Text = "0"
                    edEsisA.Enabled = False

                    edDivEsis.Enabled = True

                Else
                    edPosEsis.Text = "0"
                    edPosEsis.Enabled = False
                    edEsisDa.Text = "0"
                    edEsisDa.Enabled = False

                    edEsisA.Text = "0"
                    edEsisA.Enabled = False
                    edDivEsis.Enabled = False

                End If
                ' Re-enabled without resetting the text, so it shows either the loaded
                ' strTermFieldSep or the ";" left by an earlier opFixed pass.
                edSepField.Enabled = True

            End If
            Return True
        Catch Err As Exception
            Dim nResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Builds a two-column lookup (cod as value, val as display) whose first row is always
    ''' "Terminale" shown as "(Predefinito)"; rows from GetImpostazioniFile and strNew show their
    ''' text from the 11th character on.
    ''' </summary>
    Public Overridable Sub CaricaCombo(ByVal strNew As String)
        Dim objDTlk As New DataTable
        Dim dt As New DataTable
        Try
            Try
                objDTlk.Columns.Add("cod", GetType(String))
                objDTlk.Columns.Add("val", GetType(String))
                objDTlk.Rows.Add(New Object() {"Terminale", "(Predefinito)"})

                ' If GetImpostazioniFile returns False, the combo holds only the default row, plus
                ' strNew when it is given.
                If oCleLsar.GetImpostazioniFile(dt) Then

                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim dr As DataRow = dt.Rows(i)
                        ' Mid is 1-based, so for rp_liv2 "ABCDEFGHIJKLM" the display is "KLM"; a
                        ' value of 10 characters or fewer displays as an empty string.
                        objDTlk.Rows.Add(New Object() {NTSCStr(dr("rp_liv2")), Mid(NTSCStr(dr("rp_liv2")), 11)})
                        dr = Nothing
                    Next
                End If

                ' strNew is appended without comparing it to the rows already added, so a name
                ' that already exists shows up twice; a Nothing strNew fails on Trim, goes to
                ' GestError and leaves the combo unbound.
                If strNew.Trim <> "" Then
                    objDTlk.Rows.Add(New Object() {strNew, Mid(strNew, 11)})
                End If
                ' Marks all rows as unchanged before the table becomes the combo's data source.
                objDTlk.AcceptChanges()

                cbImpostaFile.DataSource = objDTlk
                cbImpostaFile.ValueMember = "cod"
                cbImpostaFile.DisplayMember = "val"

            Catch Err As Exception
                Dim nResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

            End Try
        Finally
            ' Only the scratch table dt is disposed here; objDTlk stays alive because
            ' cbImpostaFile is bound to it.
            dt.Clear()
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the controls from oCleLsar's Term values and then calls ImpostaCampi once with bInLoad
    ''' cleared.
    ''' </summary>
    Public Overridable Sub CaricaMaschera()
        Try
            Me.Cursor = Cursors.WaitCursor

            ' When TerminaleLeggiCheck fails for oCallParams.strNomProg, the form closes without
            ' loading anything; the Finally block still restores the cursor.
            If Not oCleLsar.TerminaleLeggiCheck(oCallParams.strNomProg) Then
                Me.Close()
                Exit Sub
            End If

            ' Set only after the check passes, so each Checked assignment below that raises
            ' CheckedChanged reaches ImpostaCampi and returns at once.
            bInLoad = True
            ' lbCommand and ckSilent are set only when execution is on; otherwise they keep
            ' whatever values they already have.
            If oCleLsar.bTermExecute Then
                ckExecute.Checked = True
                lbCommand.Text = oCleLsar.strTermCommand
                If oCleLsar.bTermSilent Then
                    ckSilent.Checked = True

                Else
                    ckSilent.Checked = False

                End If
            Else
                ckExecute.Checked = False

            End If
            edNomeFile.Text = oCleLsar.strTermFileName


            If oCleLsar.bTermDeleteAfter Then
                ckDelFile.Checked = True

            Else
                ckDelFile.Checked = False

            End If

            If oCleLsar.bTermIgnoreFirstRow Then
                ckIgnore1rk.Checked = True
            Else
                ckIgnore1rk.Checked = False


            End If
            If oCleLsar.bTermShowLogErr Then

                ckShowLog.Checked = True
            Else

                ckShowLog.Checked = False


            End If
            If oCleLsar.bTermFase Then
                ckFase.Checked = True
            Else
                ckFase.Checked = False
            End If
            If oCleLsar.bTermCom Then
                ckCom.Checked = True
            Else
                ckCom.Checked = False
            End If
            If oCleLsar.bTermLotto Then
                ckLotto.Checked = True
            Else
                ckLotto.Checked = False
            End If
            If oCleLsar.bTermUbic Then
                ckUbic.Checked = True
            Else
                ckUbic.Checked = False
            End If
            If oCleLsar.bTermMatr Then
                ckMatr.Checked = True
            Else
                ckMatr.Checked = False
            End If
            If oCleLsar.bTermEsis Then
                ckEsis.Checked = True
            Else
                ckEsis.Checked = False
            End If

            ' Only "X", "C" and "B" select an option button; any other code leaves all three as
            ' they are.
            Select Case oCleLsar.strTermTipoArt
                Case "X"
                    opCodartBarcodeCodarfo.Checked = True
                Case "C"
                    opCodart.Checked = True
                Case "B"
                    opBarcode.Checked = True
            End Select
            edDecSep.Text = oCleLsar.strTermDecimalSep
            ' Any type other than "F" selects opDelim and loads the stored separator; for "F",
            ' edSepField is not loaded, and ImpostaCampi then sets it to ";".
            Select Case oCleLsar.strTermFileType
                Case "F"
                    opFixed.Checked = True
                Case Else
                    opDelim.Checked = True
                    edSepField.Text = oCleLsar.strTermFieldSep
            End Select
            ' All Pos, Da and A values are loaded whatever the mode; the ImpostaCampi call below
            ' then overwrites with "0" those that do not apply, e.g. in opFixed mode every edPos
            ' field is shown as "0".
            edPosArt.Text = oCleLsar.nTermCodartPos.ToString
            edPosFase.Text = oCleLsar.nTermFasePos.ToString
            edPosCom.Text = oCleLsar.nTermComPos.ToString
            edPosLotto.Text = oCleLsar.nTermLottoPos.ToString
            edPosUbic.Text = oCleLsar.nTermUbicPos.ToString
            edPosMatr.Text = oCleLsar.nTermMatrPos.ToString
            edPosEsis.Text = oCleLsar.nTermEsisPos.ToString

            edArtDa.Text = oCleLsar.nTermCodartStart.ToString
            edFaseDa.Text = oCleLsar.nTermFaseStart.ToString
            edComDa.Text = oCleLsar.nTermComStart.ToString
            edLottoDa.Text = oCleLsar.nTermLottoStart.ToString
            edUbicDa.Text = oCleLsar.nTermUbicStart.ToString
            edMatrDa.Text = oCleLsar.nTermMatrStart.ToString
            edEsisDa.Text = oCleLsar.nTermEsisStart.ToString

            edArtA.Text = oCleLsar.nTermCodartStop.ToString
            edFaseA.Text = oCleLsar.nTermFaseStop.ToString
            edComA.Text = oCleLsar.nTermComStop.ToString
            edLottoA.Text = oCleLsar.nTermLottoStop.ToString
            edUbicA.Text = oCleLsar.nTermUbicStop.ToString
            edMatrA.Text = oCleLsar.nTermMatrStop.ToString
            edEsisA.Text = oCleLsar.nTermEsisStop.ToString

            edDivEsis.Text = oCleLsar.nTermDivEsis.ToString

            ' Must be cleared before the call, or ImpostaCampi would return without applying any
            ' rule.
            bInLoad = False
            ImpostaCampi()
        Catch Err As Exception
            Dim nResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The cursor is restored on every path, including the early close and any error
            ' reported by GestError.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
