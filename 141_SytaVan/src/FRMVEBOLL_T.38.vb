' Handles the buttons of a child form that edits a document held in oCleBoll, and prepares the
' data those buttons hand to other forms. cmdCastelletti_Click moves the eight VAT slots and
' twenty contribution slots of the header rows into two tables, opens FRMVECAST on them, and then
' writes the edited values back and recalculates totals. The DatiTesta and Piede handlers act as
' tab switches: each one shows one panel and makes its own button the only bold one.
' CreaCaricoProduzione asks oCleBoll for the stock movements of the last document and, if the user
' agrees, starts a new document of type "T" that oCleBoll fills. NumeroPost configures ceColl from
' the current header, and ApriSchedaTrasp sums the row totals, runs FRMMGSCTR on SCHETRASP and
' copies its result back. Every method passes its exceptions to GestError.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__BASN
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__TLB
Imports SytaVan.CLN_SQL
Imports SytaVan.CLN__STR
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__CZOO
Imports SytaVan.CLE__CZTB

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

    ''' <summary>
    ''' Loads the flat, numbered header columns into row-per-slot tables so the dialog can edit them
    ''' as grids, then maps them back. The current row must save first. An early Exit Sub still
    ''' reaches Finally, so the dialog is always disposed.
    ''' </summary>
    Public Overridable Sub cmdCastelletti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCastelletti.Click
        Dim dtIva As DataTable = New DataTable
        Dim dtContrp As DataTable = New DataTable
        Dim frmCastelletti As FRMVECAST = Nothing
        Dim nCont As Integer = 0
        Dim oCastelOut As CLELBMENU.OutTestata = Nothing
        Try
            ValidaLastControl()
            ' If the current row cannot be saved, the method stops before the dialog is created,
            ' and the header stays untouched.
            If oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) = False Then
                Exit Sub
            End If
            ' oCastelOut goes in as Nothing and is read when dDiffCorpoRighe is set, so this call
            ' is what has to fill it.
            oCleBoll.CalcolaTotali(oCastelOut)

            '   caricamento dati esistenti sulle tabelle di appoggio
            dtIva.TableName = "IVA"
            dtIva.Columns.Add("xx_idiva", GetType(System.Int32))
            dtIva.Columns.Add("xx_codiva", GetType(System.Int32))
            dtIva.Columns.Add("xx_imponib", GetType(System.Decimal))
            dtIva.Columns.Add("xx_imposta", GetType(System.Decimal))
            dtIva.Columns.Add("xx_imponibv", GetType(System.Decimal))
            dtIva.Columns.Add("xx_impostav", GetType(System.Decimal))

            dtContrp.TableName = "CONTROP"
            dtContrp.Columns.Add("xx_id", GetType(System.Int32))
            dtContrp.Columns.Add("xx_ccontr", GetType(System.Int32))
            dtContrp.Columns.Add("xx_impcont", GetType(System.Decimal))
            dtContrp.Columns.Add("xx_impcontv", GetType(System.Decimal))

            ' Row index nCont-1 holds the columns with suffix nCont, so row 0 holds et_codiva_1
            ' through et_impostav_1. The write-back loop relies on the same mapping.
            For nCont = 1 To 8
                dtIva.Rows.Add(New Object() {nCont, oCleBoll.dttET.Rows(0)("et_codiva_" & nCont.ToString), _
                                            oCleBoll.dttET.Rows(0)("et_imponib_" & nCont.ToString), _
                                            oCleBoll.dttET.Rows(0)("et_imposta_" & nCont.ToString), _
                                            oCleBoll.dttET.Rows(0)("et_imponibv_" & nCont.ToString), _
                                            oCleBoll.dttET.Rows(0)("et_impostav_" & nCont.ToString)})
            Next

            ' There are twenty contribution slots, and they come from dttETC rather than dttET.
            ' For example, row 19 holds tm_ccontr_20, tm_impcont_20 and tm_impcontv_20.
            For nCont = 1 To 20
                dtContrp.Rows.Add(New Object() {nCont, oCleBoll.dttETC.Rows(0)("tm_ccontr_" & nCont.ToString), _
                                    oCleBoll.dttETC.Rows(0)("tm_impcont_" & nCont.ToString), _
                                    oCleBoll.dttETC.Rows(0)("tm_impcontv_" & nCont.ToString)})
            Next

            ' Marks every loaded row as Unchanged, so any RowState seen later reflects only edits
            ' made after this point.
            dtIva.AcceptChanges()
            dtContrp.AcceptChanges()

            frmCastelletti = NTSNewFormModal("FRMVECAST")
            frmCastelletti.Init(oMenu, Nothing, "", Nothing)
            frmCastelletti.InitEntity(oCleBoll)
            ' Adding a DataTable to a DataSet does not copy it. Edits made in the dialog therefore
            ' land in dtIva and dtContrp, which are read back after ShowDialog.
            frmCastelletti.ds.Tables.Add(dtIva)
            frmCastelletti.ds.Tables.Add(dtContrp)
            ' The dialog's grids are locked whenever ckEt_flscdb is unchecked.
            frmCastelletti.bBloccaGriglie = Not ckEt_flscdb.Checked
            ' The value passed is the gap between the contribution total and the row total, with
            ' decimals taken from oMenu.TrovaNdec(0). For example, totals of 150.00 and 148.50
            ' give 1.50.
            frmCastelletti.dDiffCorpoRighe = ArrDbl(oCastelOut.dTotimpocontr - oCastelOut.dTotimporighe, oMenu.TrovaNdec(0))

            frmCastelletti.ShowDialog()

            ' The dialog result is not checked, so the header is flagged as changed and
            ' overwritten however the dialog was closed.
            oCleBoll.bHasChangesET = True
            ' The dialog's date must be read here, because the dialog is disposed in Finally.
            oCleBoll.dttET.Rows(0).Item("et_dtcomiva") = _
                NTSCDate(frmCastelletti.edDtcomiva.Text)
            ' Reverses the load mapping. This assumes the dialog keeps all eight rows in their
            ' original order.
            For nCont = 1 To 8
                oCleBoll.dttET.Rows(0).Item("et_codiva_" & nCont.ToString) = _
                        dtIva.Rows(nCont - 1).Item("xx_codiva")
                oCleBoll.dttET.Rows(0).Item("et_imponib_" & nCont.ToString) = _
                        dtIva.Rows(nCont - 1).Item("xx_imponib")
                oCleBoll.dttET.Rows(0).Item("et_imposta_" & nCont.ToString) = _
                        dtIva.Rows(nCont - 1).Item("xx_imposta")
                oCleBoll.dttET.Rows(0).Item("et_imponibv_" & nCont.ToString) = _
                        dtIva.Rows(nCont - 1).Item("xx_imponibv")
                oCleBoll.dttET.Rows(0).Item("et_impostav_" & nCont.ToString) = _
                        dtIva.Rows(nCont - 1).Item("xx_impostav")
            Next
            For nCont = 1 To 20
                oCleBoll.dttETC.Rows(0).Item("tm_ccontr_" & nCont.ToString) = _
                        dtContrp.Rows(nCont - 1).Item("xx_ccontr")
                oCleBoll.dttETC.Rows(0).Item("tm_impcont_" & nCont.ToString) = _
                        dtContrp.Rows(nCont - 1).Item("xx_impcont")
                oCleBoll.dttETC.Rows(0).Item("tm_impcontv_" & nCont.ToString) = _
                        dtContrp.Rows(nCont - 1).Item("xx_impcontv")
            Next
            ' Totals are recomputed from the edited slots, this time without an output object.
            oCleBoll.CalcolaTotali()

        Catch Ex As Exception
            Dim strRitorno As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            oCastelOut = Nothing
            If Not frmCastelletti Is Nothing Then
                frmCastelletti.Dispose()
            End If
            frmCastelletti = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Each of the four DatiTesta handlers follows the same pattern: it bolds its own button,
    ''' clears the bold on the other three, and hides every panel except its own. A new Font is
    ''' built each time because the style of an existing Font cannot be changed in place.
    ''' </summary>
    Public Overridable Sub cmdDatiTesta1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDatiTesta1.Click
        Try
            cmdDatiTesta1.Font = New System.Drawing.Font(cmdDatiTesta1.Font, System.Drawing.FontStyle.Bold)
            If cmdDatiTesta2.Font.Bold Then
                cmdDatiTesta2.Font = New System.Drawing.Font(cmdDatiTesta2.Font, System.Drawing.FontStyle.Regular)
            End If
            If cmdDatiTesta3.Font.Bold Then
                cmdDatiTesta3.Font = New System.Drawing.Font(cmdDatiTesta3.Font, System.Drawing.FontStyle.Regular)
            End If
            If cmdDatiTesta4.Font.Bold Then
                cmdDatiTesta4.Font = New System.Drawing.Font(cmdDatiTesta4.Font, System.Drawing.FontStyle.Regular)
            End If

            pnDatiTesta2.Visible = False
            pnDatiTesta3.Visible = False
            pnDatiTesta4.Visible = False
            pnDatiTesta1.Visible = True
        Catch Ex As Exception
            Dim strRitorno As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdDatiTesta2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDatiTesta2.Click
        Try
            If cmdDatiTesta1.Font.Bold Then
                cmdDatiTesta1.Font = New System.Drawing.Font(cmdDatiTesta1.Font, System.Drawing.FontStyle.Regular)
            End If
            cmdDatiTesta2.Font = New System.Drawing.Font(cmdDatiTesta2.Font, System.Drawing.FontStyle.Bold)
            If cmdDatiTesta3.Font.Bold Then
                cmdDatiTesta3.Font = New System.Drawing.Font(cmdDatiTesta3.Font, System.Drawing.FontStyle.Regular)
            End If
            If cmdDatiTesta4.Font.Bold Then
                cmdDatiTesta4.Font = New System.Drawing.Font(cmdDatiTesta4.Font, System.Drawing.FontStyle.Regular)
            End If

            pnDatiTesta1.Visible = False
            pnDatiTesta3.Visible = False
            pnDatiTesta4.Visible = False
            pnDatiTesta2.Visible = True
        Catch Ex As Exception
            Dim strRitorno As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdDatiTesta3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDatiTesta3.Click
        Try
            If cmdDatiTesta1.Font.Bold Then
                cmdDatiTesta1.Font = New System.Drawing.Font(cmdDatiTesta1.Font, System.Drawing.FontStyle.Regular)
            End If
            If cmdDatiTesta2.Font.Bold Then
                cmdDatiTesta2.Font = New System.Drawing.Font(cmdDatiTesta2.Font, System.Drawing.FontStyle.Regular)
            End If
            cmdDatiTesta3.Font = New System.Drawing.Font(cmdDatiTesta3.Font, System.Drawing.FontStyle.Bold)
            If cmdDatiTesta4.Font.Bold Then
                cmdDatiTesta4.Font = New System.Drawing.Font(cmdDatiTesta4.Font, System.Drawing.FontStyle.Regular)
            End If
            Me.pnDatiTesta1.Visible = False
            pnDatiTesta2.Visible = False
            pnDatiTesta4.Visible = False
            pnDatiTesta3.Visible = True
        Catch Ex As Exception
            Dim strRitorno As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdDatiTesta4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDatiTesta4.Click
        Try
            If cmdDatiTesta1.Font.Bold Then
                cmdDatiTesta1.Font = New System.Drawing.Font(cmdDatiTesta1.Font, System.Drawing.FontStyle.Regular)
            End If
            If cmdDatiTesta2.Font.Bold Then
                cmdDatiTesta2.Font = New System.Drawing.Font(cmdDatiTesta2.Font, System.Drawing.FontStyle.Regular)
            End If
            If cmdDatiTesta3.Font.Bold Then
                cmdDatiTesta3.Font = New System.Drawing.Font(cmdDatiTesta3.Font, System.Drawing.FontStyle.Regular)
            End If
            cmdDatiTesta4.Font = New System.Drawing.Font(cmdDatiTesta4.Font, System.Drawing.FontStyle.Bold)

            pnDatiTesta1.Visible = False
            pnDatiTesta2.Visible = False
            pnDatiTesta3.Visible = False
            pnDatiTesta4.Visible = True
        Catch Ex As Exception
            Dim strRitorno As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The footer switch also docks the chosen panel with Fill and undocks the others, so the
    ''' visible panel takes the whole footer area.
    ''' </summary>
    Public Overridable Sub cmdPiedeTotali_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPiedeTotali.Click
        Try
            cmdPiedeTotali.Font = New System.Drawing.Font(cmdPiedeTotali.Font, System.Drawing.FontStyle.Bold)
            If cmdPiedeTrasporto.Font.Bold Then
                cmdPiedeTrasporto.Font = New System.Drawing.Font(cmdPiedeTrasporto.Font, System.Drawing.FontStyle.Regular)
            End If
            If cmdPiedeAltro.Font.Bold Then
                cmdPiedeAltro.Font = New System.Drawing.Font(cmdPiedeAltro.Font, System.Drawing.FontStyle.Regular)
            End If

            Me.pnPiedeTrasporto.Visible = False
            pnPiedeAltro.Visible = False
            Me.pnPiedeTrasporto.Dock = DockStyle.None
            pnPiedeAltro.Dock = DockStyle.None

            pnPiedeTotali.Visible = True
            pnPiedeTotali.Dock = DockStyle.Fill

        Catch Ex As Exception
            Dim strRitorno As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to cmdPiedeTrasporto. It shows pnPiedeTrasporto
    ''' docked to Fill.
    ''' </summary>
    Public Overridable Sub cmdPiedeAltro1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPiedeTrasporto.Click
        Try
            If cmdPiedeTotali.Font.Bold Then
                cmdPiedeTotali.Font = New System.Drawing.Font(cmdPiedeTotali.Font, System.Drawing.FontStyle.Regular)
            End If
            cmdPiedeTrasporto.Font = New System.Drawing.Font(cmdPiedeTrasporto.Font, System.Drawing.FontStyle.Bold)
            If cmdPiedeAltro.Font.Bold Then
                cmdPiedeAltro.Font = New System.Drawing.Font(cmdPiedeAltro.Font, System.Drawing.FontStyle.Regular)
            End If
            Me.pnPiedeTotali.Visible = False
            pnPiedeAltro.Visible = False
            Me.pnPiedeTotali.Dock = DockStyle.None
            pnPiedeAltro.Dock = DockStyle.None

            pnPiedeTrasporto.Visible = True
            pnPiedeTrasporto.Dock = DockStyle.Fill

        Catch Ex As Exception
            Dim strRitorno As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other two footer handlers, this one changes visibility only and leaves every Dock
    ''' setting as it was.
    ''' </summary>
    Public Overridable Sub cmdPiedeAltro2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPiedeAltro.Click
        Try
            If cmdPiedeTotali.Font.Bold Then
                cmdPiedeTotali.Font = New System.Drawing.Font(cmdPiedeTotali.Font, System.Drawing.FontStyle.Regular)
            End If
            If cmdPiedeTrasporto.Font.Bold Then
                cmdPiedeTrasporto.Font = New System.Drawing.Font(cmdPiedeTrasporto.Font, System.Drawing.FontStyle.Regular)
            End If
            cmdPiedeAltro.Font = New System.Drawing.Font(cmdPiedeAltro.Font, System.Drawing.FontStyle.Bold)

            Me.pnPiedeTotali.Visible = False
            Me.pnPiedeTrasporto.Visible = False

            pnPiedeAltro.Visible = True
        Catch Ex As Exception
            Dim strRitorno As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when either oCleBoll call fails, and also when an exception is caught, because
    ''' a Boolean function that exits without Return yields False. It returns True when there are no
    ''' movements, when the user declines, or when the load has been created.
    ''' </summary>
    Public Overridable Function CreaCaricoProduzione() As Boolean
        Dim dsTmp As New DataTable
        Dim dsSc, dsArt, dsAlv As New DataTable
        Try
            ' The bCreaCarProd flag is reset before any work begins.
            bCreaCarProd = False
            Cursor = Cursors.WaitCursor
            ' This call receives nCarProdInVendita as a Boolean (true only when it equals 1),
            ' while the later call receives the raw value.
            If oCleBoll.GetMovmagPerAutoCarprod(strLastTipork, nLastAnno, _
                                   strLastSerie, lLastNumdoc, IIf(nCarProdInVendita = 1, True, False), _
                                   dsSc, dsArt, dsAlv) = False Then
                Return False
            End If
            ' If nothing was unloaded, there is nothing to load, and this counts as success rather
            ' than failure.
            If dsSc.Rows.Count = 0 Then
                Return True
            End If
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129948680777947365, "Creare il carico da produzione per gli articoli appena scaricati?")) = DialogResult.No Then
                Return True
            End If

            ' The current document type is kept in strLastTiporktmp before the selector switches
            ' to "T" for the new load document.
            strLastTiporktmp = cbTipoDoc.SelectedValue
            cbTipoDoc.SelectedValue = "T"
            edAnnoDoc.Text = nLastAnno.ToString
            edSerieDoc.Text = " "
            ' Copy makes an independent snapshot of TESTA. It is taken before the new-document
            ' command runs, so the issued document's header reaches CreaCarprodDaDocEmesso
            ' unchanged.
            dsTmp = dsBoll.Tables("TESTA").Copy
            tlbNuovo_ItemClick(tlbNuovo, Nothing)

            ' The wait cursor is set again after tlbNuovo_ItemClick returns, so it shows during
            ' the creation step.
            Cursor = Cursors.WaitCursor
            If oCleBoll.CreaCarprodDaDocEmesso(strLastTipork, nLastAnno, _
                                   strLastSerie, lLastNumdoc, nCarProdInVendita, _
                                   dsTmp, dsSc, dsArt, dsAlv) = False Then
                Return False
            End If

            ' 27/04/05 nuovo setting per salvataggio carico produzione da DDT di vendita
            If Val(oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "CarProdInVenditaSalva ", "0", " ", "0")) <> 0 Then
                ' The new document is saved only when the CarProdInVenditaSalva setting is
                ' nonzero. A successful save leads to SetStato(0, False). A failed save does
                ' nothing more, and the method still returns True.
                If Salva(-1, False) Then

                    SetStato(0, False)
                Else

                End If
            End If

            Return True

        Catch Ex As Exception
            Dim strRitorno As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every exit path, including the early returns, and restores the default
            ' cursor.
            dsSc.Clear()
            dsArt.Clear()
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' ceColl is hidden first. It is configured and made visible again only for a document that is
    ''' already saved and a user whose SocialUser is "I".
    ''' </summary>
    Public Overridable Sub NumeroPost()
        Try
            ceColl.Visible = False
            If oCleBoll.bNew Then Exit Sub
            If oApp.User.SocialUser = "I" Then
                Dim oParam As CLE__CLDP = New CLE__CLDP
                Dim dt As DataTable
                Dim dtRow As DataRow
                dt = New DataTable
                dt.Columns.Add("codditt")
                dt.Columns.Add("spd_tipo")
                dt.Columns.Add("spd_tipork")
                dt.Columns.Add("spd_anno")
                dt.Columns.Add("spd_serie")
                dt.Columns.Add("spd_numdoc")

                ' Reads the header at dcBoll.Position, which is the record currently shown.
                dtRow = dsBoll.Tables("TESTA").Rows(dcBoll.Position)
                ' The columns were added without a type, so they default to String. The document
                ' number is therefore stored as text even though NTSCInt converts it first.
                dt.Rows.Add(New Object() {DittaCorrente, "D", _
                                NTSCStr(dtRow("et_tipork")), _
                                NTSCStr(dtRow("et_anno")), _
                                NTSCStr(dtRow("et_serie")), _
                                NTSCInt(dtRow("et_numdoc"))})
                dtRow = Nothing
                oParam.ctlPar1 = dt
                ceColl.NTSSetParam(oMenu, "", "BNVBOLL", oParam)
            End If
        Catch Ex As Exception
            Dim strRitorno As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' When bInSalva is True the caller has just saved, so totals are not recalculated here. The
    ''' method returns True on success, and False when an exception is caught.
    ''' </summary>
    Public Overridable Function ApriSchedaTrasp(ByVal bInSalva As Boolean) As Boolean
        Dim bNoPeso As Boolean
        Dim nSumColli As Decimal
        Dim nSumPeso As Decimal
        Dim nSumQuant As Decimal
        Dim dtart As New DataTable
        Dim oParam As CLE__CLDP = Nothing
        Dim i As Integer
        Dim oRow As DataRow
        Try
            If Not bInSalva Then  '...se è in salvataggio effettuato ricalcola totali
                oCleBoll.CalcolaTotali()
            End If
            ' The sums are built only when bConai is set. Otherwise colli, quantity and weight all
            ' go to FRMMGSCTR as zero, and bNoPeso as False.
            If oCleBoll.bConai Then
                For i = 0 To dsBoll.Tables("CORPO").Rows.Count - 1
                    oRow = dsBoll.Tables("CORPO").Rows(i)
                    ' The prefix test ignores case. An article "conai01" has "CONAI" as its first
                    ' five characters, so it is left out of the sums and bNoPeso becomes True.
                    If Strings.Left(NTSCStr(oRow("ec_codart")), 5).ToUpper <> "CONAI" Then
                        nSumColli += NTSCDec(oRow("ec_colli"))
                        nSumQuant += NTSCDec(oRow("ec_quant"))
                        ' Weight is added only when strCalcPesi is "S" and the article is found,
                        ' using the first ARTICO row. For example, ar_pesolor 2.5 times ec_quant 4
                        ' adds 10 to nSumPeso.
                        If oCleBoll.strCalcPesi = "S" Then
                            If oMenu.ValCodiceDb(NTSCStr(oRow("ec_codart")), DittaCorrente, "ARTICO", "S", "", dtart, "", "", "") Then
                                nSumPeso += NTSCDec(dtart.Rows(0)("ar_pesolor")) * NTSCDec(oRow("ec_quant"))
                            End If
                        End If
                    Else
                        bNoPeso = True
                    End If
                    oRow = Nothing
                Next
            End If

            ' The sums and the SCHETRASP and TESTA tables travel to FRMMGSCTR through this
            ' parameter object, which is read again after RunChild returns.
            oParam = New CLE__CLDP
            oParam.Ditta = DittaCorrente
            oParam.strNomProg = "BSVEBOLL"
            oParam.ctlPar1 = dsBoll.Tables("SCHETRASP")
            oParam.ctlPar2 = dsBoll.Tables("TESTA")
            oParam.dPar1 = nSumColli
            oParam.dPar2 = nSumQuant
            oParam.dPar3 = nSumPeso
            oParam.bPar1 = bNoPeso


            oMenu.RunChild("SytaVan", "FRMMGSCTR", "", DittaCorrente, "", _
                            "BNMGDOCU", oParam, "", True, True)
            ' If the form hands back rows, only the first one replaces the shared SCHETRASP
            ' content. If it hands back none, the shared table is emptied. In both cases the
            ' header is flagged as changed.
            If CType(oParam.ctlPar1, DataTable).Rows.Count > 0 Then
                oCleBoll.dsShared.Tables("SCHETRASP").Clear()
                If CType(oParam.ctlPar1, DataTable).Rows.Count > 0 Then
                    oCleBoll.dsShared.Tables("SCHETRASP").ImportRow(CType(oParam.ctlPar1, DataTable).Rows(0))
                End If
                oCleBoll.bHasChangesET = True
            Else
                oCleBoll.dsShared.Tables("SCHETRASP").Clear()
                oCleBoll.bHasChangesET = True
            End If

            ' This point is reached whatever the form returned.
            Return True
        Catch Ex As Exception
            Dim strRitorno As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

End Class
