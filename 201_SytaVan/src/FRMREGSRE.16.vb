' Handles actions of the retail sales document: gift card and free-gift option menus, removing a
' free-gift line, article lookup and graphic search that write picked codes into the line grid,
' the deposit/balance setup, and the checks run before the totals page opens. The option menus
' show a modal picker; the picker's chosen button name is looked up as a public method of this
' form and invoked with the row text. Lines live in the CORPO table of dsGsre and the header in
' row 0 of oCleGsre.dttEt, which must exist before the lookup or the deposit code runs. Errors go
' to GestError, after which functions return their default False.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLEREGSRE
Imports System.Threading.Thread

Partial Public Class FRMREGSRE
    Inherits FRM__CHIL


    ''' <summary>
    ''' Opens the gift movements child form, passing the barcode through strPar1.
    ''' </summary>
    Public Overridable Sub cmdMovimentiGift(ByVal strBarcode As String)
        Dim oPar As New CLE__CLDP
        Dim oEx As Exception
        Dim strMsgErr As String

        Try
            oPar.strPar1 = strBarcode
            oMenu.RunChild("SytaVan", "FRMREMOVG", "", DittaCorrente, "", "BNREMOVG", oPar, "", True, True)
            Exit Sub

        Catch oEx
            strMsgErr = GestError(oEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Removes at most one free-gift line (type 'O'): the first whose article code and description
    ''' both occur in the row text. Totals are then recalculated whether or not a line was removed.
    ''' </summary>
    Public Overridable Sub cmdCancellaOmaggio(ByVal strTextRow As String)
        Dim dr() As DataRow
        Dim strCod As String
        Dim i As Integer
        Dim oEx As Exception
        Dim strMsgErr As String

        Try
            dr = dsGsre.Tables("CORPO").Select("ec_tiporiga = 'O'")

            For i = 0 To dr.Length - 1
                strCod = NTSCStr(dr(i).Item("ec_descr"))
                ' Descriptions of 18 or more characters are compared by their first 18 only. A
                ' 25-character description matches if its first 18 appear in the text; shorter
                ' ones must appear whole.
                If strCod.Length >= 18 Then strCod = NTSCStr(dr(i).Item("ec_descr")).Substring(0, 18)
                ' An empty code or description always counts as contained, because String.Contains
                ' of an empty string is true.
                If strTextRow.Contains(NTSCStr(dr(i).Item("ec_codart"))) And strTextRow.Contains(strCod) Then
                    dr(i).Delete()
                    Exit For
                End If
            Next

            oCleGsre.CalcolaTotali()

            Exit Sub

        Catch oEx
            strMsgErr = GestError(oEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False without showing the menu when the row text has no '-'. Otherwise it returns
    ''' True whether or not anything was picked, and False only when Init fails or an error occurs.
    ''' </summary>
    Public Overridable Function OpzGiftCard(ByVal strTextRow As String) As Boolean
        Dim frmGcard As FRMREGIFT = Nothing
        Dim oPar As New CLE__CLDP
        Dim strSplit() As String
        Dim oEx As Exception
        Dim strMsgErr As String
        Dim Mi As System.Reflection.MethodInfo

        ' Created before the Try, but the Finally still disposes it on every early Return inside
        ' the Try.
        frmGcard = NTSNewFormModal("FRMREGIFT")

        Try
            strSplit = strTextRow.Split("-"c)
            ' Only the text after the last '-' is kept, trimmed. For example, "Gift 50 - 12345"
            ' becomes "12345", and that value is what the picked method receives.
            If strSplit.Length > 1 Then strTextRow = strSplit(strSplit.Length - 1).Trim Else Return False

            ' The menu is placed at the mouse pointer, 10 pixels lower.
            oPar.dPar1 = Cursor.Position.Y + 10
            oPar.dPar2 = Cursor.Position.X
            If Not frmGcard.Init(oMenu, oPar, DittaCorrente, Nothing) Then Return False
            frmGcard.InitEntity(oCleGsre)
            frmGcard.ShowDialog()

            If frmGcard.bOk Then
                ' GetMethod finds public methods by name. If no method has that name, nothing runs
                ' and True is still returned.
                Mi = Me.GetType().GetMethod(frmGcard.strPulsante)
                If Not Mi Is Nothing Then
                    Mi.Invoke(Me, New Object() {strTextRow})
                End If
            End If
            Return True

        Catch oEx
            strMsgErr = GestError(oEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not (frmGcard Is Nothing) Then frmGcard.Dispose()
            frmGcard = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same flow as OpzGiftCard, but the whole row text is passed on unsplit, so a method such as
    ''' cmdCancellaOmaggio can search it.
    ''' </summary>
    Public Overridable Function OpzOmaggi(ByVal strTextRow As String) As Boolean
        Dim frmOmaggi As FRMREMNOM = Nothing
        frmOmaggi = NTSNewFormModal("FRMREMNOM")
        Dim oPar As New CLE__CLDP
        Dim oEx As Exception
        Dim strMsgErr As String
        Dim Mi As System.Reflection.MethodInfo

        Try
            oPar.dPar1 = Cursor.Position.Y + 10
            oPar.dPar2 = Cursor.Position.X
            If Not frmOmaggi.Init(oMenu, oPar, DittaCorrente, Nothing) Then Return False
            frmOmaggi.InitEntity(oCleGsre)
            frmOmaggi.ShowDialog()

            If frmOmaggi.bOk Then
                Mi = Me.GetType().GetMethod(frmOmaggi.strPulsante)
                If Not Mi Is Nothing Then
                    Mi.Invoke(Me, New Object() {strTextRow})
                End If
            End If
            Return True

        Catch oEx
            strMsgErr = GestError(oEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmOmaggi Is Nothing Then frmOmaggi.Dispose()
            frmOmaggi = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Seeds the article zoom with the header date and price list, and with the code typed in the
    ''' grid cell or article box. It then applies the result: empty means nothing, "*" means a
    ''' multiple pick in oPar.oParam, and any other value is a single code.
    ''' </summary>
    Public Overridable Sub ZoomArticolo(ByVal oPar As CLE__PATB)
        Dim oRow As DataRow
        Dim drOut As DataRow
        Dim oEx As Exception
        Dim strMsgErr As String
        Dim ctlEditing As NTSTextBoxStr

        Try
            oPar.strDatreg = NTSCStr(oCleGsre.dttEt.Rows(0)("et_datcom"))
            oPar.nListino = NTSCInt(oCleGsre.dttEt.Rows(0)("et_listino"))

            ' ctlEditing is set only when the article box, not the grid code cell, has focus. That
            ' is what routes a single pick to the article box further down.
            If grvRighe.Focused And grvRighe.FocusedColumn.Equals(ec_codart) Then
                SetFastZoom(NTSCStr(grvRighe.EditingValue), oPar)
            ElseIf edCodart.Focused Then
                ctlEditing = edCodart
                SetFastZoom(ctlEditing.Text, oPar)
            End If

            NTSZOOM.strIn = ""
            NTSZOOM.ZoomStrIn("ZOOMRETAILARTICO", DittaCorrente, oPar)

            If NTSZOOM.strIn.Trim = "" Then
                Exit Sub
            ElseIf NTSZOOM.strIn = "*" Then
                If Not oPar.oParam Is Nothing AndAlso oPar.oParam.Rows.Count > 0 Then
                    ' The first picked row fills the focused line only when that line's code is
                    ' blank, or when exactly one row was picked and the article box is not
                    ' focused. For example, with "ART1" in the cell and 3 picks, all 3 are
                    ' appended. With a blank cell, the first fills it and 2 are appended.
                    If Not grvRighe.GetFocusedValue Is Nothing And (NTSCStr(grvRighe.GetFocusedValue).Trim = "" Or oPar.oParam.Rows.Count = 1) And (NTSCStr(grvRighe.GetFocusedValue).Trim = "" Or Not edCodart.Focused) Then
                        If Not NTSCStr(oPar.oParam.Rows(0)("ar_codart")) = NTSCStr(grvRighe.GetFocusedValue) Then grvRighe.SetFocusedValue(NTSCStr(oPar.oParam.Rows(0)("ar_codart")))
                        If Not oPar.strDescr.Trim = "" Then grvRighe.SetFocusedRowCellValue(ec_tctaglia, oPar.strDescr)
                        ' Delete plus AcceptChanges drops the first row, so the loop below sees
                        ' only the remaining picks.
                        oPar.oParam.Rows(0).Delete()
                        oPar.oParam.AcceptChanges()
                    End If
                    If oPar.oParam.Rows.Count > 0 Then
                        For Each oRow In oPar.oParam.Rows
                            oCleGsre.dttEc.Rows.Add(oCleGsre.dttEc.NewRow)
                            drOut = oCleGsre.dttEc.Rows(oCleGsre.dttEc.Rows.Count - 1)
                            drOut.Item("ec_codart") = oRow("ar_codart").ToString
                            If Not NTSCStr(oRow("xx_taglia")).Trim = "" Then drOut("ec_tctaglia") = NTSCStr(oRow("xx_taglia"))
                            ' Focus follows each appended line, ending on the last one.
                            grvRighe.FocusedRowHandle = oCleGsre.dttEc.Rows.Count - 1
                        Next
                        oCleGsre.bHasChanges = True
                        ' Only the last appended line is passed to RecordSalva, together with the
                        ' grid's current row, which focus has just moved to.
                        oCleGsre.RecordSalva(oCleGsre.dttEc.Rows.Count - 1, False, grvRighe.NTSGetCurrentDataRow)
                    End If
                    ' Cleared so that a later zoom starts with no leftover picks.
                    oPar.oParam.Clear()
                End If
            ElseIf Not ctlEditing Is Nothing Then
                ' Picked from the article box: the code goes in as one typed there (its line priced,
                ' its detail and its promotions).
                edCodart.Text = NTSZOOM.strIn
                ' Calling the validation handler directly gives the picked code the same
                ' processing as a typed one.
                edCodart_Validated(edCodart, EventArgs.Empty)
                If Not oPar.strDescr.Trim = "" Then grvRighe.SetFocusedRowCellValue(ec_tctaglia, oPar.strDescr)
            ElseIf NTSZOOM.strIn <> NTSCStr(grvRighe.EditingValue) Then
                'Torno dalla ricerca standard
                If NTSCStr(grvRighe.GetFocusedValue).Trim = "" Or Not edCodart.Focused() Then
                    ' Overwrites the focused line's code, then saves that line at the binding
                    ' position.
                    grvRighe.SetFocusedRowCellValue(ec_codart, NTSZOOM.strIn)
                    If Not oPar.strDescr.Trim = "" Then grvRighe.SetFocusedRowCellValue(ec_tctaglia, oPar.strDescr)
                    ' Picked into the cell: the line is confirmed as one typed there (its detail and
                    ' promotions).
                    oCleGsre.RecordSalva(dcCorpo.Position, False, grvRighe.NTSGetCurrentDataRow)
                Else
                    ' Reached when the focused line already has a code and the article box has
                    ' focus. The pick is appended as a new line instead, and it is not saved here.
                    oCleGsre.dttEc.Rows.Add(oCleGsre.dttEc.NewRow)
                    oCleGsre.dttEc.Rows(oCleGsre.dttEc.Rows.Count - 1).Item("ec_codart") = NTSZOOM.strIn
                    If Not oPar.strDescr.Trim = "" Then oCleGsre.dttEc.Rows(oCleGsre.dttEc.Rows.Count - 1).Item("ec_tctaglia") = oPar.strDescr
                    grvRighe.FocusedRowHandle = oCleGsre.dttEc.Rows.Count - 1
                End If
            End If

        Catch oEx
            strMsgErr = GestError(oEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the graphic search with a fresh parameter object.
    ''' </summary>
    Public Overridable Function RicercaGrafica() As Boolean
        Try
            Return RicercaGrafica(Nothing)
        Catch oEx As Exception
            Dim strMsgErr As String
            strMsgErr = GestError(oEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' If a custom override handles the call, its output becomes the result. Otherwise the pending
    ''' edit is committed and the search form opens; a code returned in strPar2 fills the current
    ''' blank line or a newly appended one.
    ''' </summary>
    Public Overridable Function RicercaGrafica(ByVal oPar As CLE__CLDP) As Boolean
        Dim dtRet As New DataTable
        Dim oOut As Object
        Dim oEx As Exception, strMsgErr As String

        Try
            oOut = Nothing
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, New ArrayList(New Object() {oPar}), oOut) Then Return CBool(oOut)

            ValidaLastControl()

            If oPar Is Nothing Then oPar = New CLE__CLDP
            ' Reset before each opening, so values left from a previous run are not read as the
            ' new result.
            oPar.bPar1 = False
            oPar.strPar2 = ""
            oMenu.RunChild("SytaVan", "FRMRERICG", oApp.Tr(Me, 129495919016775145, "Ricerca grafica"), DittaCorrente, "", "BNRERICG", oPar, "", True, True)
            If Not oPar.strPar2 = "" Then
                ' True only when a current row exists and its code is blank; in every other case a
                ' new line is appended.
                If Not (grvRighe.NTSGetCurrentDataRow Is Nothing OrElse NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_codart")).Trim <> "") Then
                    grvRighe.NTSGetCurrentDataRow().Item("ec_codart") = oPar.strPar2
                Else
                    dsGsre.Tables("CORPO").Rows.Add()
                    dsGsre.Tables("CORPO").Rows(dsGsre.Tables("CORPO").Rows.Count - 1).Item("ec_codart") = oPar.strPar2
                    dcCorpo.Position = dsGsre.Tables("CORPO").Rows.Count - 1
                    GrvRighe_RowColChange()
                    ' In this mode the grid is rebound so that it shows the new row, and the
                    ' position is set again afterwards.
                    If IsBis() Then
                        grRighe.DataSource = Nothing
                        grRighe.DataSource = dcCorpo
                        dcCorpo.Position = dsGsre.Tables("CORPO").Rows.Count - 1
                    End If
                End If
            End If

            ' Unless the search form set bPar1, a nonzero RicGrafRiapri setting reopens the search
            ' recursively with the same oPar. This repeats until bPar1 comes back True or the
            ' setting is zero.
            If oPar.bPar1 = False Then
                If oCleGsre.LeggiPers("RicGrafRiapri", dtRet) Then
                    If NTSCInt(dtRet.Rows(0).Item("val")) Then
                        RicercaGrafica(oPar)
                    End If
                End If
            End If
            Return True

        Catch oEx
            strMsgErr = GestError(oEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Applies the default document type for balance payments and marks deposit blocks as active.
    ''' For example, a setting of 3 with a header of 1 sets the header to 3, while a setting of 0
    ''' leaves the header unchanged.
    ''' </summary>
    Public Overridable Function BlocchiSaldoAcconto() As Boolean
        Dim dt As New DataTable

        Try
            If oCleGsre.LeggiPers("RetailDefTipobfSaldo", dt) Then
                If NTSCInt(dt.Rows(0).Item("val")) <> NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_tipobf")) _
                    And NTSCInt(dt.Rows(0).Item("val")) <> 0 Then
                    ' The flag is raised only around this assignment and lowered right after it.
                    oCleGsre.bNoMsgTpbf = True
                    oCleGsre.dttEt.Rows(0).Item("et_tipobf") = NTSCInt(dt.Rows(0).Item("val"))
                    oCleGsre.bNoMsgTpbf = False
                End If
            End If
            oCleGsre.bBlocchiAcconto = True
            Return True

        Catch oEx As Exception
            Dim strMsgErr As String
            strMsgErr = GestError(oEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Runs the checks in order, returning False to keep the totals page closed. On tab 0 a failing
    ''' line stops the check at once; on other tabs it sets bBloccoTotali and the checks carry on.
    ''' bReqAuth stays True only during the per-line checks and is cleared on each exit, including
    ''' errors.
    ''' </summary>
    Public Overridable Function TestPreAperturaTotali(ByVal lSelTabIndex As Integer, ByRef bBloccoTotali As Boolean) As Boolean

        Dim drOmaggio() As DataRow
        Dim nCorpo As Integer
        Dim nGv As Integer
        Dim drGiftCard() As DataRow = Nothing
        Dim oPar As CLE__CLDP
        Dim strMsgGiftCard As String = ""
        Dim i As Integer
        Dim strMsgErr As String
        Dim oEx As Exception

        Try
            ValidaLastControl()
            oCleGsre.bReqAuth = True
            'Test Obbligatorieta' degli Sconti 
            For nCorpo = 0 To dsGsre.Tables("CORPO").Rows.Count - 1
                If Not oCleGsre.CorpoTestPreSalva(dsGsre.Tables("CORPO"), nCorpo) Then
                    ' The grid row is matched by ec_riga because grid indices need not equal table
                    ' indices. The offending line gets focus.
                    For nGv = 0 To grvRighe.RowCount - 1
                        If NTSCStr(grvRighe.GetDataRow(nGv).Item("ec_riga")) = NTSCStr(dsGsre.Tables("CORPO").Rows(nCorpo).Item("ec_riga")) Then
                            grRighe.Focus()
                            grvRighe.FocusedRowHandle = nGv
                            Exit For
                        End If
                    Next
                    If lSelTabIndex = 0 Then
                        oCleGsre.bReqAuth = False
                        Return False
                    End If
                    bBloccoTotali = True
                End If
            Next

            oCleGsre.bReqAuth = False

            If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                ' The line being edited is saved first, so the promotion and existence checks see
                ' its current values.
                If Not oCleGsre.RecordSalva(dcCorpo.Position, False, grvRighe.NTSGetCurrentDataRow) Then
                    Return False
                End If
            End If

            If Not oCleGsre.CalcolaOmaggiDaPromozioni() Then Return False
            ' AcceptChanges drops deleted rows, so Rows.Count counts only live free gifts.
            oCleGsre.dttOmaggi.AcceptChanges()
            If oCleGsre.dttOmaggi.Rows.Count > 0 Then
                'OMAGGI DA PROMOZIONE
                oPar = New CLE__CLDP
                oPar.ctlPar1 = oCleGsre.dttOmaggi
                oMenu.RunChild("SytaVan", "FRMMGOMGP", "", DittaCorrente, "", "BNMGDOCU", oPar, "", True, True)
                ' If the gift picker is closed without confirming, the totals do not open.
                If Not oPar.bPar1 Then
                    Return False
                End If
                oCleGsre.AggiungiArticoliOmaggio()
                AggiornaPromozioni()
            End If

            If Not oCleGsre.CheckEsistFinale Then
                ' A failed final existence check blocks the totals on tab 1 and refuses them
                ' otherwise.
                If lSelTabIndex = 1 Then
                    bBloccoTotali = True
                Else
                    Return False
                End If
            End If

            If Not oCleGsre.ReCheckGiftCard Then
                Return False
            End If

            ' Unused gift cards are only reported, one "description - serial" line each, and
            ' opening continues.
            If oCleGsre.CheckGiftCard0(drGiftCard) Then
                strMsgGiftCard = ""
                For i = 0 To drGiftCard.Length - 1
                    strMsgGiftCard = strMsgGiftCard & NTSCStr(drGiftCard(i).Item("ec_descr")) & " - " & NTSCStr(drGiftCard(i).Item("ec_matric")) & vbCrLf
                Next
                oApp.MsgBoxInfo(oApp.Tr(Me, 129996257098611884, _
               "Le seguenti gift card\buoni non sono stati usati e al salvataggio verranno cancellati dal documento:") & vbCrLf & strMsgGiftCard)
            End If

            drOmaggio = dsGsre.Tables("CORPO").Select("xxo_gift = 'B'")
            If drOmaggio.Length > 0 Then
                ' When a voucher line ('B') exists, every line must share the first voucher's VAT
                ' code. For example, a voucher with code 22 and a line with 10 refuses opening.
                If dsGsre.Tables("CORPO").Select("ec_codiva <> " & NTSCInt(drOmaggio(0).Item("ec_codiva"))).Length > 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130827394099406797, "In presenza di un buono tutte le righe del documento devono avere lo stesso codice iva (|" _
                               & NTSCInt(drOmaggio(0).Item("ec_codiva")) & "|)."))
                    Return False
                End If
            End If

            Return True

        Catch oEx
            oCleGsre.bReqAuth = False
            strMsgErr = GestError(oEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
End Class
