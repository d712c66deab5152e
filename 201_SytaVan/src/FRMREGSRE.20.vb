' Partial form logic that loads a document into a header/body dataset and drives the line grid,
' labels and buttons from the loaded data and the flags on oCleGsre. ApriDocu is the entry point:
' it fills dsGsre, rebinds dcTesta and dcCorpo, filters the body, shows either net or
' VAT-inclusive price columns and sets button states by document type. The other methods work on
' the focused grid row: price list lookup, stock availability, lot zoom, promotions and
' autocomplete. Several of them open child forms through oMenu.RunChild, passing values in and
' reading results back through a CLE__CLDP object. Most methods catch exceptions with GestError,
' so a failing Function returns its type's default (False, 0 or Nothing).
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLELBMENU
Imports SytaVan.CLE__STD
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

#Region " Dichiarazione oggetti "

    ' Data Connector

#End Region

    ''' <summary>
    ''' Loads the document identified by type, year, series and number into dsGsre and rebuilds the
    ''' form around it; returns False if the entity cannot open it.
    ''' </summary>
    Public Overridable Function ApriDocu(ByVal strTipoRk As String, _
    ByVal lAnno As Integer, _
    ByVal strSerie As String, _
    ByVal lNum As Integer) As Boolean

        Dim strError As String
        Try
            grvRighe.FocusedColumn = ec_codart
            If Not oCleGsre.ApriDocu(strTipoRk, lAnno, strSerie, lNum, dsGsre) Then
                Return False
            End If

            ' Per non far scattare il campo 
            GctlSetVisEnab(grvRighe, False)

            ' Bindo i data connector per gestire i dati ed indico le datasource dei controlli
            dcTesta.Dispose()
            ' The header source is replaced before Bindcontrols so the controls bind to the newly
            ' loaded TESTA table, not the previous document's.
            dcTesta = New BindingSource
            dcTesta.DataSource = dsGsre.Tables("TESTA")

            Bindcontrols()

            dcCorpo.Dispose()
            dcCorpo = New BindingSource
            dcCorpo.DataSource = dsGsre.Tables("CORPO")
            ' The grid binds to the BindingSource rather than the table, so the filter set next
            ' and the dcCorpo.Position used by GetCurrentCorpoRow apply to what the grid shows.
            grRighe.DataSource = dcCorpo

            ' Applico un filtro sul data connector
            ApplicaDcFilter()

            ' Accettazione cambiamenti sul dataset
            dsGsre.AcceptChanges()
            ' Runs after AcceptChanges, and reads row 0 of TESTA, so the header must already be
            ' loaded.
            VisualizzaColonneScorporo()

            oCleGsre.CalcolaTotali()

            ' A blank type shows lbN and hides the series, year and type labels; no button rules
            ' from the branch below are applied.
            If strTipoRk = " " Then
                lbN.Visible = True
                lbEt_serie.Visible = False
                lbEt_anno.Visible = False
                lbXx_tipork.Visible = False

            Else
                If oCleGsre.bNoModifica Then
                    cmdCancella.Enabled = False
                    cmdSospendi.Enabled = False
                Else
                    If oCleGsre.bNoAperturaCassa Then
                        cmdSospendi.Enabled = False
                        cmdCancella.Enabled = False
                    Else
                        ' With neither lock flag set, the two buttons are not disabled here; their
                        ' state is left to GctlSetVisEnab.
                        GctlSetVisEnab(cmdSospendi, False)
                        GctlSetVisEnab(cmdCancella, False)
                    End If
                End If
                lbN.Visible = False
                lbEt_serie.Visible = True
                lbEt_anno.Visible = True
                lbXx_tipork.Visible = True
                ' Maps the type letter to a translated label; a letter not listed leaves
                ' lbXx_tipork's text unchanged.
                Select Case strTipoRk
                    Case "A"
                        lbXx_tipork.Text = oApp.Tr(Me, 129446599910804161, "Fatt. imm.")
                    Case "B"
                        lbXx_tipork.Text = oApp.Tr(Me, 129446600220467877, "DDT emesso")
                    Case "C"
                        lbXx_tipork.Text = oApp.Tr(Me, 129446600228123539, "Corrispettivo")
                    Case "F"
                        lbXx_tipork.Text = oApp.Tr(Me, 129446600234685535, "Ric. fiscale")
                    Case "N"
                        lbXx_tipork.Text = oApp.Tr(Me, 129446600240466341, "Nota di acc.")
                    Case "Q"
                        lbXx_tipork.Text = oApp.Tr(Me, 129446600248746955, "Preventivo")
                    Case "R"
                        lbXx_tipork.Text = oApp.Tr(Me, 129446600255308951, "Impegno cli.")
                    Case "S"
                        lbXx_tipork.Text = oApp.Tr(Me, 129446600261714709, "Fatt. ric. fisc.")
                    Case "Z"
                        lbXx_tipork.Text = oApp.Tr(Me, 129446601416001053, "Bolla mov. int.")
                End Select

                ' visualizzazione numero commessa
                If oCleGsre.strTipo = "C" Then
                    lbEt_numcom.TextAlign = ContentAlignment.MiddleCenter
                    If oCleGsre.bNoAperturaCassa Then
                        cmdSospendi.Enabled = False
                    Else
                        GctlSetVisEnab(cmdSospendi, False)
                    End If
                    ec_flevas.Visible = False
                    ec_quaeva.Visible = False
                    ec_coleva.Visible = False
                Else
                    lbEt_numcom.TextAlign = ContentAlignment.MiddleRight
                    cmdSospendi.Enabled = False
                    ' For any strTipo other than "C", the three evasion columns are offered only
                    ' when the header's et_tipork is "R".
                    If CLN__STD.NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_tipork")) = "R" Then
                        GctlSetVisEnab(ec_flevas, True)
                        GctlSetVisEnab(ec_quaeva, True)
                        GctlSetVisEnab(ec_coleva, True)
                    Else
                        ec_flevas.Visible = False
                        ec_quaeva.Visible = False
                        ec_coleva.Visible = False
                    End If
                    If (oCleGsre.bDocNonModificabile) Then
                        cmdCancella.Enabled = False
                    End If
                End If
            End If

            ' Cancel ends up enabled only if every earlier rule left it enabled and the document
            ' is neither blocked for closing nor marked with bNoAperturaCassa.
            cmdCancella.Enabled = (Not oCleGsre.bBloccoDocumentoInChiusura) And _
                                  (Not oCleGsre.bNoAperturaCassa) And _
                                  cmdCancella.Enabled
            If oCleGsre.bInVenditaGiftCard Then
                AttivaVenditaGiftCard()
            Else
                DisattivaVenditaGiftCard()
            End If
            edCodart.Focus()
            Return True

        Catch ex As Exception
            strError = GestError(ex, Me)
        Finally
            ' Runs on success, failure or exception, so bInApertura is always cleared once loading
            ' ends.
            oCleGsre.bInApertura = False
        End Try
    End Function

    Public Overridable Function ApplicaDcFilter() As Boolean
        Dim strError As String
        Try

            ' Hides body lines whose ec_tiporiga is S or O; outside gift card sale mode it also
            ' keeps only rows with xxo_gift = 'N'.
            dcCorpo.Filter = "ec_tiporiga NOT IN ('S', 'O') " & NTSCStr(IIf(oCleGsre.bInVenditaGiftCard, "", " AND xxo_gift = 'N'"))

            ' The filter can change which row is focused, so the row-changed handler is run by
            ' hand to refresh whatever depends on the current row.
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)
            Return True

        Catch ex As Exception
            strError = GestError(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Shows either net columns (ec_prezzo, ec_valore) or VAT-inclusive ones (ec_preziva,
    ''' xxo_valoreiva), chosen by the header's et_scorpo flag; when bBloccoVisPrezzi is set, column
    ''' visibility is left unchanged.
    ''' </summary>
    Public Overridable Function VisualizzaColonneScorporo() As Boolean
        Dim strError As String
        Try

            'bBloccoVisPrezzi
            If oCleGsre.bBloccoVisPrezzi Then
                Return True
            End If
            If NTSCStr(dsGsre.Tables("TESTA").Rows(0).Item("et_scorpo")) = "S" Then
                ec_prezzo.Visible = False
                ec_valore.Visible = False
                GctlSetVisEnab(ec_preziva, True)
                GctlSetVisEnab(xxo_valoreiva, True)
            Else
                GctlSetVisEnab(ec_prezzo, True)
                GctlSetVisEnab(ec_valore, True)
                ec_preziva.Visible = False
                xxo_valoreiva.Visible = False
            End If
            Return True
        Catch ex As Exception
            strError = GestError(ex, Me)
        End Try
    End Function

#Region " Gestione Autocompletamento "

    Public Overrides Function NTSGetDataAutocompletamento(ByVal strTabName As String, ByVal strDescr As String, ByVal IsCrmUser As Boolean, ByRef dsOut As DataSet) As Boolean
        Dim strError As String
        Try
            ' The requested table is overridden by focus: the customer account field looks up
            ' ANAGRA_CLI, while the article box or the grid's ec_codart column looks up ARTICO.
            If edEt_conto.ContainsFocus Then
                strTabName = "ANAGRA_CLI"
            ElseIf edCodart.ContainsFocus Then
                strTabName = "ARTICO"
            ElseIf grvRighe.FocusedColumn.Name = "ec_codart" Then
                strTabName = "ARTICO"
            End If

            ' With this option on, numeric article input such as "12345" returns True without
            ' calling the base lookup, so dsOut is not filled.
            If oCleGsre.bNoAutocompletaArticoSeNumerico AndAlso strTabName = "ARTICO" AndAlso IsNumeric(strDescr) Then
                Return True
            End If

            Return MyBase.NTSGetDataAutocompletamento(strTabName, strDescr, IsCrmUser, dsOut)

        Catch ex As Exception
            strError = GestError(ex, Me)
        End Try
    End Function

#End Region

#Region " Integrazione GPE "

    Public Overridable Function LeggiPromozioni(ByVal strCodart As String, _
                                                ByVal strDatdoc As String) As Integer
        Dim strError As String
        Dim oCleDp As CLE__CLDP
        Try
            ' The promotions form opens only when bModGPE is False; otherwise the function ends
            ' without a Return and gives 0.
            If Not oCleGsre.bModGPE Then
                oCleDp = New CLE__CLDP
                oCleDp.Ditta = DittaCorrente
                oCleDp.strNomProg = "BNVEBOLL"                          ' Per leggere le promozioni dell'offerta
                oCleDp.strPar1 = strCodart
                oCleDp.strPar2 = strDatdoc
                oCleDp.dPar1 = 0
                oMenu.RunChild( _
                            "SytaVan", _
                            "FRMMGPROA", _
                            "", _
                            DittaCorrente, "", _
                            "BNMGPROA", _
                            oCleDp, _
                            "", _
                            True, _
                            True _
                            )
                ' dPar1 starts at 0, so 0 comes back unless the child form sets a value.
                Return NTSCInt(oCleDp.dPar1)
            End If
        Catch ex As Exception
            strError = GestError(ex, Me)
        End Try
    End Function

#End Region

    Public Overridable Function AvvisoChiediDatiClie() As Boolean
        Dim strError As String
        Dim dtb As New DataTable
        Dim oFrmReWarn As FRMREWARN = Nothing
        ' The warning form is created before the Try block so that Finally can dispose it on every
        ' path.
        oFrmReWarn = NTSNewFormModal("FRMREWARN")
        Try
            If oCleGsre.LeggiPers("RetailNumGGDati", dtb) Then
                ' Shows the warning only when the RetailNumGGDati value is positive and the
                ' customer's an_dtricdati plus that many days is already past; for example, with
                ' 30 days and a date 40 days old the dialog opens.
                If NTSCInt(dtb.Rows(0).Item("val")) > 0 AndAlso _
                   NTSCDate(oCleGsre.dttClie.Rows(0).Item("an_dtricdati")).AddDays(NTSCInt(dtb.Rows(0).Item("val"))) < Now Then
                    If Not oFrmReWarn.Init(oMenu, Nothing, DittaCorrente, Nothing) Then
                        Return False
                    End If
                    oFrmReWarn.InitEntity(oCleGsre)
                    oFrmReWarn.ShowDialog()
                End If
            End If
            Return True
        Catch ex As Exception
            strError = GestError(ex, Me)
        Finally
            If Not oFrmReWarn Is Nothing Then
                oFrmReWarn.Dispose()
            End If
            oFrmReWarn = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Opens the price list form for the focused line and writes the chosen price to ec_prezzo when
    ''' nTipoCol is 0, or to ec_preziva for any other value.
    ''' </summary>
    Public Overridable Function ApriVisualizzaListini(ByVal nTipoCol As Integer) As Boolean
        Dim strError As String
        Dim oCleDp As CLE__CLDP = Nothing
        Dim strPar() As String = Nothing
        Dim dListino As Decimal = 0
        Dim drCur As DataRow = Nothing
        Dim i As Integer = 0
        Try
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                Return True
            End If
            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776117974304000, "Inserire prima il codice articolo"))
                Return False
            End If
            ' Lines whose ec_umprz is "S" are rejected before the child form opens.
            If NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_umprz")).Trim = "S" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115698876000, "Funzionalità non consentita in presenza di una gestione dei prezzi" & Chr(13) & Chr(10) & _
                                   "riferiti ad una unità di misura diversa dalla principale."))
                Return False
            End If
            oCleDp = New CLE__CLDP
            oCleDp.Ditta = DittaCorrente
            oCleDp.strNomProg = "BNVEBOLL"
            oCleDp.strPar1 = grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString
            oCleDp.strPar2 = NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_datcom"))
            ' Article, header date, phase and customer account go to the child form; dPar4 and
            ' ctlPar1 are reset so any value found afterwards must have been set by the child.
            oCleDp.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_fase"))
            oCleDp.dPar3 = NTSCInt(edEt_conto.Text)
            oCleDp.dPar4 = 0
            oCleDp.dPar5 = 0
            oCleDp.ctlPar1 = Nothing
            oMenu.RunChild( _
            "SytaVan", _
            "FRMMGLIST", "", _
            DittaCorrente, "", _
            "BNMGDOCU", oCleDp, "", _
            True, _
            True _
           )
            ' A dPar4 of 0 means no price was returned, so the row is left untouched.
            If oCleDp.dPar4 = 0 Then
                Return False
            End If
            If Not oCleDp.ctlPar1 Is Nothing Then
                ' The returned DataRow supplies the price type and net flag copied into the line.
                drCur = CType(oCleDp.ctlPar1, DataRow)
                grvRighe.NTSGetCurrentDataRow.Item("ec_codtpro") = drCur.Item("lc_codtpro")
                grvRighe.NTSGetCurrentDataRow.Item("ec_flprznet") = drCur.Item("lc_netto")
            End If
            dListino = oCleDp.dPar4
            If Not drCur Is Nothing Then
                ' The list number and its tb_ivato flag are passed to CalcolaPrezzoIva together
                ' with the line and the returned price before that price is written.
                oCleGsre.CalcolaPrezzoIva(NTSCInt(drCur.Item("lc_listino")), _
                                                NTSCStr(drCur.Item("tb_ivato")), _
                                                grvRighe.NTSGetCurrentDataRow, _
                                                dListino)
            End If

            If nTipoCol = 0 Then
                grvRighe.NTSGetCurrentDataRow.Item("ec_prezzo") = dListino
            Else
                grvRighe.NTSGetCurrentDataRow.Item("ec_preziva") = dListino
            End If
            ' Moves the grid on to the next column after the price is set.
            grvRighe.NTSMoveNextColunn()
            Return True
        Catch ex As Exception
            strError = GestError(ex, Me)
        End Try
    End Function

#Region " Corpo e riga corrente "

    ''' <summary>
    ''' Returns the body row behind the grid's current position, or Nothing when the dataset or
    ''' table is missing, the table is empty, or the position is negative or beyond the filtered row
    ''' count.
    ''' </summary>
    Overridable Function GetCurrentCorpoRow() As DataRow
        Dim strError As String
        Try
            If Not (dsGsre Is Nothing OrElse dsGsre.Tables("CORPO") Is Nothing OrElse _
                    dcCorpo.Position < 0 OrElse dsGsre.Tables("CORPO").Rows.Count <= 0 OrElse _
                    dcCorpo.Position >= dsGsre.Tables("CORPO").Select(dcCorpo.Filter).Length) Then
                ' Applies dcCorpo's own filter again and sorts by ec_riga, then indexes by the
                ' binding position; for example, if the filter leaves three rows and the position
                ' is 1, the row with the second-lowest ec_riga is returned.
                Return dsGsre.Tables("CORPO").Select(dcCorpo.Filter, "ec_riga")(dcCorpo.Position)
            End If
        Catch ex As Exception
            strError = GestError(ex, Me)
        End Try
        Return Nothing

    End Function


#End Region

#Region " Disponibilita magazzino "

    Public Overridable Sub LeggiDisponibilitaArticolo(ByVal strCodart As String, _
                                                      ByVal nMagaz As Integer, _
                                                      ByVal nFase As Integer, _
                                                      ByVal lCommeca As Integer, _
                                                      Optional ByVal strGescomm As String = "?")
        Dim strError As String
        ' All outputs start at the same value, so a value still equal to it after the read is
        ' treated as not returned.
        Dim dDisponib As Decimal = 999999999
        Dim dDispNetta As Decimal = 999999999
        Dim dEsistenza As Decimal = 999999999
        Dim dImpegnato As Decimal = 999999999
        Dim dOrdinato As Decimal = 999999999
        Dim dQtaDaEvadere As Decimal = 999999999

        Try
            oCleGsre.Leggidisponibilita(strCodart, nMagaz, nFase, lCommeca, dDisponib, dDispNetta, dQtaDaEvadere, dOrdinato, dImpegnato, 0, dEsistenza, strGescomm)
            ' If both availability values come back unchanged, all four quantity fields show "0";
            ' existence is checked separately below.
            If dDisponib = 999999999 And dDispNetta = 999999999 Then
                edDisponib.Text = "0"
                edDispNetta.Text = "0"
                edOrdinato.Text = "0"
                edImpegnato.Text = "0"
            Else
                edDisponib.Text = dDisponib.ToString
                edDispNetta.Text = dDispNetta.ToString
                edOrdinato.Text = dOrdinato.ToString
                edImpegnato.Text = dImpegnato.ToString
            End If
            If dEsistenza = 999999999 Then
                edEsistenza.Text = "0"
            Else
                edEsistenza.Text = dEsistenza.ToString
            End If
        Catch ex As Exception
            strError = GestError(ex, Me)
        End Try
    End Sub

#End Region

#Region " Gestione lotti "
    Public Overridable Sub xxo_lottox_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles xxo_lottox.NTSZoomGest
        Dim strError As String
        Dim oZmAL As New CLE__CZOO
        Dim bAppoggio As Boolean = True
        Dim cltPadre As Control
        Dim oPar As New CLE__CLDP

        Try

            ' Commits any pending edit in the last control before the current row is read.
            Me.ValidaLastControl()

            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129055183074695294, "Posizionarsi prima su una riga con codice articolo impostato"))
                Return
            End If
            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128776115002254000, "Indicare prima il codice articolo"))
                Exit Sub
            End If

            ' OPEN passes the line's existing lot; any other event asks for a new one with an
            ' all-zero lot number.
            If e.TipoEvento = "OPEN" Then
                bAppoggio = False
                ' The article code is right-padded to CodartMaxLen and the lot is left-padded with
                ' zeros to nine digits, so lot 42 becomes 000000042.
                oPar.strParam = "APRI;" & NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart")).PadRight(CodartMaxLen) & _
                                ";" & NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_lotto")).PadLeft(9, "0"c) & ";"

            Else
                oPar.strParam = "NUOV;" & NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart")).PadRight(CodartMaxLen) & _
                                ";000000000;"
            End If

            ' A temporary Control carries the line's current xxo_lottox text into the zoom.
            cltPadre = New Control
            cltPadre.Text = NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("xxo_lottox"))
            NTSZOOM.OpenChildGest(cltPadre, "ZOOMANALOTTI", DittaCorrente, bAppoggio, oPar)

            ' Marks the zoom as handled so it is not processed again, then returns focus to the
            ' grid.
            e.ZoomHandled = True
            grRighe.Focus()
        Catch ex As Exception
            strError = GestError(ex, Me)
        End Try
    End Sub

#End Region

End Class
