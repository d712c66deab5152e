' Prepares and opens grid reports, and checks the codes typed into the filter fields.
' ReportSuGriglia first validates the selection and fills a temp table through oCleStaa from the
' thirteen report-type options and the leads-filter option. It then stores the where clauses, the
' chosen report type, the title, the date and the coddest flag on oCleStaa. After that it opens
' one modal form for that type and hands it the same oCleStaa object. Each Validated handler looks
' up its field's code with oMenu.ValCodiceDb against one table for the current company and shows
' the result in a paired label, or an error message when the lookup fails. The value "0" in any
' looked-up field clears its label without a lookup.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLT__SPLIT
Imports System.Data.OleDb
Imports SytaVan.CLS__LKTB

Partial Public Class FRMCSSTAA
    Inherits FRM__CHIL

#Region " Report "

    ''' <summary>
    ''' Order matters here: the temp table is filled and every selection value is set on oCleStaa
    ''' before CheckEsistenzaDati runs and before the chosen form receives oCleStaa through
    ''' InitEntity, so both see the state built in this method. Any exception goes to GestError, and
    ''' the Finally block still disposes whichever report form was created.
    ''' </summary>
    Public Overridable Sub ReportSuGriglia()

        ' At most one of these eleven form variables is ever assigned, by the single Select case
        ' that runs; the others stay Nothing, so the Finally block skips them.
        Dim obj1 As FRMCSGR10 = Nothing
        Dim obj2 As FRMCSGR11 = Nothing
        Dim obj3 As FRMCSGRA1 = Nothing
        Dim obj4 As FRMCSGRA2 = Nothing
        Dim obj5 As FRMCSGRA3 = Nothing
        Dim obj6 As FRMCSGRA4 = Nothing
        Dim obj7 As FRMCSGRA5 = Nothing
        Dim obj8 As FRMCSGRA6 = Nothing
        Dim obj9 As FRMCSGRA7 = Nothing
        Dim obj10 As FRMCSGRA8 = Nothing
        Dim obj11 As FRMCSGRA9 = Nothing

        Dim strErrore As String
        Dim arrstr() As String

        ' A new CLE__CLDP is created on each call and passed to the Init of whichever report form
        ' is opened.
        Dim oCleDp As New CLE__CLDP

        Try
            ValidaLastControl()

            ' A False from CheckSelection ends the method before the temp table is filled or
            ' oCleStaa is changed; the Finally block still runs but has nothing to dispose.
            If Not CheckSelection() Then
                Exit Sub
            End If

            'CARICO LA TEMPTABLE
            oCleStaa.RiempiTTSUBQCRM(CType(Me.opTipoStampa0, DevExpress.XtraEditors.CheckEdit).Checked, CType(Me.opTipoStampa1, DevExpress.XtraEditors.CheckEdit).Checked, CType(Me.opTipoStampa2, DevExpress.XtraEditors.CheckEdit).Checked, CType(Me.opTipoStampa3, DevExpress.XtraEditors.CheckEdit).Checked, _
                                     CType(Me.opTipoStampa4, DevExpress.XtraEditors.CheckEdit).Checked, CType(Me.opTipoStampa5, DevExpress.XtraEditors.CheckEdit).Checked, CType(Me.opTipoStampa6, DevExpress.XtraEditors.CheckEdit).Checked, CType(Me.opTipoStampa7, DevExpress.XtraEditors.CheckEdit).Checked, _
                                     CType(Me.opTipoStampa8, DevExpress.XtraEditors.CheckEdit).Checked, CType(Me.opTipoStampa9, DevExpress.XtraEditors.CheckEdit).Checked, CType(Me.opTipoStampa10, DevExpress.XtraEditors.CheckEdit).Checked, CType(Me.opTipoStampa11, DevExpress.XtraEditors.CheckEdit).Checked, _
                                     CType(Me.opTipoStampa12, DevExpress.XtraEditors.CheckEdit).Checked, CType(Me.ckSelFiltriLeads, DevExpress.XtraEditors.CheckEdit).Checked)

            ' Both where clauses are built from the form's current field values by ComponiWhere
            ' and ComponiWhereNnricambi, after the temp table fill, and are kept on oCleStaa for
            ' the report form to read.
            oCleStaa.strGraaWhere = ComponiWhere()
            oCleStaa.strGraaWhereNnricambi = ComponiWhereNnricambi()

            ' The option checks run in order and each checked option overwrites nGraaTipoStampa,
            ' so if several were checked the last one wins; for example, options 2 and 4 both
            ' checked give 4. If none is checked, whatever value oCleStaa already held stays.
            If CType(Me.opTipoStampa0, DevExpress.XtraEditors.CheckEdit).Checked Then
                oCleStaa.nGraaTipoStampa = 0
            End If
            If CType(Me.opTipoStampa1, DevExpress.XtraEditors.CheckEdit).Checked Then
                oCleStaa.nGraaTipoStampa = 1
            End If
            If CType(Me.opTipoStampa2, DevExpress.XtraEditors.CheckEdit).Checked Then
                oCleStaa.nGraaTipoStampa = 2
            End If
            If CType(Me.opTipoStampa3, DevExpress.XtraEditors.CheckEdit).Checked Then
                oCleStaa.nGraaTipoStampa = 3
            End If
            If CType(Me.opTipoStampa4, DevExpress.XtraEditors.CheckEdit).Checked Then
                oCleStaa.nGraaTipoStampa = 4
            End If
            If CType(Me.opTipoStampa5, DevExpress.XtraEditors.CheckEdit).Checked Then
                oCleStaa.nGraaTipoStampa = 5
            End If
            If CType(Me.opTipoStampa6, DevExpress.XtraEditors.CheckEdit).Checked Then
                oCleStaa.nGraaTipoStampa = 6
            End If
            If CType(Me.opTipoStampa7, DevExpress.XtraEditors.CheckEdit).Checked Then
                oCleStaa.nGraaTipoStampa = 7
            End If
            If CType(Me.opTipoStampa8, DevExpress.XtraEditors.CheckEdit).Checked Then
                oCleStaa.nGraaTipoStampa = 8
            End If
            If CType(Me.opTipoStampa9, DevExpress.XtraEditors.CheckEdit).Checked Then
                oCleStaa.nGraaTipoStampa = 9
            End If
            If CType(Me.opTipoStampa10, DevExpress.XtraEditors.CheckEdit).Checked Then
                oCleStaa.nGraaTipoStampa = 10
            End If
            If CType(Me.opTipoStampa11, DevExpress.XtraEditors.CheckEdit).Checked Then
                oCleStaa.nGraaTipoStampa = 11
            End If
            If CType(Me.opTipoStampa12, DevExpress.XtraEditors.CheckEdit).Checked Then
                oCleStaa.nGraaTipoStampa = 12
            End If

            ' Title and date are copied as raw text, with no check or conversion here.
            oCleStaa.strGraaTitolo = edTitolo.Text
            oCleStaa.strGraaData = edData.Text

            ' bGraaCoddest ends up True only when report type 10 and ckCoddest are both checked;
            ' with any other report type the coddest checkbox is ignored.
            oCleStaa.bGraaCoddest = False
            If CType(Me.opTipoStampa10, DevExpress.XtraEditors.CheckEdit).Checked And CType(Me.ckCoddest, DevExpress.XtraEditors.CheckEdit).Checked Then
                oCleStaa.bGraaCoddest = True
            Else
                oCleStaa.bGraaCoddest = False
            End If

            ' When CheckEsistenzaDati fails, no report form opens. A form started with call
            ' parameters of exactly three semicolon-separated parts beginning APRI and CONTRATTI
            ' also closes itself. For example, "APRI;CONTRATTI;15" splits into three parts and
            ' closes the form, while "APRI;CONTRATTI" gives two parts and leaves it open.
            If Not CheckEsistenzaDati() Then
                If Not oCallParams Is Nothing AndAlso oCallParams.strParam <> "" Then
                    arrstr = oCallParams.strParam.Split(";")
                    If arrstr.Length = 3 Then
                        If arrstr(0) = "APRI" And arrstr(1) = "CONTRATTI" Then
                            Me.Close()
                        End If
                    End If
                End If
                Exit Sub
            End If

            ' Types 2 and 4 share FRMCSGRA3 and types 3 and 5 share FRMCSGRA4, so those forms get
            ' the exact type only through nGraaTipoStampa on oCleStaa; a value outside 0 to 12
            ' opens nothing. Each case creates its form by name through NTSNewFormModal, calls
            ' Init before InitEntity, then waits on ShowDialog until the form is closed.
            Select Case oCleStaa.nGraaTipoStampa
                Case 0
                    obj3 = CType(NTSNewFormModal("FRMCSGRA1"), FRMCSGRA1)
                    obj3.Init(oMenu, oCleDp, DittaCorrente)
                    obj3.InitEntity(oCleStaa)
                    obj3.ShowDialog()

                Case 1
                    obj4 = CType(NTSNewFormModal("FRMCSGRA2"), FRMCSGRA2)
                    obj4.Init(oMenu, oCleDp, DittaCorrente)
                    obj4.InitEntity(oCleStaa)
                    obj4.ShowDialog()

                Case 2, 4
                    obj5 = CType(NTSNewFormModal("FRMCSGRA3"), FRMCSGRA3)
                    obj5.Init(oMenu, oCleDp, DittaCorrente)
                    obj5.InitEntity(oCleStaa)
                    obj5.ShowDialog()

                Case 3, 5
                    obj6 = CType(NTSNewFormModal("FRMCSGRA4"), FRMCSGRA4)
                    obj6.Init(oMenu, oCleDp, DittaCorrente)
                    obj6.InitEntity(oCleStaa)
                    obj6.ShowDialog()

                Case 6
                    obj7 = CType(NTSNewFormModal("FRMCSGRA5"), FRMCSGRA5)
                    obj7.Init(oMenu, oCleDp, DittaCorrente)
                    obj7.InitEntity(oCleStaa)
                    obj7.ShowDialog()

                Case 7
                    obj8 = CType(NTSNewFormModal("FRMCSGRA6"), FRMCSGRA6)
                    obj8.Init(oMenu, oCleDp, DittaCorrente)
                    obj8.InitEntity(oCleStaa)
                    obj8.ShowDialog()

                Case 8
                    obj9 = CType(NTSNewFormModal("FRMCSGRA7"), FRMCSGRA7)
                    obj9.Init(oMenu, oCleDp, DittaCorrente)
                    obj9.InitEntity(oCleStaa)
                    obj9.ShowDialog()

                Case 9
                    obj10 = CType(NTSNewFormModal("FRMCSGRA8"), FRMCSGRA8)
                    obj10.Init(oMenu, oCleDp, DittaCorrente)
                    obj10.InitEntity(oCleStaa)
                    obj10.ShowDialog()

                Case 10
                    obj11 = CType(NTSNewFormModal("FRMCSGRA9"), FRMCSGRA9)
                    obj11.Init(oMenu, oCleDp, DittaCorrente)
                    obj11.InitEntity(oCleStaa)
                    obj11.ShowDialog()

                Case 11
                    ' Types 11 and 12 map to FRMCSGR10 and FRMCSGR11, not to the FRMCSGRA name
                    ' pattern used for types 0 to 10.
                    obj1 = CType(NTSNewFormModal("FRMCSGR10"), FRMCSGR10)
                    obj1.Init(oMenu, oCleDp, DittaCorrente)
                    obj1.InitEntity(oCleStaa)
                    obj1.ShowDialog()

                Case 12
                    obj2 = CType(NTSNewFormModal("FRMCSGR11"), FRMCSGR11)
                    obj2.Init(oMenu, oCleDp, DittaCorrente)
                    obj2.InitEntity(oCleStaa)
                    obj2.ShowDialog()

            End Select
            ' This is the same three-part APRI;CONTRATTI test as in the no-data branch, but it
            ' runs after the report dialog has closed. A form opened with those parameters
            ' therefore closes as soon as the report is dismissed, or at once when no case
            ' matched.
            If Not oCallParams Is Nothing AndAlso oCallParams.strParam <> "" Then
                arrstr = oCallParams.strParam.Split(";")
                If arrstr.Length = 3 Then
                    If arrstr(0) = "APRI" And arrstr(1) = "CONTRATTI" Then
                        Me.Close()
                    End If
                End If
            End If

        Catch ex As Exception
            ' Errors from any step, including the report forms' Init, InitEntity and ShowDialog,
            ' are handed to GestError along with the error-log settings from oApp.
            strErrore = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' Disposal happens here, after ShowDialog has returned, so the modal form is freed
            ' whether the method ended normally, by an exception or through an Exit Sub inside the
            ' Try.
            If Not obj3 Is Nothing Then
                obj3.Dispose()
            End If
            obj3 = Nothing

            If Not obj4 Is Nothing Then
                obj4.Dispose()
            End If
            obj4 = Nothing

            If Not obj5 Is Nothing Then
                obj5.Dispose()
            End If
            obj5 = Nothing

            If Not obj6 Is Nothing Then
                obj6.Dispose()
            End If
            obj6 = Nothing

            If Not obj7 Is Nothing Then
                obj7.Dispose()
            End If
            obj7 = Nothing

            If Not obj8 Is Nothing Then
                obj8.Dispose()
            End If
            obj8 = Nothing

            If Not obj9 Is Nothing Then
                obj9.Dispose()
            End If
            obj9 = Nothing

            If Not obj10 Is Nothing Then
                obj10.Dispose()
            End If
            obj10 = Nothing

            If Not obj11 Is Nothing Then
                obj11.Dispose()
            End If
            obj11 = Nothing

            If Not obj1 Is Nothing Then
                obj1.Dispose()
            End If
            obj1 = Nothing

            If Not obj2 Is Nothing Then
                obj2.Dispose()
            End If
            obj2 = Nothing

        End Try

    End Sub
    ''' <summary>
    ''' The lead code "0" means no lead: the label is cleared and no lookup runs. On a failed lookup
    ''' only an error message is shown; the label keeps its previous text and the field keeps the
    ''' code that was typed.
    ''' </summary>
    Public Overridable Sub edCodlead_Validated(sender As Object, e As System.EventArgs) Handles edCodlead.Validated
        Dim strTitolo As String = ""
        Dim strErrore As String
        Try
            If edCodlead.Text = "0" Then
                lbXx_codlead.Text = ""
                Exit Sub
            End If

            ' strTitolo goes in empty, and its value after the call is what the label shows.
            If Not oMenu.ValCodiceDb(edCodlead.Text, DittaCorrente, "LEADS", "N", strTitolo) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129455136662530823, "Lead inesistente."))
            Else
                lbXx_codlead.Text = strTitolo
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub
    ''' <summary>
    ''' Same pattern as edCodlead_Validated against the NNCHIAM table; a failed lookup leaves
    ''' lbXx_codchia as it was.
    ''' </summary>
    Public Overridable Sub edCodchia_Validated(sender As Object, e As System.EventArgs) Handles edCodchia.Validated
        Dim strTitolo As String = ""
        Dim strErrore As String
        Try
            If edCodchia.Text = "0" Then
                lbXx_codchia.Text = ""
                Exit Sub
            End If

            If Not oMenu.ValCodiceDb(edCodchia.Text, DittaCorrente, "NNCHIAM", "N", strTitolo) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129455138167917603, "Chiamata inesistente."))
            Else
                lbXx_codchia.Text = strTitolo
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub
    ''' <summary>
    ''' Same pattern against ANAGRA. This field's text is also passed to the destination lookup in
    ''' edCoddest_Validated, but a change here does not validate edCoddest again.
    ''' </summary>
    Public Overridable Sub edConto_Validated(sender As Object, e As System.EventArgs) Handles edConto.Validated
        Dim strTitolo As String = ""
        Dim strErrore As String
        Try
            If edConto.Text = "0" Then
                lbXx_conto.Text = ""
                Exit Sub
            End If

            If Not oMenu.ValCodiceDb(edConto.Text, DittaCorrente, "ANAGRA", "N", strTitolo) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129455140113120621, "Conto inesistente."))
            Else
                lbXx_conto.Text = strTitolo
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub
    Public Overridable Sub edCoddest_Validated(sender As Object, e As System.EventArgs) Handles edCoddest.Validated
        Dim strTitolo As String = ""
        Dim strErrore As String
        Dim vRecordset As DataTable = Nothing
        Try
            If edCoddest.Text = "0" Then
                lbXx_coddest.Text = ""
                Exit Sub
            End If

            ' The destination is looked up together with the current edConto text, so the same
            ' destination code can pass or fail depending on which account is entered at that
            ' moment; an edConto value of "0" is passed on as it is.
            If Not oMenu.ValCodiceDb(edCoddest.Text, DittaCorrente, "DESTDIV", "N", strTitolo, vRecordset, edConto.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129455141791902429, "Destinazione inesistente."))
            Else
                lbXx_coddest.Text = strTitolo
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub
    ''' <summary>
    ''' The code is uppercased before the lookup, so the search and the field both use the uppercase
    ''' form; "0" is tested first and would be unchanged by UCase anyway.
    ''' </summary>
    Public Overridable Sub edOp_Codart_Validated(sender As Object, e As System.EventArgs) Handles edOp_Codart.Validated
        Dim strTitolo As String = ""
        Dim strErrore As String
        Dim vRecordset As DataTable = Nothing
        Try
            If edOp_Codart.Text = "0" Then
                lbXx_codartOp.Text = ""
                Exit Sub
            End If
            edOp_Codart.Text = UCase(edOp_Codart.Text)

            If Not oMenu.ValCodiceDb(edOp_Codart.Text, DittaCorrente, "ARTICO", "S", strTitolo, vRecordset) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129455167515796930, "Articolo inesistente."))
            Else
                lbXx_codartOp.Text = strTitolo
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the title-based handlers, this builds the label from the first row of the returned
    ''' table: og_descont, a space, then og_descont2. For example, "AAA" and "BBB" give "AAA BBB",
    ''' and an empty og_descont2 leaves a trailing space. Rows(0) is read only after a successful
    ''' lookup.
    ''' </summary>
    Public Overridable Sub edOp_Opresp_Validated(sender As Object, e As System.EventArgs) Handles edOp_Opresp.Validated
        Dim vRecordset As New DataTable
        Dim strErrore As String
        Try
            If edOp_Opresp.Text = "0" Then
                lbXx_opresp.Text = ""
                Exit Sub
            End If

            If Not oMenu.ValCodiceDb(edOp_Opresp.Text, DittaCorrente, "ORGANIG", "N", , vRecordset) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129455169043834640, "Operatore inesistente."))
            Else
                lbXx_opresp.Text = NTSCStr(vRecordset.Rows(0)("og_descont")) & " " & NTSCStr(vRecordset.Rows(0)("og_descont2"))
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    ''' <summary>
    ''' Same operator lookup against ORGANIG as edOp_Opresp_Validated, writing the two joined
    ''' description columns to lbXx_opincOp.
    ''' </summary>
    Public Overridable Sub edOp_Opinc_Validated(sender As Object, e As System.EventArgs) Handles edOp_Opinc.Validated
        Dim vRecordset As New DataTable
        Dim strErrore As String
        Try
            If edOp_Opinc.Text = "0" Then
                lbXx_opincOp.Text = ""
                Exit Sub
            End If

            If Not oMenu.ValCodiceDb(edOp_Opinc.Text, DittaCorrente, "ORGANIG", "N", , vRecordset) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129455233206867229, "Operatore inesistente."))
            Else
                lbXx_opincOp.Text = NTSCStr(vRecordset.Rows(0)("og_descont")) & " " & NTSCStr(vRecordset.Rows(0)("og_descont2"))
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    ''' <summary>
    ''' Same operator lookup against ORGANIG as edOp_Opresp_Validated, writing the joined
    ''' descriptions to lbXx_opricc.
    ''' </summary>
    Public Overridable Sub edOp_Opricc_Validated(sender As Object, e As System.EventArgs) Handles edOp_Opricc.Validated
        Dim vRecordset As New DataTable
        Dim strErrore As String
        Try
            If edOp_Opricc.Text = "0" Then
                lbXx_opricc.Text = ""
                Exit Sub
            End If

            If Not oMenu.ValCodiceDb(edOp_Opricc.Text, DittaCorrente, "ORGANIG", "N", , vRecordset) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129455172027760408, "Operatore inesistente."))
            Else
                lbXx_opricc.Text = NTSCStr(vRecordset.Rows(0)("og_descont")) & " " & NTSCStr(vRecordset.Rows(0)("og_descont2"))
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    ''' <summary>
    ''' Only uppercases the text in place; this field has no lookup and no paired label.
    ''' </summary>
    Public Overridable Sub edOp_Matric1_Validated(sender As System.Object, e As System.EventArgs) Handles edOp_Matric1.Validated
        Try
            edOp_Matric1.Text = UCase(edOp_Matric1.Text)
        Catch ex As Exception
            Dim strErrore As String
            strErrore = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    ''' <summary>
    ''' Same clear-on-"0", uppercase-then-lookup sequence against ARTICO as edOp_Codart_Validated,
    ''' writing the title to lbXx_CodartRi.
    ''' </summary>
    Public Overridable Sub edRi_Codart_Validated(sender As Object, e As System.EventArgs) Handles edRi_Codart.Validated
        Dim strTitolo As String = ""
        Dim strErrore As String
        Dim vRecordset As DataTable = Nothing
        Try
            If edRi_Codart.Text = "0" Then
                lbXx_CodartRi.Text = ""
                Exit Sub
            End If

            edRi_Codart.Text = UCase(edRi_Codart.Text)
            If Not oMenu.ValCodiceDb(edRi_Codart.Text, DittaCorrente, "ARTICO", "S", strTitolo, vRecordset) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129455200352277961, "Articolo inesistente."))
            Else
                lbXx_CodartRi.Text = strTitolo
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern against TABMAGA, with no uppercasing, so the code is looked up exactly as
    ''' typed.
    ''' </summary>
    Public Overridable Sub edRi_Codmaga_Validated(sender As Object, e As System.EventArgs) Handles edRi_Codmaga.Validated
        Dim strTitolo As String = ""
        Dim strErrore As String
        Dim vRecordset As DataTable = Nothing
        Try
            If edRi_Codmaga.Text = "0" Then
                lbXx_codmaga.Text = ""
                Exit Sub
            End If

            If Not oMenu.ValCodiceDb(edRi_Codmaga.Text, DittaCorrente, "TABMAGA", "N", strTitolo, vRecordset) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129455200759763965, "Magazzino inesistente."))
            Else
                lbXx_codmaga.Text = strTitolo
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern against COMMESS, with no uppercasing; a failed lookup leaves lbXx_commeca
    ''' showing its earlier text.
    ''' </summary>
    Public Overridable Sub edAp_Commeca_Validated(sender As Object, e As System.EventArgs) Handles edAp_Commeca.Validated
        Dim strTitolo As String = ""
        Dim strErrore As String
        Dim vRecordset As DataTable = Nothing
        Try
            If edAp_Commeca.Text = "0" Then
                lbXx_commeca.Text = ""
                Exit Sub
            End If

            If Not oMenu.ValCodiceDb(edAp_Commeca.Text, DittaCorrente, "COMMESS", "N", strTitolo, vRecordset) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129455236601315073, "Commmessa inesistente."))
            Else
                lbXx_commeca.Text = strTitolo
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

#End Region

End Class
