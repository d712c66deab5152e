' Lets the user view and edit rows of the SCADEN table in the grScad grid. Each open path passes a
' condition string to oCleScad.Apri, with conditions joined by "§". On success the path binds
' dsScad.Tables("SCADEN") through dcScad to grScad, accepts changes, stores the condition in
' strLastWhereOpen and calls SetStato(1). Row buttons add, save, delete, restore and split rows
' through grvScad and oCleScad. Salva must succeed before the form can close or go back to state
' 0. The zoom button picks a lookup from the focused grid column.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraBars
Imports DevExpress.Data
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Locations
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLS_ZOOMMASTER
Imports SytaVan.CLS__LOGIN
Imports System.ComponentModel.Design
Partial Public Class FRMCGSCAD
    Inherits FRM__CHIL

#Region "Form Designer"

    ''' <summary>
    ''' Runs in a fixed order: InitControls, then GctlSetRoules for the grid, then SetStato(0) so no
    ''' record set counts as open, then SetVisibilitaNuovaTesoreria. Any exception goes to GestError
    ''' and the form still appears.
    ''' </summary>
    Public Overridable Sub FRMCGSCAD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Inizializzazione dei controlli della maschera
            InitControls()
            sc_desnotaut.Visible = False

            'Inizzializzo le autorizzazioni della griglia
            GctlSetRoules()
            SetStato(0)

            SetVisibilitaNuovaTesoreria()

            ' With FRIENDLY set, the email button and the sc_commeca, xx_commeca and sc_subcommeca
            ' controls stay hidden for the life of the form.
            If FRIENDLY = True Then
                tlbEmail.Visible = False
                sc_commeca.Visible = False
                xx_commeca.Visible = False
                sc_subcommeca.Visible = False
            End If
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    ''' <summary>
    ''' Runs once, on the first activation. If LeggiDatiDitta fails, the form closes before any data
    ''' is loaded.
    ''' </summary>
    Public Overridable Sub FRMCGSCAD_ActivatedFirst(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Dim strError As String
        Dim strAppo() As String = Nothing
        Dim strWhereDinam As String = ""
        Try
            If LeggiDatiDitta() = False Then
                Me.Close()
                Return
            End If

            ' Disables only tlbNuovo once today's date passes oApp.ActKey.DataScad; the other open
            ' paths stay usable.
            If FRIENDLY = True And NTSCDate(Now.ToShortDateString) > NTSCDate(oApp.ActKey.DataScad) Then
                tlbNuovo.Enabled = False
            End If

            ' Expects strParam as "APRI;BNTFSTTE;conto;darave;flsaldato;from;to;integr", eight
            ' fields read by index. If fewer fields arrive, an index error is raised and lands in
            ' the Catch block.
            If Not oCallParams Is Nothing AndAlso oCallParams.strParam <> "" Then
                strAppo = oCallParams.strParam.Split(";")
                If strAppo(0) = "APRI" AndAlso strAppo(1) = "BNTFSTTE" Then
                    ' Account and date range are always filtered; fields 3, 4 and 7 add a
                    ' condition only when they are not "E". For example, account 1001 with darave
                    ' "D" and both other flags "E" gives "sc_conto = 1001§sc_datsca >= …§sc_datsca
                    ' <= …§sc_darave = " plus CStrSQL("D").
                    strWhereDinam = "sc_conto = " & strAppo(2) & _
                                    "§sc_datsca >= " & CDataSQL(strAppo(5)) & _
                                    "§sc_datsca <= " & CDataSQL(strAppo(6))
                    If strAppo(3) <> "E" Then
                        strWhereDinam = strWhereDinam & "§sc_darave = " & CStrSQL(strAppo(3))
                    End If
                    If strAppo(4) <> "E" Then
                        strWhereDinam = strWhereDinam & "§sc_flsaldato = " & CStrSQL(strAppo(4))
                    End If
                    If strAppo(7) <> "E" Then
                        strWhereDinam = strWhereDinam & "§sc_integr = " & CStrSQL(strAppo(7))
                    End If

                    Me.Cursor = Cursors.WaitCursor
                    ' On failure the grid keeps its previous binding and the state is left
                    ' unchanged.
                    If oCleScad.Apri(strWhereDinam, dsScad) = False Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    dcScad.DataSource = dsScad.Tables("SCADEN")
                    ' AcceptChanges marks the freshly loaded rows as unchanged, so a later Salva
                    ' sees only the user's edits.
                    dsScad.AcceptChanges()
                    grScad.DataSource = dcScad
                    ' Stored only after Apri succeeds, so strLastWhereOpen always holds the last
                    ' condition that actually loaded.
                    strLastWhereOpen = strWhereDinam
                    SetStato(1)
                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            strError = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' Restores the cursor on every exit path, including the early Exit Sub and exceptions.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' When Salva returns False the close is cancelled, so pending grid edits keep the user on the
    ''' form.
    ''' </summary>
    Public Overridable Sub FRMCGSCAD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Salva() = False Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Releases the binding source and dataset once the form is gone; errors here are swallowed on
    ''' purpose, since nothing can use the form afterwards.
    ''' </summary>
    Public Overridable Sub FRMCGSCAD_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            dcScad.Dispose()
            dsScad.Dispose()
        Catch
        End Try
    End Sub

#End Region

    '********************************************
    '* Click su tasti principali
    '********************************************
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        ' Opens with the fixed condition sc_annpar = -1 and sc_numrata = -1 in place of a user
        ' filter. It then binds exactly like the other open paths, so rows can be added to the
        ' grid.
        Try
            Me.Cursor = Cursors.WaitCursor
            If oCleScad.Apri("sc_annpar = -1§sc_numrata = -1", dsScad) = False Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            dcScad.DataSource = dsScad.Tables("SCADEN")
            dsScad.AcceptChanges()
            grScad.DataSource = dcScad
            strLastWhereOpen = "sc_annpar = -1§sc_numrata = -1"
            SetStato(1)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Shows FRMCGSESC with oParGrid and reads the chosen condition back from strPar1, which is
    ''' cleared beforehand.
    ''' </summary>
    Public Overridable Sub tlbApri_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Dim strError As String
        Dim oParGrid As CLE__CLDP = Nothing
        Try
            oParGrid = New CLE__CLDP
            oParGrid.dPar1 = 0 : oParGrid.strPar1 = "" : oParGrid.strPar2 = "BNCGSCAD:SELSCAD"
            'LANCIO LA MASCHERA MODALE DI SELEZIONE GRIGLIA
            oMenu.RunChild("SytaVan", "FRMCGSESC", "", DittaCorrente, "", "BNCGSESC", oParGrid, "", True, True)
            ' An empty strPar1 after the call means no condition came back, so the current grid is
            ' left as it is.
            If oParGrid.strPar1 = "" Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            If oCleScad.Apri(oParGrid.strPar1, dsScad) = False Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            dcScad.DataSource = dsScad.Tables("SCADEN")
            dsScad.AcceptChanges()
            grScad.DataSource = dcScad
            strLastWhereOpen = oParGrid.strPar1
            SetStato(1)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            strError = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Resets to state 0 only after a successful Salva. If the save is refused, the open set and
    ''' its edits stay.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            If Salva() = False Then Exit Sub

            SetStato(0)
            ColoraGriglia()
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    '************************* 
    '* Click su tasti Riga
    '************************* 
    Public Overridable Sub tlbRecNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecNuovo.ItemClick
        Try
            grvScad.NTSNuovo("")
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbRecSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecSalva.ItemClick
        Try
            ' The result is ignored here; a refused save leaves the rows in the grid as they were.
            Salva()
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbRecCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecCancella.ItemClick

        ' Each guard can stop the deletion: a current row must exist, the operation must be
        ' allowed, and oCleScad must accept the row at dcScad.Position. Only then does
        ' NTSDeleteRigaCorrente remove the row, and Salva(True) writes the change at once.
        Try
            'Controllo se posizionato su riga
            If grvScad.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            If OperazioneConsentita() = False Then Exit Sub
            'Se ci sono condizioni particolari per cui non è possibile cancellare devo filtrare qui e non deve proseeguire
            If oCleScad.RecordTestPreCancellaRiga(dcScad.Position) = False Then Exit Sub
            If grvScad.NTSDeleteRigaCorrente(dcScad, True, Nothing) = False Then Exit Sub
            'cancello la sola riga 
            oCleScad.Salva(True)
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    Public Overridable Sub tlbRecRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecRipristina.ItemClick
        Try
            ' Ripristina gets both the position and the active dcScad.Filter to locate the row.
            ' CalcolaSaldoSpunte then recomputes the totals from the restored values.
            If grvScad.NTSRipristinaRigaCorrenteBefore(dcScad, True) = False Then
                Exit Sub
            End If
            oCleScad.Ripristina(dcScad.Position, dcScad.Filter)
            grvScad.NTSRipristinaRigaCorrenteAfter()
            CalcolaSaldoSpunte()
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Splits the focused row into two amounts. The entered amount is the part split off, and the
    ''' rest stays on the original row through oCleScad.SpezzaRiga, followed by Salva.
    ''' </summary>
    Public Overridable Sub tlbRecDividi_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecDividi.ItemClick
        Dim nImpScropVal As Decimal = 0
        Dim strApp As String = ""
        Dim nImpScorp As Decimal = 0
        Dim nNewImpVal As Decimal
        Dim nNewImp As Decimal
        Try
            ' Negative row handles are not data rows in the DevExpress grid, so there is nothing
            ' to split.
            If grvScad.FocusedRowHandle < 0 Then Exit Sub
            ' Commits the cell being edited, so the values read below include it.
            grvScad.NTSSalvaCella()
            ' Splitting is refused when the row has sc_flsaldato "N" and both sc_codincdiff and
            ' sc_numreg are non-zero.
            If (NTSCStr(grvScad.NTSGetCurrentDataRow()("sc_flsaldato")) = "N" And NTSCInt(grvScad.NTSGetCurrentDataRow()("sc_codincdiff")) <> 0 And NTSCInt(grvScad.NTSGetCurrentDataRow()("sc_numreg")) <> 0) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129627949167031250, "ATTENZIONE: non è possibile spezzare scadenze NON SALDATE collegate ad un 'Incasso/pagamento differito'"))
                Exit Sub
            End If
            ' Rows with a currency amount ask twice. The currency part is rounded to the decimals
            ' of oCleScad.nValuta and converted with ConvImpValuta. That converted value is
            ' offered as the default for the base amount, which is rounded to TrovaNdec(0)
            ' decimals.
            If NTSCDec(grvScad.NTSGetCurrentDataRow()("sc_impvalda")) <> 0 Then
                strApp = oApp.InputBoxNew(oApp.Tr(Me, 128267314303072000, "Digitare l'importo in valuta da scorporare"), IntSetNum("0,00"), "N", False)
                ' Any non-numeric answer, including an empty one, cancels the split.
                If IsNumeric(strApp) = False Then
                    Exit Sub
                End If
                nImpScropVal = ArrDbl(NTSCDec(strApp), oCleScad.TrovaNdec(oCleScad.nValuta))
                nImpScorp = oCleScad.ConvImpValuta(nImpScropVal, grvScad.NTSGetCurrentDataRow)
                strApp = oApp.InputBoxNew(oApp.Tr(Me, 129040482093394136, "Digitare l'importo da scorporare"), IntSetNum(nImpScorp.ToString), "N", False)
                If IsNumeric(strApp) = False Then
                    Exit Sub
                End If
                nImpScorp = ArrDbl(NTSCDec(strApp), oCleScad.TrovaNdec(0))
            Else
                strApp = oApp.InputBoxNew(oApp.Tr(Me, 129040482152926148, "Digitare l'importo da scorporare"), IntSetNum("0,00"), "N", False)
                If IsNumeric(strApp) = False Then
                    Exit Sub
                End If
                nImpScorp = ArrDbl(NTSCDec(strApp), oCleScad.TrovaNdec(0))
                nImpScropVal = 0
            End If
            ' A zero base amount cancels even if a currency amount was entered.
            If nImpScorp = 0 Then Exit Sub
            ' Remaining amounts are original minus split. For example, sc_importoda 1000 with 300
            ' entered and no currency gives SpezzaRiga(700, 0, 300, 0, …).
            nNewImp = CLN__STD.NTSCDec(grvScad.NTSGetCurrentDataRow()("sc_importoda")) - nImpScorp
            nNewImpVal = CLN__STD.NTSCDec(grvScad.NTSGetCurrentDataRow()("sc_impvalda")) - nImpScropVal
            oCleScad.SpezzaRiga(nNewImp, nNewImpVal, nImpScorp, nImpScropVal, grvScad.NTSGetCurrentDataRow()("sc_darave").ToString, grvScad.NTSGetCurrentDataRow())
            Salva()
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    '************************
    '* Click su button barre
    '************************
    Public Overridable Sub tlbIntegr_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIntegr.ItemClick
        ' Mirrors the toggle state of tlbIntegr into oCleScad.strPnint as "S" or "N".
        Try
            If tlbIntegr.Down = True Then
                oCleScad.strPnint = "S"
            Else
                oCleScad.strPnint = "N"
            End If
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim cntrActive As Control
        Dim strError As String
        Dim oParZoom As CLE__PATB
        Try
            ' Exits when no control can be zoomed.
            cntrActive = NTSFindControlForZoom()
            If cntrActive Is Nothing Then Exit Sub
            oParZoom = New CLE__PATB

            ' For the account columns the lookup type depends on the row's sc_darave: "A" gives
            ' "F", anything else gives "C".
            If grScad.ContainsFocus = True And (grvScad.FocusedColumn.Name.ToLower = "sc_conto" Or grvScad.FocusedColumn.Name.ToLower = "sc_controp") Then
                SetFastZoom(NTSCStr(grvScad.EditingValue), oParZoom)
                NTSZOOM.strIn = NTSCStr(grvScad.EditingValue)
                If NTSCStr(grvScad.GetRowCellValue(grvScad.FocusedRowHandle, sc_darave)) = "A" Then
                    oParZoom.strTipo = "F"
                Else
                    oParZoom.strTipo = "C"
                End If
                oParZoom.bVisGriglia = True
                oParZoom.bTipoProposto = True

                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oParZoom)
                ' A value is written back only when the lookup returns a non-empty code that
                ' differs from the one being edited.
                If NTSZOOM.strIn <> NTSCStr(grvScad.EditingValue) And NTSZOOM.strIn <> "" Then
                    grvScad.SetFocusedValue(NTSZOOM.strIn)
                End If
                grScad.Focus()
            ElseIf grScad.ContainsFocus = True And grvScad.FocusedColumn.Name.ToLower = "sc_cab" Then
                SetFastZoom(NTSCStr(grvScad.EditingValue), oParZoom)
                NTSZOOM.strIn = NTSCStr(grvScad.EditingValue)
                ' The ABI of the same row is passed in strDescr, so the CAB lookup has it.
                oParZoom.strDescr = NTSCStr(grvScad.GetRowCellValue(grvScad.FocusedRowHandle, sc_abi))
                NTSZOOM.ZoomStrIn("ZOOMABICAB", DittaCorrente, oParZoom)
                If NTSZOOM.strIn <> NTSCStr(grvScad.EditingValue) And NTSZOOM.strIn <> "" Then
                    grvScad.SetFocusedValue(NTSZOOM.strIn)
                End If
                grScad.Focus()
            ElseIf grScad.ContainsFocus = True And grvScad.FocusedColumn.Name.ToLower = "sc_causale" Then
                SetFastZoom(NTSCStr(grvScad.EditingValue), oParZoom)
                ' Reads the first row of oCleScad.dttAnaz, so that table must already hold a row.
                oParZoom.strCodPdc = oCleScad.dttAnaz.Rows(0)("tb_azcodpcon").ToString
                oParZoom.nEscomp = NTSCInt(oCleScad.dttAnaz.Rows(0)("tb_escomp"))
                NTSZOOM.strIn = NTSCStr(grvScad.EditingValue)
                NTSZOOM.ZoomStrIn("ZOOMTABCAUC", DittaCorrente, oParZoom)
                If NTSZOOM.strIn <> NTSCStr(grvScad.EditingValue) And NTSZOOM.strIn <> "" Then
                    grvScad.SetFocusedValue(NTSZOOM.strIn)
                End If
                grScad.Focus()
            ElseIf grScad.ContainsFocus = True And grvScad.FocusedColumn.Name.ToLower = "sc_coddest" Then
                SetFastZoom(NTSCStr(grvScad.EditingValue), oParZoom)
                ' The destination lookup gets the row's sc_conto.
                oParZoom.lContoCF = NTSCInt(grvScad.GetRowCellValue(grvScad.FocusedRowHandle, sc_conto))
                NTSZOOM.strIn = NTSCStr(grvScad.EditingValue)
                NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oParZoom)
                If NTSZOOM.strIn <> NTSCStr(grvScad.EditingValue) And NTSZOOM.strIn <> "" Then
                    grvScad.SetFocusedValue(NTSZOOM.strIn)
                End If
                grScad.Focus()
            ElseIf grScad.ContainsFocus = True And grvScad.FocusedColumn.Name.ToLower = "sc_subcommeca" Then
                ' The sub-code lookup needs the row's sc_commeca; when it is zero the user is told
                ' and no lookup opens.
                If NTSCInt(grvScad.GetRowCellValue(grvScad.FocusedRowHandle, sc_commeca)) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128038277237865342, "Indicare prima il codice commessa"))
                    Exit Sub
                End If
                SetFastZoom(NTSCStr(grvScad.EditingValue), oParZoom)
                oParZoom.lCommessa = NTSCInt(grvScad.GetRowCellValue(grvScad.FocusedRowHandle, sc_commeca))
                NTSZOOM.strIn = NTSCStr(grvScad.EditingValue)
                NTSZOOM.ZoomStrIn("ZOOMSUBCOMM", DittaCorrente, oParZoom)
                If NTSZOOM.strIn <> NTSCStr(grvScad.EditingValue) And NTSZOOM.strIn <> "" Then
                    grvScad.SetFocusedValue(NTSZOOM.strIn)
                End If
                grScad.Focus()
            Else
                ' Any other control, or a grid column without its own branch, falls back to the
                ' standard zoom.
                NTSCallStandardZoom()
            End If
        Catch ex As Exception
            strError = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbNavigazione_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazione.ItemClick
        Dim dRowScad As DataRow
        Dim strParam As String = ""
        Dim strApp() As String
        dRowScad = Nothing
        Try
            If grvScad.NTSGetCurrentDataRow() Is Nothing = False Then
                dRowScad = grvScad.NTSGetCurrentDataRow()
                ' Only rows with a non-zero sc_numreg can be navigated; the others get a message.
                If NTSCInt(dRowScad("sc_numreg")) <> 0 Then
                    ' Builds a fixed-width parameter string. sc_conto is padded to 9 digits,
                    ' sc_annpar to 4, sc_numpar to 9 and sc_numrata to 4, while sc_alfpar is used
                    ' as is. For example, account 1234, numpar 56 and rata 1 become "000001234",
                    ' "000000056" and "0001".
                    strApp = New String() {"APRI; ;0000; ;000000000;", dRowScad("sc_conto").ToString.PadLeft(9, "0"), _
                             ";          ;000000000;0000;", dRowScad("sc_annpar").ToString.PadLeft(4, "0"), _
                             ";", dRowScad("sc_alfpar").ToString, _
                             ";", dRowScad("sc_numpar").ToString.PadLeft(9, "0"), _
                             ";", dRowScad("sc_numrata").ToString.PadLeft(4, "0"), _
                             ";6"}
                    ' String.Concat adds no separators; every ";" comes from the literals in the
                    ' array.
                    strParam = String.Concat(strApp)
                    oMenu.RunChild("BS__FLDO", "CLS__FLDO", oApp.Tr(Me, 128154847220982619, "Navigazione Documentale"), DittaCorrente, _
                                    "", "", Nothing, strParam, True, True)
                Else
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128252614197280000, "La scadenza non è stata generata da contabilità"))
                End If
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 128252614393996000, "Posizionarsi prima su una scadenza"))
            End If
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    '***************************************************************************
    '* Click sulla Tool Bar: invio alle Guide dell'Applicativo
    '***************************************************************************
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        'Richiamo della Guida in Linea delle Scadenze
        SendKeys.Send("{F1}")
    End Sub

End Class
