' Manages the grid of rows from the TABCIVA table. On load, the form sets an extra-module flag,
' asks oCleCiva to fill dsCiva and binds the table through dcCiva to the grid. It then uses
' oCallParams to start a new row or to move to a given code. Salva gates both closing the form and
' committing an edited row. The zoom handler opens a child window with parameters taken from the
' current row.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__SQL
Partial Public Class FRM__CIVA
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Errors raised while disposing are swallowed, so closing always finishes.
    ''' </summary>
    Public Sub FRM__CIVA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            dcCiva.Dispose()
            If Not (dsCiva Is Nothing) Then dsCiva.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub FRM__CIVA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A False from Salva cancels the close so pending edits stay on screen. An exception
            ' is only logged and leaves the close allowed.
            If Not Salva() Then e.Cancel = True
        Catch ex As Exception
            Dim strMessErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub FRM__CIVA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'abilitazione moduli extra
            oCleCiva.bSpesometro = ((oMenu.ModuliExtDittaDitt(DittaCorrente) And 256) <> 0 OrElse (oMenu.ModuliExtDittaDitt(DittaCorrente) And 16) <> 0)
            InitControls()

            ' If Apri fails, the form closes without binding anything.
            If oCleCiva.Apri(DittaCorrente, dsCiva) Then
                dcCiva.DataSource = dsCiva.Tables("TABCIVA")
                ' Marks the freshly loaded rows as unchanged, so only later user edits count as
                ' pending changes.
                dsCiva.AcceptChanges()

                Me.grCiva.DataSource = dcCiva

                Me.GctlSetRoules()

                Dim i As Integer

                If Not oCallParams Is Nothing Then
                    ' strParam starts with a five-character verb. "NUOV;" opens a new row if
                    ' inserts are allowed. For anything else, the text from character 6 on is a
                    ' code to locate, so "APRI;12" moves to the row whose tb_codciva is "12".
                    If Microsoft.VisualBasic.Left(oCallParams.strParam, 5) = "NUOV;" Then
                        If Me.grvCiva.NTSAllowInsert Then
                            grvCiva.NTSNuovo("")
                        End If
                    ElseIf Mid(oCallParams.strParam, 6) <> "" Then
                        ' This is a linear scan. If no row matches, the current position is left
                        ' unchanged.
                        For i = 0 To dcCiva.List.Count - 1
                            If DirectCast(dcCiva.Item(i), System.Data.DataRowView)("tb_codciva").ToString = Mid(oCallParams.strParam, 6) Then
                                dcCiva.Position = i
                                Exit For
                            End If
                        Next
                    End If
                End If
            Else
                Me.Close()
            End If
            ' In FRIENDLY mode, these fields are hidden regardless of the loaded data.
            If FRIENDLY Then

                Me.tb_aliqmono.Visible = False
                Me.tb_tipel.Visible = False
                Me.tb_codtpel.Visible = False
                Me.xx_codtpel.Visible = False
                Me.tb_monofissa.Visible = False
                Me.tb_percomp.Visible = False
                Me.tb_vp11.Visible = False
                Me.tb_vp12.Visible = False
                Me.tb_vp21.Visible = False
                Me.tb_vp22.Visible = False

                Me.tb_mvcodiva.Visible = False
                Me.xx_mvcodiva.Visible = False
                Me.tb_tpaggpl.Visible = False
                Me.tb_art73t.Visible = False
                Me.tb_aliqdetr.Visible = False
                Me.tb_codindetr.Visible = False
                Me.xx_codindetr.Visible = False
                Me.tb_coddetr.Visible = False
                Me.xx_coddetr.Visible = False
                Me.tb_aliqagr.Visible = False
                Me.tb_codagr.Visible = False
                Me.xx_codagr.Visible = False
                Me.tb_art838.Visible = False
                Me.tb_codteor.Visible = False
                Me.xx_codteor.Visible = False
                Me.tb_passint.Visible = False
                Me.tb_rilanven.Visible = False
                Me.tb_rilanacq.Visible = False
                Me.tb_estrdat1.Visible = False
                Me.tb_codcivaal.Visible = False
                Me.tb_volaff.Visible = False
                Me.tb_espror.Visible = False

            End If


        Catch ex As Exception
            Dim strMessErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Sub grvCiva_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvCiva.NTSFocusedRowChanged
        Try
            ' A nonzero code means the focused row already exists, so its key is locked. A zero or
            ' blank code, as on a new row, is handled by GctlSetVisEnab instead.
            If NTSCInt(grvCiva.GetFocusedRowCellValue(tb_codciva).ToString.Trim) <> 0 Then
                'riga esistente
                tb_codciva.Enabled = False
                'chiave non modificabile dopo il salvataggio
            Else
                GctlSetVisEnab(tb_codciva, False)
                'riga nuova
            End If
        Catch ex As Exception
            Dim strMessErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub grvCiva_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvCiva.NTSBeforeRowUpdate
        Try
            ' Refusing the update keeps the focus on the row until Salva succeeds.
            If Not Salva() Then
                e.Allow = False
            End If
        Catch ex As Exception
            Dim strMessErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Sub tb_codtpel_NTSZoomGest(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs) Handles tb_codtpel.NTSZoomGest
        Dim oZoom As New CLE__CZOO
        Dim pMod As Boolean = True
        Dim ctlToPass As New Control
        Dim oCallParams As New CLE__CLDP
        Try
            ValidaLastControl()
            ' "OPEN" opens the child in non-editable mode with verb "APRI;". Any other event asks
            ' the child for a new record with "NUOV;".
            If e.TipoEvento = "OPEN" Then
                pMod = False
                oCallParams.strParam = "APRI;"
            Else
                oCallParams.strParam = "NUOV;"
            End If

            ' The final parameter has the form verb;tb_tipel;tb_codtpel, for example "APRI;A;5".
            oCallParams.strParam &= NTSCStr(grvCiva.NTSGetCurrentDataRow()("tb_tipel")) & ";"

            ctlToPass.Text = NTSCStr(grvCiva.NTSGetCurrentDataRow()("tb_codtpel"))

            oCallParams.strParam &= ctlToPass.Text
            'Call su zoomgest standard
            Call NTSZOOM.OpenChildGest(ctlToPass, "ZOOMTABSMEL", DittaCorrente, pMod, oCallParams)

            ' Marks the zoom as handled so no default zoom runs, then returns focus to the grid.
            e.ZoomHandled = True
            grCiva.Focus()
        Catch ex As Exception
            Dim strMessErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


End Class
