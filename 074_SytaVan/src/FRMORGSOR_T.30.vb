' Helper routines for an order-entry child form. They read and write the form's dataset tables
' TESTA (header), CORPO (lines) and SCHETRASP, together with flags on the business object
' oCleGsor. Several methods open a child form through oMenu.RunChild, passing a CLE__CLDP
' parameter object. After RunChild returns, they read back the fields the child filled in. Header
' and footer buttons act as tabs, showing one panel of a group at a time. Most errors go to
' GestError and the method returns quietly; CalcolaSceffAppl instead rethrows the error wrapped in
' an NTSException.
Imports System
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__MENU
Imports SytaVan.CLHT__MENU

Imports SytaVan.CLMG__DOCU
Imports SytaVan.CLESC__STD

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.Utils

Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

    '------------------------------------------------------------

    '------------------------------------------------------------
    Public Overridable Sub CalcolaSceffAppl(ByVal nRiga As Integer)
        '------------------------------------------------------------
        Dim vDecScorpo As Decimal = 0
        ' Working values for the discount calculation: the starting price, the net price after
        ' every discount, and the list price.
        Dim vDecImponib As Decimal = 0
        Dim vDecPrelist As Decimal = 0
        Try
            ' The line is found by its ec_riga value, not by its position in the table; if no row
            ' matches, the method exits and leaves edPreList and edSconto unchanged.
            Dim rMyRow() As DataRow = dsGsor.Tables("CORPO").Select("ec_riga = " & nRiga.ToString)
            If rMyRow.Length = 0 Then Exit Sub
            ' The VAT-inclusive price ec_preziva is used only when the header flag et_scorpo is
            ' "S" and oCleGsor.bPrelistIvato is set. In every other case the net price ec_prezzo
            ' is used. The header's row 0 must exist.
            If dsGsor.Tables("TESTA").Rows(0)("et_scorpo").ToString = "S" And oCleGsor.bPrelistIvato = True Then
                vDecScorpo = NTSCDec(rMyRow(0)("ec_preziva"))
            Else
                vDecScorpo = NTSCDec(rMyRow(0)("ec_prezzo"))
            End If
            ' The percentage discounts are applied one after another, not added together. Then the
            ' fixed value discount ec_scontv is subtracted. Example: price 100 with ec_scont1 10
            ' and ec_scont2 5, other discounts 0: 100 × 0.90 = 90, 90 × 0.95 = 85.5.
            vDecImponib = (((((((vDecScorpo * (100 - NTSCDec(rMyRow(0)("ec_scont1"))) / 100) * (100 - NTSCDec(rMyRow(0)("ec_scont2"))) / 100) * (100 - NTSCDec(rMyRow(0)("ec_scont3"))) / 100) * (100 - NTSCDec(rMyRow(0)("ec_scont4"))) / 100) * (100 - NTSCDec(rMyRow(0)("ec_scont5"))) / 100) * (100 - NTSCDec(rMyRow(0)("ec_scont6"))) / 100) * (100 - NTSCDec(rMyRow(0)("ec_scontp"))) / 100) - NTSCDec(rMyRow(0)("ec_scontv"))
            vDecPrelist = NTSCDec(rMyRow(0)("ec_prelist"))
            edPreList.Text = vDecPrelist.ToString
            ' When the list price is zero, this guard prevents a division by zero. A zero net
            ' price also shows "0" instead of a 100% discount.
            If vDecImponib <> 0 And vDecPrelist <> 0 Then
                ' Gives the total discount as a percentage of the list price. Example: list price
                ' 120 and net price 85.5 give (120 − 85.5) / 120 × 100 = 28.75, passed through
                ' ArrDbl with 2.
                edSconto.Text = ArrDbl(((vDecPrelist - vDecImponib) / vDecPrelist) * 100, 2).ToString
            Else
                edSconto.Text = "0"
            End If

        Catch ex As Exception
            ' Unlike the other methods here, the error is wrapped and rethrown, so the caller must
            ' handle it.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Sub

    '------------------------------------------------------------
    Public Overridable Function LeggiPromozioni(ByVal strCodart As String, ByVal strDatdoc As String) As Integer
        '------------------------------------------------------------
        Try

            Dim objPars As New CLE__CLDP
            Dim intPrezzo As Integer

            ' The article code and document date go to the child in strPar1 and strPar2. dPar1 is
            ' reset to 0, so if the child writes nothing back, the result is 0.
            objPars.Ditta = DittaCorrente
            objPars.strNomProg = "BNORGSOR"
            objPars.strPar1 = strCodart
            objPars.strPar2 = strDatdoc
            objPars.dPar1 = 0
            oMenu.RunChild("SytaVan", "FRMMGPROA", "", DittaCorrente, "", "BNMGPROA", objPars, "", True, True)

            ' The child's answer comes back in dPar1 and is returned as an Integer.
            intPrezzo = NTSCInt(objPars.dPar1)

            Return intPrezzo

        Catch ex As Exception
            ' After the error is logged, the function ends without a Return, so by VB rules the
            ' caller receives 0.
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    '-----------------------------------------------------------------------------------------------------
    Public Overridable Function RigaConArticoloOk(ByVal bSuCodart As Boolean) As Boolean
        '-----------------------------------------------------------------------------------------------------
        Try
            ' Controlli Riga
            If grRighe.Focused = False Then
                ' The checks run in order: grid focus, a current row, a non-empty ec_codart, and
                ' then the focused column. Each failure shows its own message and returns False.
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134541124000, "Posizionarsi prima su una riga di griglia contenente il 'codice articolo'"))
                Return False
            End If
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134554228000, "Posizionarsi prima su una riga di griglia contenente il 'codice articolo'"))
                Return False
            Else
                If NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart")) = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128689606437812500, "Posizionarsi prima su una riga di griglia con 'codice articolo' impostato"))
                    Return False
                End If
            End If
            ' The column check applies only when bSuCodart is True, so callers that need just a
            ' line with an article pass False.
            If grvRighe.FocusedColumn.Name <> "ec_codart" And bSuCodart = True Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134799954000, "Posizionarsi prima sulla colonna 'codice articolo'"))
                Return False
            End If

            Return True
        Catch ex As Exception
            ' If an exception is logged here, the Boolean function falls through and returns
            ' False.
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    '------------------------------------------------------------
    Public Overridable Sub tlbDaLista_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDaLista.ItemClick
        '------------------------------------------------------------
        Dim pars As New CLE__CLDP

        Try
            ' The header's warehouse goes to the selection form in dPar1. dPar2 is zeroed so the
            ' code can tell whether the child chose a list.
            pars.dPar1 = NTSCInt(dsGsor.Tables("TESTA").Rows(0)("et_magaz"))
            pars.dPar2 = 0
            oMenu.RunChild("SytaVan", "FRMMGSELI", "", DittaCorrente, "", "BNMGDOCU", pars, "", True, True)

            ' A nonzero dPar2 means a list was picked. Its number and the child's bPar1 choice are
            ' passed to ImportaDaLista.
            If pars.dPar2 <> 0 Then
                oCleGsor.ImportaDaLista(NTSCInt(pars.dPar2), pars.bPar1)
            End If
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '------------------------------------------------------------
    Public Overridable Sub cmdDatiTesta1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDatiTesta1.Click
        '------------------------------------------------------------
        Try
            ' The four header buttons behave as tabs: the clicked button turns bold, any other
            ' bold button is reset to regular, and all panels are hidden before the chosen one is
            ' shown.
            cmdDatiTesta1.Font = New Font(cmdDatiTesta1.Font, FontStyle.Bold)
            If cmdDatiTesta2.Font.Bold = True Then cmdDatiTesta2.Font = New Font(cmdDatiTesta2.Font, FontStyle.Regular)
            If cmdDatiTesta3.Font.Bold = True Then cmdDatiTesta3.Font = New Font(cmdDatiTesta3.Font, FontStyle.Regular)
            If cmdDatiTesta4.Font.Bold = True Then cmdDatiTesta4.Font = New Font(cmdDatiTesta4.Font, FontStyle.Regular)
            pnDatiTesta2.Visible = False
            pnDatiTesta3.Visible = False
            pnDatiTesta4.Visible = False
            pnDatiTesta1.Visible = True
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '------------------------------------------------------------
    Public Overridable Sub cmdDatiTesta2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDatiTesta2.Click
        '------------------------------------------------------------
        Try
            ' Same tab pattern as above, selecting panel 2.
            If cmdDatiTesta1.Font.Bold = True Then cmdDatiTesta1.Font = New Font(cmdDatiTesta1.Font, FontStyle.Regular)
            cmdDatiTesta2.Font = New Font(cmdDatiTesta2.Font, FontStyle.Bold)
            If cmdDatiTesta3.Font.Bold = True Then cmdDatiTesta3.Font = New Font(cmdDatiTesta3.Font, FontStyle.Regular)
            If cmdDatiTesta4.Font.Bold = True Then cmdDatiTesta4.Font = New Font(cmdDatiTesta4.Font, FontStyle.Regular)

            pnDatiTesta1.Visible = False
            pnDatiTesta3.Visible = False
            pnDatiTesta4.Visible = False
            pnDatiTesta2.Visible = True
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '------------------------------------------------------------
    Public Overridable Sub cmdDatiTesta3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDatiTesta3.Click
        '------------------------------------------------------------
        Try
            ' Same tab pattern, selecting panel 3.
            If cmdDatiTesta1.Font.Bold = True Then cmdDatiTesta1.Font = New Font(cmdDatiTesta1.Font, FontStyle.Regular)
            If cmdDatiTesta2.Font.Bold = True Then cmdDatiTesta2.Font = New Font(cmdDatiTesta2.Font, FontStyle.Regular)
            cmdDatiTesta3.Font = New Font(cmdDatiTesta3.Font, FontStyle.Bold)
            If cmdDatiTesta4.Font.Bold = True Then cmdDatiTesta4.Font = New Font(cmdDatiTesta4.Font, FontStyle.Regular)
            pnDatiTesta1.Visible = False
            pnDatiTesta2.Visible = False
            pnDatiTesta4.Visible = False
            pnDatiTesta3.Visible = True
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '------------------------------------------------------------
    Public Overridable Sub cmdDatiTesta4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDatiTesta4.Click
        '------------------------------------------------------------
        Try
            ' Same tab pattern, selecting panel 4.
            If cmdDatiTesta1.Font.Bold = True Then cmdDatiTesta1.Font = New Font(cmdDatiTesta1.Font, FontStyle.Regular)
            If cmdDatiTesta2.Font.Bold = True Then cmdDatiTesta2.Font = New Font(cmdDatiTesta2.Font, FontStyle.Regular)
            If cmdDatiTesta3.Font.Bold = True Then cmdDatiTesta3.Font = New Font(cmdDatiTesta3.Font, FontStyle.Regular)
            cmdDatiTesta4.Font = New Font(cmdDatiTesta4.Font, FontStyle.Bold)
            pnDatiTesta1.Visible = False
            pnDatiTesta2.Visible = False
            pnDatiTesta3.Visible = False
            pnDatiTesta4.Visible = True
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '------------------------------------------------------------
    Public Overridable Sub cmdSitcli_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSitcli.Click
        '------------------------------------------------------------
        Dim strAppoggio As String = ""
        Try
            ' A customer/supplier account must be set first. Exit Try skips the child form, but
            ' the Finally block still restores the cursor.
            If NTSCInt(edEt_conto.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130293538887050790, "Impostare prima il cliente/fornitore"))
                Exit Try
            End If

            Me.Cursor = Cursors.WaitCursor

            ' The account is passed as a "SITUAZ:" prefixed string argument rather than through a
            ' parameter object, which is why Nothing is passed in that position.
            strAppoggio = "SITUAZ:" & edEt_conto.Text
            oMenu.RunChild("SytaVan", "FRMDKKONS", "", DittaCorrente, "", "BNDKKONS", Nothing, strAppoggio, True, True)

        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every path, including the early exit and errors, so the wait cursor never
            ' stays on.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    '------------------------------------------------------------
    Public Overridable Sub cmdPiedeTotali_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPiedeTotali.Click
        '------------------------------------------------------------
        Try

            ' The footer buttons follow the same tab pattern as the header buttons, here over
            ' three panels.
            cmdPiedeTotali.Font = New Font(cmdPiedeTotali.Font, FontStyle.Bold)
            If Me.cmdPiedeTrasporto.Font.Bold = True Then cmdPiedeTrasporto.Font = New Font(cmdPiedeTrasporto.Font, FontStyle.Regular)
            If Me.cmdPiedeAltro.Font.Bold = True Then cmdPiedeAltro.Font = New Font(cmdPiedeAltro.Font, FontStyle.Regular)

            pnPiedeTrasporto.Visible = False
            pnPiedeAltro.Visible = False
            pnPiedeTotali.Visible = True

        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Despite its name, this handler is wired to cmdPiedeTrasporto and shows the transport panel.
    ''' </summary>
    Public Overridable Sub cmdPiedeAltro1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPiedeTrasporto.Click
        '------------------------------------------------------------
        Try

            If Me.cmdPiedeTotali.Font.Bold = True Then cmdPiedeTotali.Font = New Font(cmdPiedeTotali.Font, FontStyle.Regular)
            cmdPiedeTrasporto.Font = New Font(cmdPiedeTrasporto.Font, FontStyle.Bold)
            If Me.cmdPiedeAltro.Font.Bold = True Then cmdPiedeAltro.Font = New Font(cmdPiedeAltro.Font, FontStyle.Regular)

            pnPiedeTotali.Visible = False
            pnPiedeAltro.Visible = False
            pnPiedeTrasporto.Visible = True

        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Wired to cmdPiedeAltro; it shows the "other" footer panel.
    ''' </summary>
    Public Overridable Sub cmdPiedeAltro2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPiedeAltro.Click
        '------------------------------------------------------------
        Try

            If Me.cmdPiedeTotali.Font.Bold = True Then cmdPiedeTotali.Font = New Font(cmdPiedeTotali.Font, FontStyle.Regular)
            If Me.cmdPiedeTrasporto.Font.Bold = True Then cmdPiedeTrasporto.Font = New Font(cmdPiedeTrasporto.Font, FontStyle.Regular)
            cmdPiedeAltro.Font = New Font(cmdPiedeAltro.Font, FontStyle.Bold)

            pnPiedeTotali.Visible = False
            pnPiedeTrasporto.Visible = False
            pnPiedeAltro.Visible = True

        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '------------------------------------------------------------
    Public Overridable Sub NumeroPost()
        '------------------------------------------------------------
        Try

            ' ceColl is hidden first, so for a new document (bNew) it stays hidden. This method
            ' never sets it visible again.
            ceColl.Visible = False

            If oCleGsor.bNew = True Then
                Exit Sub
            End If

            ' The parameters are set up only when the user's SocialUser value is "I".
            If oApp.User.SocialUser = "I" Then
                Dim objPars As New CLE__CLDP
                Dim tbAppo As New DataTable

                tbAppo.Columns.Add("codditt")
                tbAppo.Columns.Add("spd_tipo")
                tbAppo.Columns.Add("spd_tipork")
                tbAppo.Columns.Add("spd_anno")
                tbAppo.Columns.Add("spd_serie")
                tbAppo.Columns.Add("spd_numdoc")

                objPars.bPar1 = True
                ' The document key is read from the TESTA row at the binding position
                ' dcGsor.Position, not from row 0.
                Dim rDati As DataRow = dsGsor.Tables("TESTA").Rows(dcGsor.Position)

                ' Builds a single-row key table: company, the fixed type "O", then the header's
                ' tipork, anno, serie and numdoc, in the same order as the columns added above.
                tbAppo.Rows.Add(New Object() {DittaCorrente, "O", NTSCStr(rDati("et_tipork")), NTSCStr(rDati("et_anno")), NTSCStr(rDati("et_serie")), NTSCInt(rDati("et_numdoc"))})
                rDati = Nothing

                objPars.ctlPar1 = tbAppo

                ' The key table is passed to the control in ctlPar1, with bPar1 set to True.
                ceColl.NTSSetParam(oMenu, "", "BNORGSOR", objPars)

            End If

        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '------------------------------------------------------------------
    Public Overridable Function ApriSchedaTrasp(ByVal bInSalva As Boolean) As Boolean
        '------------------------------------------------------------------
        Try
            Dim nTotColli As Decimal
            Dim nTotQuant As Decimal
            Dim nTotPeso As Decimal
            Dim objPars As CLE__CLDP = Nothing
            Dim tbArt As New DataTable
            Dim bCambiatoNumero As Boolean

            ' se siamo in fase di salvataggio c'è già il calcolatotali fatto
            If bInSalva = False Then
                oCleGsor.CalcolaTotali()
            End If
            ' Totals are summed only when bConai is set; otherwise colli, quantity and weight go
            ' to the child as 0 and bCambiatoNumero stays False.
            If oCleGsor.bConai Then
                For nriga As Integer = 0 To dsGsor.Tables("CORPO").Rows.Count - 1
                    Dim dr As DataRow = dsGsor.Tables("CORPO").Rows(nriga)
                    ' VB evaluates the two comparisons from left to right, so the test is true
                    ' when the first five characters of the article code, in upper case, are not
                    ' "CONAI". Those lines are added to the totals, and any CONAI line sets
                    ' bCambiatoNumero instead.
                    If Strings.Left(NTSCStr(dr("ec_codart")), 5).ToUpper = "CONAI" = False Then
                        nTotColli = nTotColli + NTSCDec(dr("ec_colli"))
                        nTotQuant = nTotQuant + NTSCDec(dr("ec_quant"))
                        If oCleGsor.strCalcPesi = "S" Then
                            ' Weight is added only when strCalcPesi is "S" and the ARTICO lookup
                            ' succeeds. Each line adds gross weight × quantity; for example,
                            ' ar_pesolor 2.5 and quantity 4 add 10.
                            If oMenu.ValCodiceDb(NTSCStr(dr("ec_codart")), DittaCorrente, "ARTICO", "S", "", tbArt, "", "", "") = True Then
                                nTotPeso = nTotPeso + (NTSCDec(tbArt.Rows(0)("ar_pesolor")) * NTSCDec(dr("ec_quant")))
                            End If
                        End If
                    Else
                        bCambiatoNumero = True
                    End If
                    dr = Nothing
                Next
            End If

            ' The transport-sheet form receives the SCHETRASP and TESTA tables, the three totals
            ' and the CONAI flag.
            objPars = New CLE__CLDP
            objPars.Ditta = DittaCorrente
            objPars.strNomProg = "BSORGSOR"
            objPars.ctlPar1 = dsGsor.Tables("SCHETRASP")
            objPars.ctlPar2 = dsGsor.Tables("TESTA")
            objPars.dPar1 = nTotColli
            objPars.dPar2 = nTotQuant
            objPars.dPar3 = nTotPeso
            objPars.bPar1 = bCambiatoNumero
            oMenu.RunChild("SytaVan", "FRMMGSCTR", "", DittaCorrente, "", "BNMGDOCU", objPars, "", True, True)

            ' After the child returns, the shared SCHETRASP table is emptied. If the child's table
            ' has rows, only its first row is imported, so the shared table holds at most one row.
            If CType(objPars.ctlPar1, DataTable).Rows.Count > 0 Then
                oCleGsor.dsShared.Tables("SCHETRASP").Clear()
                If CType(objPars.ctlPar1, DataTable).Rows.Count > 0 Then oCleGsor.dsShared.Tables("SCHETRASP").ImportRow(CType(objPars.ctlPar1, DataTable).Rows(0))
                ' bHasChangesET is set on both branches, so opening the sheet always marks the
                ' header as changed, even when nothing was edited.
                oCleGsor.bHasChangesET = True
            Else
                oCleGsor.dsShared.Tables("SCHETRASP").Clear()
                oCleGsor.bHasChangesET = True
            End If
            ' True is returned only when no exception occurs. After a logged error, the function
            ' falls through and returns False.
            Return True
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

End Class
