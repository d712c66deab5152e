' Handles editing of the order rows grid and a few header fields, working on the shared business
' object oCleGsor: its header table dttET, its flags and its row methods. Cell edits either
' recompute the row's effective discounts through CalcolaSceffAppl or work back from the typed row
' value to the gross unit price. Row saves go through oCleGsor.RecordSalva before the grid commits
' a row. A focused-row change refreshes the item info boxes, the availability, the discounts, the
' unit-of-measure combo and the item-code cell, in that order. A focused-column change repeats the
' combo and cell steps. Every handler sends exceptions to GestError instead of raising them.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

#Region "Funzionalità varie e Inizializzazione"

#Region "Eventi Righe"


    ''' <summary>
    ''' Picks the branch from the grid's focused column name, upper-cased, not from the column
    ''' carried in e. Columns not listed fall to the empty Case Else and change nothing.
    ''' </summary>
    Public Overridable Sub grvRighe_NTSCellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvRighe.NTSCellValueChanged
        Dim currRowRighe As DataRow
        Dim nVociForf As Decimal
        Dim strColonna As String = ""

        Dim strMsg As String = ""
        Dim nPrezzoLordo As Decimal = 0
        Dim nImpScont As Decimal = 0

        Try

            strColonna = grvRighe.FocusedColumn.Name

            Select Case strColonna.ToUpper

                Case "EC_CODART"

                    ' The row is identified by its ec_riga value, converted to Integer.
                    CalcolaSceffAppl(CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga).ToString))

                Case "EC_SCONT1", "EC_SCONT2", "EC_SCONT3", "EC_SCONT4", "EC_SCONT5", "EC_SCONT6", "EC_PREZZO", "EC_PREZVALC", "EC_PREZIVA", "EC_STASINO", "EC_CODIVA"

                    CalcolaSceffAppl(CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga).ToString))

                Case "EC_VALOREMM"

                    currRowRighe = grvRighe.NTSGetCurrentDataRow

                    ' When the row has a value discount (ec_scontv) and the header flag et_scorpo
                    ' is "S", the discount and the row VAT code are passed to oCleGsor.Scorporo
                    ' along with nImpScont. Otherwise ec_scontv is used unchanged as nImpScont.
                    If CLN__STD.NTSCDec(currRowRighe("ec_scontv")) <> 0 And CLN__STD.NTSCStr(oCleGsor.dttET.Rows(0)("et_scorpo")) = "S" Then
                        oCleGsor.Scorporo(CLN__STD.NTSCDec(currRowRighe("ec_scontv")), _
                                          CLN__STD.NTSCInt(currRowRighe("ec_codiva")), _
                                          nImpScont, nVociForf, -1)
                    Else
                        nImpScont = CLN__STD.NTSCDec(currRowRighe("ec_scontv"))
                    End If

                    ' ec_umprz "S" means the value is divided by the number of packages (ec_colli)
                    ' instead of the quantity. In both branches a zero divisor yields a price of 0
                    ' instead of a division by zero.
                    If currRowRighe("ec_umprz").ToString <> "S" Then

                        If CLN__STD.NTSCDec(currRowRighe("ec_quant")) = 0 Then
                            nPrezzoLordo = 0
                        Else


                            ' Works back from the row value to the gross price. The row value is
                            ' divided by the quantity, multiplied by ec_perqta, then each row
                            ' discount is undone by dividing by (100-s)/100. nImpScont is
                            ' subtracted after all the row divisions, then the header discounts
                            ' et_scont1, et_scont2 and et_scopag are undone. Example: value 90,
                            ' quantity 10, perqta 1, scont1 10 and all else 0 gives 90/10 = 9,
                            ' then 9/0.9 = 10. Any 100% discount makes a divisor zero, which
                            ' throws and ends in the Catch.
                            nPrezzoLordo = CLN__STD.ArrDbl((CLN__STD.NTSCDec(currRowRighe("ec_valoremm")) / _
                                CLN__STD.NTSCDec(currRowRighe("ec_quant")) * _
                                CLN__STD.NTSCDec(currRowRighe("ec_perqta")) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont1"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont2"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont3"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont4"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont5"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont6"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scontp"))) / 100) - _
                                nImpScont) / _
                                ((100 - CLN__STD.NTSCDec(oCleGsor.dttET.Rows(0)("et_scont1"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(oCleGsor.dttET.Rows(0)("et_scont2"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(oCleGsor.dttET.Rows(0)("et_scopag"))) / 100), _
                                oMenu.TrovaNdecSuPrzUn(0))
                        End If

                    Else
                        'prezzo passato in collo e non in quantita

                        If CLN__STD.NTSCDec(currRowRighe("ec_colli")) = 0 Then
                            nPrezzoLordo = 0
                        Else


                            ' Same formula as the quantity branch, with ec_colli as the divisor.
                            ' The result is rounded by ArrDbl to the decimals given by
                            ' oMenu.TrovaNdecSuPrzUn(0).
                            nPrezzoLordo = CLN__STD.ArrDbl((CLN__STD.NTSCDec(currRowRighe("ec_valoremm")) / _
                                CLN__STD.NTSCDec(currRowRighe("ec_colli")) * _
                                CLN__STD.NTSCDec(currRowRighe("ec_perqta")) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont1"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont2"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont3"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont4"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont5"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scont6"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(currRowRighe("ec_scontp"))) / 100) - _
                                nImpScont) / _
                                ((100 - CLN__STD.NTSCDec(oCleGsor.dttET.Rows(0)("et_scont1"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(oCleGsor.dttET.Rows(0)("et_scont2"))) / 100) / _
                                ((100 - CLN__STD.NTSCDec(oCleGsor.dttET.Rows(0)("et_scopag"))) / 100), _
                                oMenu.TrovaNdecSuPrzUn(0))
                        End If

                    End If

                    ' Assigns only when the computed price differs, so an unchanged price leaves
                    ' the field untouched.
                    If Not CLN__STD.NTSCDec(currRowRighe("ec_prezzo")) = nPrezzoLordo Then
                        currRowRighe("ec_prezzo") = nPrezzoLordo
                    End If

                    ' Runs after the price is written, so oCleGsor.SettaValoriRiga receives the
                    ' row with its new ec_prezzo.
                    oCleGsor.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)

                    currRowRighe = Nothing

                Case Else

            End Select

        Catch ex As Exception
            Dim strError As String
            ' The error is logged and shown, and the edit is not undone.
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the focused row through oCleGsor.RecordSalva at the binding position
    ''' dcGsorRighe.Position. A False result or an exception sets e.Allow = False, so the grid does
    ''' not commit the row. No save happens while tsGsor is hidden, during a row delete
    ''' (bInDeleteRow) or while oCleGsor.bInDuplicadoc is set.
    ''' </summary>
    Public Overridable Sub grvRighe_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate

        Dim strErrore As String

        Try


            If tsGsor.Visible = False Then
                Exit Sub
            End If

            If bInDeleteRow = True Then
                Exit Sub
            End If

            If oCleGsor.bInDuplicadoc = True Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then
                e.Allow = False
            End If

        Catch ex As Exception

            e.Allow = False
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            ' Runs on every exit, including the early Exit Sub paths, so the cursor is always
            ' reset.
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Needs a CORPO table with at least one row and a focused row with a readable ec_riga.
    ''' Otherwise it returns before touching any control.
    ''' </summary>
    Public Overridable Sub grvRighe_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvRighe.NTSFocusedRowChanged
        Dim strTastoPremuto As String = ""

        Try

            If dsGsor.Tables("CORPO") Is Nothing Then Exit Sub
            If dsGsor.Tables("CORPO").Rows.Count = 0 Then Exit Sub

            If grvRighe.GetFocusedRowCellValue(ec_riga) Is Nothing Then Exit Sub

            ' A focused row with an empty ec_riga and no data row behind it is a fresh row. The
            ' grid scrolls back to the left, and focus goes to the last edited column, or to
            ' ec_matric, when ec_matric is visible. Otherwise focus goes to ec_codart.
            If CLN__STD.NTSCStr(grvRighe.GetFocusedRowCellValue(ec_riga)) = "" And grvRighe.NTSGetCurrentDataRow Is Nothing Then

                grvRighe.LeftCoord = 0

                If ec_matric.Visible Then
                    If strLastColEdited <> "" Then
                        grvRighe.FocusedColumn = grvRighe.Columns(strLastColEdited)
                    Else
                        grvRighe.FocusedColumn = ec_matric
                    End If

                Else
                    grvRighe.FocusedColumn = ec_codart
                End If

            End If


            GestisciGrigliaTCO()

            ' With no item code, the price, cost, discount and stock boxes are reset to "0" and
            ' the availability and discount steps below are skipped.
            If grvRighe.GetFocusedRowCellValue(ec_codart).ToString.Trim = "" Then

                edPreList.Text = "0"
                edUltCost.Text = "0"
                edSconto.Text = "0"
                edDispon.Text = "0"
                edDispNetta.Text = "0"
                edImpegnato.Text = "0"
                edOrdinato.Text = "0"

            Else

                ' Quantity is locked when the row has a nonzero xxo_codtagl or the header
                ' et_retail is "S". Otherwise GctlSetVisEnab decides its state.
                If CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(xxo_codtagl).ToString.Trim) <> 0 Then
                    ec_quant.Enabled = False
                ElseIf CLN__STD.NTSCStr(oCleGsor.dttET.Rows(0)("et_retail")) = "S" Then
                    ec_quant.Enabled = False
                Else
                    GctlSetVisEnab(ec_quant, False)
                End If

                ' Reads availability for the row's item, warehouse (ec_magaz), phase (ec_fase) and
                ' ec_commeca. Discounts and the unit combo are refreshed afterwards.
                LeggiDisponibilitaArticolo(grvRighe.GetFocusedRowCellValue(ec_codart).ToString, CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(ec_magaz).ToString), _
                                                CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(ec_fase).ToString), CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca).ToString), "?")
                CalcolaSceffAppl(CLN__STD.NTSCInt(grvRighe.GetFocusedRowCellValue(ec_riga)))

                GrvRighe_RowColChange()

            End If

            ' Runs for every focused row that passed the checks above, whether or not it has an
            ' item code.
            AbilitaCellaCodart()

        Catch ex As Exception
            Dim strError As String
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    Public Overridable Sub grvRighe_NTSFocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvRighe.NTSFocusedColumnChanged

        Try

            GrvRighe_RowColChange()

            ' When oCleGsor.bModTCO is set, entering ec_quant on a newly added row with a nonzero
            ' xxo_codtagl opens the TCO detail. It does so by calling the toolbar handler directly
            ' with no event args.
            If oCleGsor.bModTCO = True Then

                If grvRighe.FocusedColumn.Name = "ec_quant" Then
                    If grvRighe.NTSGetCurrentDataRow Is Nothing = False Then
                        If grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                            If CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("xxo_codtagl")) <> 0 Then
                                tlbDettaglioTCO_ItemClick(tlbDettaglioTCO, Nothing)
                            End If
                        End If
                    End If
                End If

            End If

            AbilitaCellaCodart()

        Catch ex As Exception
            Dim strError As String
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True on every normal path and False only when an exception reaches the Catch. It
    ''' acts only in barcode mode (oCleGsor.bCodartDaBarcode) and only when the header account is
    ''' nonzero.
    ''' </summary>
    Public Overridable Function AbilitaCellaCodart() As Boolean

        Dim bFlagImpostato As Boolean = False

        Try

            If oCleGsor Is Nothing Then
                Return True
            End If

            ' Re-entry guard: opening the editor and sending a key can move focus and raise the
            ' grid events that call this method again. The Finally block clears the flag only in
            ' the call that set it.
            If bInAbilitaCellaEnter = True Then
                Return True
            End If

            If CLN__STD.NTSCInt(edEt_conto.Text) = 0 Then
                Return True
            End If

            If oCleGsor.bCodartDaBarcode Then

                ' Continues only when a column is focused, that column is ec_codart, and both the
                ' column and the grid are enabled.
                If Not ((grvRighe.FocusedColumn Is Nothing) OrElse (grvRighe.FocusedColumn.Name <> "ec_codart") OrElse (Not (ec_codart.Enabled AndAlso grvRighe.Enabled))) Then

                    If CLN__STD.NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, "ec_codart")) = "" Then
                        bInAbilitaCellaEnter = True
                        bFlagImpostato = True
                        ' Only an empty item-code cell is forced into edit mode. A Down key is
                        ' then sent, and only if an editor actually opened.
                        grvRighe.ShowEditorByMouse()
                        If Not (grvRighe.ActiveEditor Is Nothing) Then
                            NTSSendKeys.Send(0, "{Down}")
                        End If

                    End If
                End If

            End If

            Return True

        Catch ex As Exception

            Dim strError As String
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            If bFlagImpostato Then
                bInAbilitaCellaEnter = False
            End If
        End Try

    End Function


    ''' <summary>
    ''' Returns True on every normal path, including the early exits when oCleGsor or dttUm is
    ''' missing, and False after an exception.
    ''' </summary>
    Public Overridable Function GrvRighe_RowColChange() As Boolean
        Try

            If oCleGsor Is Nothing Then Return True
            If dttUm Is Nothing Then Return True

            ' Without a data row, the unit combo is bound to dttUm and disabled. With one, its
            ' state is left to GctlSetVisEnab.
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                If ec_unmis.ColumnEdit Is Nothing = False Then

                    DirectCast(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm

                End If
                ec_unmis.Enabled = False
            Else
                GctlSetVisEnab(ec_unmis, False)
            End If

            AbilitaDisabilitaRigaNum()

            If ec_unmis.ColumnEdit Is Nothing = False Then


                DirectCast(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm

                ' Both the raw and the trimmed item code must be non-empty before the allowed
                ' units are narrowed to those returned by oCleGsor.GetArticoUnMis for that item.
                If grvRighe.FocusedColumn.Name = "ec_unmis" _
                And (Not grvRighe.GetFocusedRowCellValue(ec_codart).ToString = "") _
                And (Not CLN__STD.NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).Trim = "") Then

                    grvRighe.liListCmb.Visible = False

                    ec_unmis.NTSComboValueOk = oCleGsor.GetArticoUnMis(CLN__STD.NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)))

                End If


            End If

            Return True

        Catch ex As Exception

            Dim strError As String
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

    ''' <summary>
    ''' Opens the lot zoom ZOOMANALOTTI for the focused row. The item code and the current
    ''' xxo_lottox value are passed in through oAppunti.strParam and oControl.
    ''' </summary>
    Public Overridable Sub xxo_lottox_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles xxo_lottox.NTSZoomGest

        Dim oFrmChild As New CLE__CZOO
        Dim bRetVal As Boolean = True
        Dim oControl As New Control
        Dim strErrore As String
        Dim oAppunti As New CLE__CLDP

        Try

            ' Called before any row value is read. A missing row or an empty item code then stops
            ' the zoom with a message.
            ValidaLastControl()

            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048478401282387, "Posizionarsi prima su una riga con codice articolo impostato"))
                Exit Sub
            End If


            If CLN__STD.NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776135447176000, "Indicare prima il codice articolo"))
                Exit Sub
            End If


            ' An OPEN event passes "APRI;" with the item code right-padded to CodartMaxLen and
            ' ec_lotto left-padded with zeros to 9 digits; for example, lot 42 becomes
            ' "000000042". Any other event passes "NUOV;" with the code and nine zeros. bRetVal is
            ' False only for OPEN.
            If e.TipoEvento = "OPEN" Then

                bRetVal = False

                'alimenta il filtro
                oAppunti.strParam = "APRI;" & CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow(("ec_codart"))).PadRight(CLN__STD.CodartMaxLen) & ";" & _
                                    CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow(("ec_lotto"))).PadLeft(9, "0"c) & ";"

            Else
                'popola l'appunto e passalo nel campo xxo_lottox
                oAppunti.strParam = "NUOV;" & _
                                    CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow(("ec_codart"))).PadRight(CLN__STD.CodartMaxLen) & ";" & _
                                    "000000000" & ";"

            End If

            'alimenta il controllo su cui operare il codlot
            oControl.Text = CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow("xxo_lottox"))


            NTSZOOM.OpenChildGest(oControl, _
                               "ZOOMANALOTTI", _
                               DittaCorrente, _
                               bRetVal, _
                               oAppunti)

            ' Marks the zoom as handled and returns focus to the grid.
            e.ZoomHandled = True


            grRighe.Focus()


        Catch ex As Exception

            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Each key pressed in the ec_codart editor appends its Keys name and a "§" separator to
    ''' oCleGsor.strEAN128Barcode. For example, typing 1 then A adds "D1§A§". Nothing in this
    ''' handler clears the buffer.
    ''' </summary>
    Public Overridable Sub grRighe_EditorKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grRighe.EditorKeyDown

        Dim strErrore As String

        Try

            If grvRighe.FocusedColumn.Name = "ec_codart" Then
                oCleGsor.strEAN128Barcode &= e.KeyCode.ToString & "§"
            End If

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Any key other than Enter clears oCleGsor.bCalcolaColli. The two handlers below do the same
    ''' for bCalcolaPesoNetto and bCalcolaPesoLordo.
    ''' </summary>
    Public Overridable Sub edEt_totcoll_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_totcoll.KeyPress

        If e.KeyChar <> ChrW(Keys.Return) Then
            oCleGsor.bCalcolaColli = False
        End If

    End Sub

    Public Overridable Sub edEt_pesonetto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_pesonetto.KeyPress

        If e.KeyChar <> ChrW(Keys.Return) Then
            oCleGsor.bCalcolaPesoNetto = False
        End If

    End Sub

    Public Overridable Sub edEt_peso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_peso.KeyPress

        If e.KeyChar <> ChrW(Keys.Return) Then
            oCleGsor.bCalcolaPesoLordo = False
        End If

    End Sub

#End Region

#End Region

End Class
