' Fills and drives a form that shows, for the row in dtrArti or the row passed in
' oCallParams.ctlPar2, a picture read from the ARTICO record and grids that oCleGsre.CompilaGrigla
' builds into dsArti. RiempiGriglie is the single fill path. The one-shot timer and each validated
' change of edEc_codart call it, and it rebuilds the image, grid tables and bindings each time.
' cmdEsci undoes the edit on dtrArti using oItemArray, while cmdConferma sets bOk before closing.
' The arrow buttons act only on the grid view that holds focus, and every handler reports
' exceptions through GestError instead of rethrowing them.
Imports System.Windows
Imports System.IO
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__CSTABASE
Imports SytaVan.CLE__STRINGAEST
Imports SytaVan.CLE__TABGENATTRIB
Imports SytaVan.CLE__ARTICO
Imports SytaVan.COSTANTI
Imports SytaVan.CLERECORE

Partial Public Class FRMREARTI
    Inherits FRM__CHIL


    ''' <summary>
    ''' Copy of dtrArti's values to restore on exit; when Nothing, cmdEsci deletes dtrArti instead
    ''' of restoring it.
    ''' </summary>
    Public oItemArray As Object()

    Public Overridable Sub cmdGiu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGiu.Click
        Try
            ' Each view is tested on its own, so only the one holding focus moves to its next row;
            ' with none focused the button does nothing.
            If grvColl.Focused Then grvColl.MoveNext()
            If grvGiac.Focused Then grvGiac.MoveNext()
            If grvScon.Focused Then grvScon.MoveNext()
            If grvProm.Focused Then grvProm.MoveNext()
            If grvList.Focused Then grvList.MoveNext()
        Catch ex As Exception
            Dim sRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdDx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDx.Click
        Try
            ' Same focus rule as cmdGiu_Click, moving to the next column instead of the next row.
            If grvColl.Focused Then grvColl.NTSMoveNextColunn()
            If grvGiac.Focused Then grvGiac.NTSMoveNextColunn()
            If grvScon.Focused Then grvScon.NTSMoveNextColunn()
            If grvProm.Focused Then grvProm.NTSMoveNextColunn()
            If grvList.Focused Then grvList.NTSMoveNextColunn()
        Catch ex As Exception
            Dim sRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when CompilaGrigla fails or any step throws, after reporting the error and
    ''' leaving whatever was already bound; returns True only after all grids are bound.
    ''' </summary>
    Public Overridable Function RiempiGriglie(ByVal dtrRow As DataRow) As Boolean
        Dim dttPath As New DataTable()
        Dim sErr As String = ""

        Try
            pnImage.Visible = False
            ' The previous picture is disposed before it is dropped, so repeated calls do not pile
            ' up bitmaps; the panel stays hidden unless a new image loads.
            If Not (pbArti.Image Is Nothing) Then pbArti.Image.Dispose()
            pbArti.Image = Nothing

            If oMenu.ValCodiceDb(NTSCStr(dtrRow.Item("ec_codart")), DittaCorrente, "ARTICO", "S", "", dttPath, "", "", "") Then
                ' ar_gif2 is preferred, and ar_gif1 is used only when ar_gif2 is blank; sErr is
                ' reused to hold the file name and then the full path.
                sErr = NTSCStr(dttPath.Rows(0).Item("ar_gif2"))
                If sErr.Trim = "" Then sErr = NTSCStr(dttPath.Rows(0).Item("ar_gif1"))
                If sErr.Trim <> "" Then
                    pbArti.Size = pnImage.Size
                    pbArti.Location = New Point(0, 0)

                    sErr = oCleGsre.SetImagesDir & sErr
                    If File.Exists(sErr) Then
                        ' The file bitmap is copied into a new Bitmap and then disposed, so the
                        ' shown image does not keep the file open.
                        Using bmpFile As New Bitmap(sErr)
                            pbArti.Image = New Bitmap(bmpFile)
                        End Using

                        ' For a panel wider than tall, height is first fitted to the panel width
                        ' and capped, then width is derived from the panel height; if that width
                        ' overflows, width is capped and height is recomputed. Example: a 400x200
                        ' panel and an 800x600 image give height 300, capped to 200, then width
                        ' 200*800/600, about 267, which fits, so the result is 267x200 and keeps
                        ' the 4:3 ratio.
                        If pnImage.Width > pnImage.Height Then
                            pbArti.Height = NTSCInt(pnImage.Width * pbArti.Image.Height / pbArti.Image.Width)
                            If pbArti.Height > pnImage.Height Then
                                pbArti.Height = pnImage.Height
                            End If

                            pbArti.Width = NTSCInt(pnImage.Height * pbArti.Image.Width / pbArti.Image.Height)

                            If pbArti.Width > pnImage.Width Then
                                pbArti.Width = pnImage.Width
                                pbArti.Height = NTSCInt(pnImage.Width * pbArti.Image.Height / pbArti.Image.Width)
                            End If
                        Else
                            ' Tall or square panel: mirror of the branch above, fitting width to
                            ' the panel height first, then height to the panel width, and
                            ' recomputing width if the height had to be capped.
                            pbArti.Width = NTSCInt(pnImage.Height * pbArti.Image.Width / pbArti.Image.Height)
                            If pbArti.Width > pnImage.Width Then
                                pbArti.Width = pnImage.Width
                            End If

                            pbArti.Height = NTSCInt(pnImage.Width * pbArti.Image.Height / pbArti.Image.Width)

                            If pbArti.Height > pnImage.Height Then
                                pbArti.Height = pnImage.Height
                                pbArti.Width = NTSCInt(pnImage.Height * pbArti.Image.Width / pbArti.Image.Height)
                            End If
                        End If
                    End If
                End If
            End If

            If Not (pbArti.Image Is Nothing) Then pnImage.Visible = True

            ' CompilaGrigla fills the dsArti tables from dtrRow; on failure no grid is rebound and
            ' the image set above stays.
            If Not oCleGsre.CompilaGrigla(dtrRow, dsArti) Then Return False

            ' Accepting changes here, and on each table after its colour loop, leaves the rows
            ' Unchanged so the added backcolor_row values are not tracked as edits.
            dsArti.AcceptChanges()

            '------------------------------------------------------------------------------
            ' COLL
            '------------------------------------------------------------------------------
            dsArti.Tables("COLL").Columns.Add("backcolor_row", GetType(System.Int32))
            ' Rows with apa_tipo = S get the pale green ARGB value and others get -1; GIAC, LIST
            ' and SCON follow the same pattern with their own flag columns and colour.
            For Each dtrRow1 As DataRow In dsArti.Tables("COLL").Rows
                If NTSCStr(dtrRow1("apa_tipo")) = "S" Then
                    dtrRow1("backcolor_row") = Color.PaleGreen.ToArgb
                Else
                    dtrRow1("backcolor_row") = -1
                End If
            Next
            dsArti.Tables("COLL").AcceptChanges()
            ' The table is bound through dcColl rather than directly to grColl; the other grids
            ' follow the same order.
            dcColl.DataSource = dsArti.Tables("COLL")
            grColl.DataSource = dcColl

            '------------------------------------------------------------------------------
            ' GIAC
            '------------------------------------------------------------------------------
            dsArti.Tables("GIAC").Columns.Add("backcolor_row", GetType(System.Int32))
            For Each dtrRow1 As DataRow In dsArti.Tables("GIAC").Rows
                If NTSCStr(dtrRow1("xx_proprio")) = "S" Then
                    dtrRow1("backcolor_row") = Color.BlanchedAlmond.ToArgb
                Else
                    dtrRow1("backcolor_row") = -1
                End If
            Next
            dsArti.Tables("GIAC").AcceptChanges()
            dcGiac.DataSource = dsArti.Tables("GIAC")
            grGiac.DataSource = dcGiac

            '------------------------------------------------------------------------------
            ' LIST
            '------------------------------------------------------------------------------
            dsArti.Tables("LIST").Columns.Add("backcolor_row", GetType(System.Int32))
            For Each dtrRow1 As DataRow In dsArti.Tables("LIST").Rows
                If NTSCStr(dtrRow1("xx_colorl")) = "S" Then
                    dtrRow1("backcolor_row") = Color.BlanchedAlmond.ToArgb
                Else
                    dtrRow1("backcolor_row") = -1
                End If
            Next
            dsArti.Tables("LIST").AcceptChanges()
            dcList.DataSource = dsArti.Tables("LIST")
            grList.DataSource = dcList

            '------------------------------------------------------------------------------
            ' SCON
            '------------------------------------------------------------------------------
            dsArti.Tables("SCON").Columns.Add("backcolor_row", GetType(System.Int32))
            For Each dtrRow1 As DataRow In dsArti.Tables("SCON").Rows
                If NTSCStr(dtrRow1("xx_colors")) = "S" Then
                    dtrRow1("backcolor_row") = Color.BlanchedAlmond.ToArgb
                Else
                    dtrRow1("backcolor_row") = -1
                End If
            Next
            dsArti.Tables("SCON").AcceptChanges()
            dcScon.DataSource = dsArti.Tables("SCON")
            grScon.DataSource = dcScon

            '------------------------------------------------------------------------------
            ' PROM
            '------------------------------------------------------------------------------
            If oCleGsre.bModGPE Then
                ' PROM gets no colour column and is bound only when oCleGsre.bModGPE is set;
                ' otherwise grProm keeps its previous data source.
                dcProm.DataSource = dsArti.Tables("PROM")
                grProm.DataSource = dcProm
            End If

            ' Focused-row highlighting is turned off on all five views after every successful
            ' fill.
            grvColl.OptionsSelection.EnableAppearanceFocusedRow = False
            grvProm.OptionsSelection.EnableAppearanceFocusedRow = False
            grvScon.OptionsSelection.EnableAppearanceFocusedRow = False
            grvGiac.OptionsSelection.EnableAppearanceFocusedRow = False
            grvList.OptionsSelection.EnableAppearanceFocusedRow = False
            Return True
        Catch ex As Exception
            Dim sRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return False
    End Function

    Public Overridable Sub tmTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' RiempiGriglie handles its own errors, so the timer is stopped and disposed after the
            ' first tick whatever the outcome, making this a one-shot fill.
            Me.RiempiGriglie(oCallParams.ctlPar2)

            CType(sender, Timer).Stop()
            CType(sender, Timer).Dispose()
        Catch ex As Exception
            Dim sRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
        Try
            ' With no saved values the line is removed: the first AcceptChanges makes the row
            ' Unchanged so Delete marks it Deleted, and the second AcceptChanges drops it from
            ' dttArti. Both calls also commit any other pending changes in dttArti.
            If oItemArray Is Nothing Then
                dttArti.AcceptChanges()
                dtrArti.Delete()
                dttArti.AcceptChanges()
            Else
                ' The line had a code when the form opened: the saved values are written back and
                ' the line stays, also one added since the last save.
                dtrArti.ItemArray = oItemArray
            End If

            ' The form closes in both cases, and bOk is left as it was.
            Me.Close()
        Catch ex As Exception
            Dim sRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            ' ValidaLastControl runs before bOk is set and the form closes; if it throws,
            ' GestError reports it and the form stays open with bOk unchanged.
            Me.ValidaLastControl()

            bOk = True
            Me.Close()
        Catch ex As Exception
            Dim sRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edEc_codart_ValidatedAndChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEc_codart.ValidatedAndChanged
        Try
            ' Each validated change of the code reloads the image and grids from dtrArti.
            Me.RiempiGriglie(dtrArti)
        Catch ex As Exception
            Dim sRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub spMiddle_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles spMiddle.SplitterMoved
        ' When the move leaves spTop above 40, pnPromo shrinks by the shortfall; for example,
        ' spTop.Top = 25 adds -15 to pnPromo.Height.
        Try
            '! Top min = 40
            If spTop.Top < 40 Then pnPromo.Height += (spTop.Top - 40)
        Catch ex As Exception
            Dim sRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvColl_NTSFocusedColumnChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvColl.NTSFocusedColumnChanged
        Try
            ' The view stays enabled only while the xx_sel column has focus; moving to any other
            ' column disables grvColl.
            grvColl.Enabled = (e.FocusedColumn.Name = "xx_sel")
        Catch ex As Exception
            Dim sRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overrides Function NTSGetDataAutocompletamento(ByVal strTabName As String, strDescr As String, IsCrmUser As Boolean, ByRef dsOut As DataSet) As Boolean
        Try

            ' While edEc_codart holds focus the lookup is forced to ARTICO whatever table was
            ' asked for; other controls pass strTabName through unchanged.
            If Me.edEc_codart.ContainsFocus Then strTabName = "ARTICO"

            Return MyBase.NTSGetDataAutocompletamento(strTabName, strDescr, IsCrmUser, dsOut)

        Catch ex As Exception
            ' After an exception the function ends without a Return, so it yields False.
            Dim sRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

End Class
