' Handlers in this part of the form drive one record held in the first row of dsCrac's CRACT
' table: toolbar actions, zoom lookups for the lead and opportunity codes, access checks on those
' codes, and enabling of date fields by type and status. Zoom handlers open child forms through
' oMenu.RunChild, sending codes in a CLE__CLDP as nine-digit zero-padded fields and reading a new
' code back from dPar1. Salva asks before saving through oCleCrac and then calls RichiestaEmail,
' which walks oCleCrac.dttEmail to notify participants. TacoColor turns a tb_color integer into a
' Color for both the type combo's painting and the subject field's background.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports System.Data.SqlClient
Imports SytaVan.CLE__CLDP


Partial Public Class FRMCRCRA2
    Inherits FRM__CHIL

    Public Overridable Sub tlbEmail_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEmail.ItemClick
        ' The child form receives the record code from the first CRACT row in dPar1, so an empty
        ' table makes Rows(0) throw, and the error is reported through GestError.
        Dim cldp As New CLE__CLDP
        Try
            cldp.strPar2 = "^"
            cldp.dPar1 = NTSCInt(dsCrac.Tables("CRACT").Rows(0).Item("ca_codcrac"))
            oMenu.RunChild _
                ("SytaVan", "FRMEMCMAI", oApp.Tr(Me, 129048283640958247, "Console e-mail"), DittaCorrente, "", _
                 "BNEMCMAI", cldp, "", True, False)
        Catch ex As Exception
            Dim sTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends an F1 keystroke to the focused control, so help opens exactly as if the user had
        ' pressed the key.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            Dim sTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub edCa_codoppo_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles edCa_codoppo.NTSZoomGest
        Try

            ' Commits any pending edit first, so the codes read below reflect what the user typed.
            ValidaLastControl()
            e.ZoomHandled = True
            ' Opening a zero code has nothing to show, while NEW goes on even with an empty field.
            If e.TipoEvento = "OPEN" And NTSCInt(edCa_codoppo.Text) = 0 Then Exit Sub
            Dim cldp As New CLE__CLDP
            If NTSCInt(edCa_codlead.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130008408070363885, "Prima indicare il codice lead"))
                Exit Sub
            End If
            ' dPar1 is cleared before the call, so any non-zero value found afterwards must have
            ' been set by the child form.
            cldp.dPar1 = 0
            If e.TipoEvento = "NEW" Then
                ' The parameter is "opportunity;lead;" with each part nine digits; NEW sends nine
                ' zeros as the opportunity.
                cldp.strParam = "000000000;" & edCa_codlead.Text.ToString.PadLeft(9, "0"c) & ";"
            Else
                ' Example: opportunity 42 and lead 7 give "000000042;000000007;".
                cldp.strParam = (Strings.Right("000000000" & NTSCInt(edCa_codoppo.Text), 9) & ";" & edCa_codlead.Text.ToString.PadLeft(9, "0"c) & ";")
            End If
            oMenu.RunChild("SytaVan", "FRMCROPPO", oApp.Tr(Me, 128908408070363886, "Gestione Opportunità"), DittaCorrente, "", "BNCROPPO", cldp, "", True, True)

            If e.TipoEvento = "NEW" Then
                ' Only NEW copies the returned code back; opening an existing opportunity leaves
                ' the field untouched.
                If cldp.dPar1 <> 0 Then edCa_codoppo.NTSTextDB = NTSCStr(cldp.dPar1)
            End If
        Catch ex As Exception
            Dim sTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edCa_codlead_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles edCa_codlead.NTSZoomGest
        Try

            ValidaLastControl()
            e.ZoomHandled = True
            If e.TipoEvento = "OPEN" And NTSCInt(edCa_codlead.Text) = 0 Then Exit Sub
            Dim cldp As New CLE__CLDP
            cldp.dPar1 = 0
            If e.TipoEvento = "NEW" Then
                ' Unlike the opportunity zoom, the parameter holds only the nine-digit lead code
                ' with no trailing separator; lead 123 gives "000000123".
                cldp.strParam = "000000000"
            Else
                cldp.strParam = Strings.Right("000000000" & NTSCInt(edCa_codlead.Text), 9)
            End If
            oMenu.RunChild("SytaVan", "FRMCRLEAD", oApp.Tr(Me, 128908408070363888, "Gestione Leads"), DittaCorrente, "", "BNCRLEAD", cldp, "", True, True)

            If e.TipoEvento = "NEW" Then
                ' Only NEW writes back a returned non-zero code into the field.
                If cldp.dPar1 <> 0 Then edCa_codlead.NTSTextDB = NTSCStr(cldp.dPar1)
            End If
        Catch ex As Exception
            Dim sTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edCa_codlead_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' bAbil starts False, so unless CercaAccessiCrmDaLead sets it, the lead is treated as not
        ' allowed.
        Dim bAbil As Boolean = False
        Try
            ' A zero or empty code is not checked at all.
            If NTSCInt(edCa_codlead.Text) = 0 Then Exit Sub
            oMenu.CercaAccessiCrmDaLead(DittaCorrente, NTSCInt(edCa_codlead.Text), bAbil)
            If bAbil = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128910722695957930, "Operatore non autorizzato ad operare in modifica con il lead impostato"))
                ' On denial the code is reset to "0" rather than kept, so the record cannot stay
                ' linked to a lead the operator may not modify.
                edCa_codlead.NTSTextDB = "0"
            End If
        Catch ex As Exception
            Dim sTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edCa_codoppo_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same rule as the lead check: bAbil starts False and only an explicit grant keeps the
        ' code.
        Dim bAbil As Boolean = False
        Try
            If NTSCInt(edCa_codoppo.Text) = 0 Then Exit Sub
            oMenu.CercaAccessiCrmDaOpportun(DittaCorrente, NTSCInt(edCa_codoppo.Text), bAbil)
            If bAbil = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128910718962681250, "Operatore non autorizzato ad operare in modifica con l'oportunità impostata"))
                ' Denied opportunities are reset to "0" after the error message.
                edCa_codoppo.NTSTextDB = "0"
            End If
        Catch ex As Exception
            Dim sTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edCacodtacoValidatedAndChanged()

        Dim dt As New DataTable
        ' bLeadFasPR becomes True only when the type exists in TABTACO and its tb_prevcons is "N";
        ' a zero code or a missing row leaves it False.
        Dim bLeadFasPR As Boolean = False
        Try

            If NTSCInt(cbCa_codtaco.Text) = 0 Then
                bLeadFasPR = False
            Else
                oMenu.ValCodiceDb(NTSCInt(cbCa_codtaco.Text).ToString, DittaCorrente, "TABTACO", "N", "", dt, "", "", "")
                If dt.Rows.Count > 0 Then
                    If CLN__STD.NTSCStr(dt.Rows(0).Item("tb_prevcons")) = "N" Then
                        bLeadFasPR = True
                    End If
                End If
            End If

            If bLeadFasPR Then
                ' For such types the forecast date, time, duration and status are hard-disabled
                ' and focus moves to the execution date.
                edCa_dataprev.Enabled = False
                edXx_oraprev.Enabled = False
                edXx_temppr.Enabled = False
                cbCa_status.Enabled = False
                edCa_dataes.Focus()
            Else
                ' Otherwise the same four controls go through GctlSetVisEnab instead of being
                ' disabled directly, and focus goes to the status combo.
                GctlSetVisEnab(edCa_dataprev, False)
                GctlSetVisEnab(edXx_oraprev, False)
                GctlSetVisEnab(edXx_temppr, False)
                GctlSetVisEnab(cbCa_status, False)
                cbCa_status.Focus()
            End If

        Catch ex As Exception
            Dim sTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The lookup table is emptied whether or not the lookup succeeded.
            dt.Clear()
        End Try
    End Sub

    Public Overridable Sub cbCa_status_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Status "E" hands the execution date and time to GctlSetVisEnab and disables the
            ' forecast fields; any other status does the reverse.
            If cbCa_status.SelectedValue = "E" Then
                GctlSetVisEnab(edCa_dataes, False)
                GctlSetVisEnab(edXx_oraes, False)
                edCa_dataprev.Enabled = False
                edXx_oraprev.Enabled = False
                edXx_temppr.Enabled = False
            Else
                edCa_dataes.Enabled = False
                edXx_oraes.Enabled = False
                GctlSetVisEnab(edCa_dataprev, False)
                GctlSetVisEnab(edXx_oraprev, False)
                GctlSetVisEnab(edXx_temppr, False)
            End If
        Catch ex As Exception
            Dim sTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbCa_codtaco_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCa_codtaco.SelectedValueChanged
        Try
            ' A zero selection shows the combo text in bold with a white subject background,
            ' matching how DrawItem renders item 0.
            If NTSCInt(cbCa_codtaco.SelectedValue) = 0 Then
                cbCa_codtaco.Font = New Font(cbCa_codtaco.Font, FontStyle.Bold)
                edCa_oggetto.BackColor = System.Drawing.Color.White
            Else
                cbCa_codtaco.Font = New Font(cbCa_codtaco.Font, FontStyle.Regular)
                Dim rowTaco() As DataRow
                ' The filter is built by concatenating the selected value, so it must be numeric
                ' text to form a valid "cod = n" expression.
                rowTaco = dsTaco.Tables("TABTACO").Select("cod = " & cbCa_codtaco.SelectedValue)
                ' When no TABTACO row matches, the subject background keeps its previous color.
                If rowTaco.Length > 0 Then
                    edCa_oggetto.BackColor = TacoColor(NTSCInt(rowTaco(0).Item("tb_color")))
                End If
            End If

        Catch ex As Exception
            Dim sTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbCa_codtaco_DrawItem(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.ListBoxDrawItemEventArgs) Handles cbCa_codtaco.DrawItem
        Try
            ' Item 0 gets only bold text with no swatch; every other item gets a framed color
            ' swatch followed by its text.
            If e.Index > 0 Then
                e.Appearance.DrawBackground(e.Cache, e.Bounds)
                Dim rect As Rectangle = e.Bounds
                ' A 30x15 black rectangle offset one pixel inside the bounds forms the frame.
                rect.X = rect.X + 1
                rect.Y = rect.Y + 1
                rect.Width = 30
                rect.Height = 15
                e.Graphics.FillRectangle(Brushes.Black, rect)
                ' The swatch is inset one more pixel and is two pixels smaller, leaving a
                ' one-pixel black border on each side.
                rect.X = rect.X + 1
                rect.Y = rect.Y + 1
                rect.Width = 28
                rect.Height = 13

                ' The swatch color is read from the TABTACO row at the same index as the list
                ' item, so list order and table row order must match.
                Using brSwatch As New SolidBrush(TacoColor(NTSCInt(dsTaco.Tables("TABTACO").Rows(e.Index).Item("tb_color"))))
                    e.Graphics.FillRectangle(brSwatch, rect)
                End Using

                ' Use preset font and text color with custom styles
                Dim slRect As Rectangle = e.Bounds
                ' X is set to an absolute 33, not relative to the item bounds, placing the text
                ' just right of the swatch.
                slRect.X = 33
                slRect.Y = slRect.Y + 2
                Using fntItem As New Font(cbCa_codtaco.Font, FontStyle.Regular)
                    e.Graphics.DrawString(e.Item.ToString(), fntItem, Brushes.Black, slRect)
                End Using
            Else
                Using fntBold As New Font(cbCa_codtaco.Font, FontStyle.Bold)
                    e.Graphics.DrawString(e.Item.ToString(), fntBold, Brushes.Black, e.Bounds)
                End Using
            End If
            ' Marks the item as painted so the editor does not draw it again over the custom
            ' rendering.
            e.Handled = True
        Catch ex As Exception
            Dim sTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Function Salva(ByVal bExit As Boolean) As Boolean

        Dim bLoop As Boolean = False
        Try

            ValidaLastControl()
            ' With no record loaded there is nothing to save, so the caller may proceed.
            If dsCrac.Tables("CRACT").Rows.Count = 0 Then
                Return True
            End If

            If oCleCrac.RecordIsChanged Then
                ' A failed field check stops the save before the user is asked anything.
                If Not GctlControllaOutNotEqual() Then
                    Return False
                End If

                Dim nAns As DialogResult = _
                    oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128909155565285430, "Salvo l'attività?"))
                ' Cancel always aborts the caller's action.
                If nAns = DialogResult.Cancel Then
                    Return False
                ElseIf nAns = DialogResult.Yes Then
                    If Not oCleCrac.Salva(False) Then
                        Return False
                    End If
                    ' Participants are offered e-mails only after a successful save;
                    ' RichiestaEmail's return value is not used here.
                    RichiestaEmail()
                ElseIf nAns = DialogResult.No Then
                    ' Declining the save lets the caller go on only when it is exiting; otherwise
                    ' False keeps the user on the form.
                    If bExit Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
            Return True

        Catch ex As Exception
            ' After an exception the function ends without a Return, so it yields False.
            Dim sTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub grvCractop_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs)
        Dim rowsOpp() As DataRow = Nothing
        Dim i As Integer = 0
        Try
            ' Only rows added or modified since the last AcceptChanges are checked.
            rowsOpp = dsCrac.Tables("CRACTOPP").Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            For i = 0 To rowsOpp.Length - 1
                ' A single row with a blank cap_opcrmincpr blocks the row update.
                If NTSCStr(rowsOpp(i).Item("cap_opcrmincpr")).Trim() = "" Then
                    e.Allow = False
                    Exit Sub
                End If
            Next
            ' When every row passes, all CRACTOPP changes are accepted, so those rows no longer
            ' count as added or modified on the next check.
            dsCrac.Tables("CRACTOPP").AcceptChanges()
        Catch ex As Exception
            Dim sTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Function RichiestaEmail() As Boolean
        Dim row As DataRow
        Dim clecldp As CLE__CLDP
        Dim sErr As String = ""
        Dim ocleSend As CLE__SEND

        Try

            ' No pending e-mails means nothing to ask, and the call reports success.
            If oCleCrac.dttEmail.Rows.Count = 0 Then
                Return True
            End If

            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128968918423750000, "Si desidera avvisare per e-mail i partecipanti?")) = Windows.Forms.DialogResult.Yes Then
                For Each row In oCleCrac.dttEmail.Rows
                    ' The setting is read again for each row; when enabled, each message is opened
                    ' in the composition form instead of being sent directly.
                    If oMenu.GetSettingBus("OPZIONI", ".", ".", "UsaEmailIntegrata", "0", ".", "0") Then
                        clecldp = New CLE__CLDP
                        clecldp.bPar1 = True 'SingolaEmail 
                        clecldp.bPar2 = True 'OndaPrev 
                        clecldp.bPar3 = True 'OndaEjectSeNecess 
                        clecldp.bPar4 = True 'OndaForce 
                        clecldp.bPar5 = True 'VisualizzaFinestraInvio
                        clecldp.strParam = "InvitoEvento"
                        ' Title and message travel in one string joined by the "<!-- DIVISIONE
                        ' -->" marker.
                        clecldp.strPar3 = NTSCStr(row.Item("Titolo")) & "<!-- DIVISIONE -->" & NTSCStr(row.Item("Messaggio"))
                        clecldp.strPar4 = NTSCStr(row.Item("Destinatari"))
                        clecldp.dPar2 = NTSCInt(dsCrac.Tables("CRACT").Rows(0).Item("ca_codcrac"))
                        oMenu.RunChild _
                            ("SytaVan", "FRMEMWMAI", oApp.Tr(Me, 128968924280468750, "Composizione e-mail"), DittaCorrente, "", _
                             "BNEMWMAI", clecldp, "", True, True)
                    Else
                        Dim oskell As Object = Nothing
                        ' The sending component is loaded again for each row; if loading fails,
                        ' the method returns False and the remaining rows are not sent.
                        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BESSSUPP", "BE__SEND", oskell, sErr, False, "", "") Then
                            If sErr <> "" Then
                                oApp.MsgBoxErr(sErr)
                            End If
                            Return False
                        End If
                        ocleSend = CType(oskell, CLE__SEND)
                        ' Events raised by the sender are routed to GestisciEventiEntity.
                        AddHandler ocleSend.RemoteEvent, AddressOf GestisciEventiEntity

                        ocleSend.Init(oApp, Nothing, Nothing, "", False, "", "")
                        ' Both "<BR>" and "<br>" in the message become line breaks before sending.
                        ocleSend.InviaMail(DittaCorrente, NTSCStr(row.Item("Destinatari")), "", "", NTSCStr(row.Item("Titolo")), Nothing, False, "", sErr, NTSCStr(row.Item("Messaggio")).Replace("<BR>", vbCrLf).Replace("<br>", vbCrLf), 0, 0, "BNCRCRAC", False, "-", 0, " ", 0, 0, 0, 0, 0)
                        ' Send errors are shown per row and do not stop the loop.
                        If sErr.Trim <> "" Then
                            oApp.MsgBoxErr(sErr)
                        End If
                    End If
                Next

                ' Problems collected in oCleCrac.strLog are shown once, after every row has been
                ' handled.
                If oCleCrac.strLog <> "" Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128969575393125000, "Non è stato possibile inviare alcune e-mail a causa dei seguenti problemi:|" & vbCrLf & oCleCrac.strLog & "|"))
                End If
            End If
            Return True
        Catch ex As Exception
            Dim sTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function TacoColor(ByVal lColor As Integer) As Color
        Dim sfondo As Color
        Const SANDYBROWN As Integer = 33023
        Const SKYBLUE As Integer = 16776960
        Const WHITE As Integer = 16777215
        Const CORNFLOWERBLUE As Integer = 16711680
        Const VIOLUET As Integer = 16711935
        Const GOLD As Integer = 65535
        Const SILVER As Integer = 12632256
        Const MEDIUMORCHID As Integer = 16761024
        Const LIGHTSEAGREEN As Integer = 0
        Const PINK As Integer = 12632319
        Const ORANGE As Integer = 255
        Const MEDIUMSEAGREEN As Integer = 65280

        Try

            ' Each constant matches one named color, and any unmatched value falls back to White;
            ' a tb_color of 0 therefore gives LightSeaGreen rather than White.
            Select Case lColor

                Case SANDYBROWN
                    sfondo = System.Drawing.Color.SandyBrown

                Case SKYBLUE
                    sfondo = System.Drawing.Color.SkyBlue

                Case WHITE
                    sfondo = System.Drawing.Color.White

                Case CORNFLOWERBLUE
                    sfondo = System.Drawing.Color.CornflowerBlue

                Case VIOLUET
                    sfondo = System.Drawing.Color.Violet

                Case GOLD
                    sfondo = System.Drawing.Color.Gold

                Case SILVER
                    sfondo = System.Drawing.Color.Silver

                Case MEDIUMORCHID
                    sfondo = System.Drawing.Color.MediumOrchid

                Case LIGHTSEAGREEN
                    sfondo = System.Drawing.Color.LightSeaGreen

                Case PINK
                    sfondo = System.Drawing.Color.Pink

                Case ORANGE
                    sfondo = System.Drawing.Color.Salmon

                Case MEDIUMSEAGREEN
                    sfondo = System.Drawing.Color.MediumSeaGreen
                Case Else
                    sfondo = System.Drawing.Color.White
            End Select

            Return sfondo
        Catch ex As Exception
            Dim sTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

End Class
