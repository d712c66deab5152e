' Drives the input controls of a print-selection form. Checkboxes enable or disable the editors
' that belong to them. Code editors are checked through oCleStdb when validated, then either show
' a description label or fall back to "0". Quantity editors are filled from packages, from lot
' size or from a size-and-colour dialog. Article data is read from row 0 of the ARTICO table in
' dsStdb, and edFase and cmdTaglie first require SingoloArticolo. ResolveField adds one '#' print
' variable, and CheckEsistenzaDati asks oCleStdb whether any data matches before printing.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__EVNT

Partial Public Class FRMDBSTDB
    Inherits SytaVan.FRM__CHIL

#Region " Oggetti Form"
    'pannello  :  PNLDBSTDB
    'tabella   :  DISTBASE
    ' *********************************************************************************
    'Codici utilizzati in fase di stampa
    ' *********************************************************************************
    ' *********************************************************************************
    ' controlli associati ai campi del database
    ' *********************************************************************************
    ' INIZIO SEZIONE DISEGNATA #DEFINIZIONE_CONTROLLI

    ' FINE SEZIONE DISEGNATA #DEFINIZIONE_CONTROLLI
#End Region

#Region " Eventi Controlli Form"
#Region " Su Campo"
    ' *********************************************************************************
    '  Routine di checkbox
    ' *********************************************************************************
    ' INIZIO SEZIONE DISEGNATA #WRITE_ROUTINE_COLLEGATE_CONTROLLI
    Public Overridable Sub ckEsplosione_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckEsplosioneFinoFasciaLivello.CheckedChanged
        Try
            ' When checked, the level editor and the dynamic-level checkbox are passed to
            ' GctlSetVisEnab with False. When unchecked, both are disabled, the level is forced to
            ' "9999" and the dynamic-level option is cleared, so no stale level or option remains.
            If CType(ckEsplosioneFinoFasciaLivello, DevExpress.XtraEditors.CheckEdit).Checked Then
                Call GctlSetVisEnab(edEsplosioneFinoFasciaLivello, False)
                Call GctlSetVisEnab(ckUsaNumeroLiveloDinamico, False)
            Else
                ' A level of "9999" is what this form stores whenever level-limited explosion is
                ' off.
                edEsplosioneFinoFasciaLivello.Enabled = False
                edEsplosioneFinoFasciaLivello.Text = "9999"
                ckUsaNumeroLiveloDinamico.Enabled = False
                CType(ckUsaNumeroLiveloDinamico, DevExpress.XtraEditors.CheckEdit).Checked = False
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' This is one of four handlers (PF, Mat, LavInt, LavEst) that share edDaquant and edAquant,
    ''' the quantity range. Each handler manages its own list and processing editors, but the range
    ''' editors are disabled only when all four list checkboxes are unchecked.
    ''' </summary>
    Public Overridable Sub ckListAggPfSl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckAggListPF.CheckedChanged
        Try
            If CType(ckAggListPF, DevExpress.XtraEditors.CheckEdit).Checked Then
                Call GctlSetVisEnab(edCodListPF, False)
                Call GctlSetVisEnab(edDaquant, False)
                Call GctlSetVisEnab(edAquant, False)
            Else
                edCodListPF.Enabled = False
                ' The own checkbox is already known to be unchecked here. The other three decide
                ' whether the shared quantity range stays as it is or is disabled. For example,
                ' with Mat still checked, unchecking PF disables only edCodListPF.
                If Not CType(ckAggListPF, DevExpress.XtraEditors.CheckEdit).Checked And Not CType(ckAggListMat, DevExpress.XtraEditors.CheckEdit).Checked And Not CType(ckAggListLavInt, DevExpress.XtraEditors.CheckEdit).Checked And Not CType(ckAggListLavEst, DevExpress.XtraEditors.CheckEdit).Checked Then
                    edDaquant.Enabled = False
                    edAquant.Enabled = False
                End If
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as the PF handler, with a second editor for the processing code whose
    ''' description label is filled by edCodMat_Validated.
    ''' </summary>
    Public Overridable Sub ckListAggMat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckAggListMat.CheckedChanged
        Try
            If CType(ckAggListMat, DevExpress.XtraEditors.CheckEdit).Checked Then
                Call GctlSetVisEnab(edCodListMat, False)
                Call GctlSetVisEnab(edCodLavoMat, False)
                Call GctlSetVisEnab(edDaquant, False)
                Call GctlSetVisEnab(edAquant, False)
            Else
                edCodListMat.Enabled = False
                edCodLavoMat.Enabled = False
                ' The same four-way test appears in every list handler, so any new list checkbox
                ' must be added to all four copies.
                If Not CType(ckAggListPF, DevExpress.XtraEditors.CheckEdit).Checked And Not CType(ckAggListMat, DevExpress.XtraEditors.CheckEdit).Checked And Not CType(ckAggListLavInt, DevExpress.XtraEditors.CheckEdit).Checked And Not CType(ckAggListLavEst, DevExpress.XtraEditors.CheckEdit).Checked Then
                    edDaquant.Enabled = False
                    edAquant.Enabled = False
                End If
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for internal processing costs. Its code editor is validated by
    ''' edCodLavInt_Validated.
    ''' </summary>
    Public Overridable Sub ckListAggLavInt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckAggListLavInt.CheckedChanged
        Try
            If CType(ckAggListLavInt, DevExpress.XtraEditors.CheckEdit).Checked Then
                Call GctlSetVisEnab(edCodListLavInt, False)
                Call GctlSetVisEnab(edCodLavoLavInt, False)
                Call GctlSetVisEnab(edDaquant, False)
                Call GctlSetVisEnab(edAquant, False)
            Else
                edCodListLavInt.Enabled = False
                edCodLavoLavInt.Enabled = False
                If Not CType(ckAggListPF, DevExpress.XtraEditors.CheckEdit).Checked And Not CType(ckAggListMat, DevExpress.XtraEditors.CheckEdit).Checked And Not CType(ckAggListLavInt, DevExpress.XtraEditors.CheckEdit).Checked And Not CType(ckAggListLavEst, DevExpress.XtraEditors.CheckEdit).Checked Then
                    edDaquant.Enabled = False
                    edAquant.Enabled = False
                End If
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for external processing costs. Its code editor is validated by
    ''' edCodLavEst_Validated.
    ''' </summary>
    Public Overridable Sub ckListAggLavEst_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckAggListLavEst.CheckedChanged
        Try
            If CType(ckAggListLavEst, DevExpress.XtraEditors.CheckEdit).Checked Then
                Call GctlSetVisEnab(edCodListLavEst, False)
                Call GctlSetVisEnab(edCodLavoLavEst, False)
                Call GctlSetVisEnab(edDaquant, False)
                Call GctlSetVisEnab(edAquant, False)
            Else
                edCodListLavEst.Enabled = False
                edCodLavoLavEst.Enabled = False
                If Not CType(ckAggListPF, DevExpress.XtraEditors.CheckEdit).Checked And Not CType(ckAggListMat, DevExpress.XtraEditors.CheckEdit).Checked And Not CType(ckAggListLavInt, DevExpress.XtraEditors.CheckEdit).Checked And Not CType(ckAggListLavEst, DevExpress.XtraEditors.CheckEdit).Checked Then
                    edDaquant.Enabled = False
                    edAquant.Enabled = False
                End If
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' This handler and ckFissi_CheckedChanged toggle only their own list and processing editors
    ''' and have no effect on the shared quantity range.
    ''' </summary>
    Public Overridable Sub ckIndInd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckConsListIndInd.CheckedChanged
        Try
            If CType(ckConsListIndInd, DevExpress.XtraEditors.CheckEdit).Checked Then
                Call GctlSetVisEnab(edCodListIndInd, False)
                Call GctlSetVisEnab(edCodLavoIndInd, False)
            Else
                edCodListIndInd.Enabled = False
                edCodLavoIndInd.Enabled = False
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub ckFissi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckConsListFissi.CheckedChanged
        Try
            If CType(ckConsListFissi, DevExpress.XtraEditors.CheckEdit).Checked Then
                Call GctlSetVisEnab(edCodListFissi, False)
                Call GctlSetVisEnab(edCodLavoFissi, False)
            Else
                edCodListFissi.Enabled = False
                edCodLavoFissi.Enabled = False
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#Region " edCodMat"

    ''' <summary>
    ''' A processing code of "0" means no code. The description label is emptied and no lookup is
    ''' made.
    ''' </summary>
    Public Overridable Sub edCodMat_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodLavoMat.Validated
        Dim sDesLavo As String = ""
        Try
            If edCodLavoMat.Text = "0" Then
                lbDesMat.Text = sDesLavo
                Exit Sub
            End If

            ' The label takes whatever sDesLavo holds after ValidaCodiceLavorazione returns True.
            If oCleStdb.ValidaCodiceLavorazione(edCodLavoMat.Text, sDesLavo) Then
                lbDesMat.Text = sDesLavo
            Else
                ' On an unknown code, a translated message is shown and the editor is reset to
                ' "0". The label is not touched on this path.
                oApp.MsgBoxInfo(oApp.Tr(Me, 128771931188000447, "Codice lavorazione costi materiali inesistente."))
                edCodLavoMat.Text = "0"
                Exit Sub
            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region


#Region " edCodLavEst"

    ''' <summary>
    ''' Same validation as edCodMat_Validated, applied to the external processing code and its
    ''' label.
    ''' </summary>
    Public Overridable Sub edCodLavEst_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodLavoLavEst.Validated
        Dim sDesLavo As String = ""
        Try
            If edCodLavoLavEst.Text = "0" Then
                lbDesLavEst.Text = sDesLavo
                Exit Sub
            End If

            If oCleStdb.ValidaCodiceLavorazione(edCodLavoLavEst.Text, sDesLavo) Then
                lbDesLavEst.Text = sDesLavo
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 128771933500812947, "Codice lavorazione costi lavorazioni esterne inesistente."))
                edCodLavoLavEst.Text = "0"
                Exit Sub
            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " edCodLavInt"

    ''' <summary>
    ''' Same validation as edCodMat_Validated, applied to the internal processing code and its
    ''' label.
    ''' </summary>
    Public Overridable Sub edCodLavInt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodLavoLavInt.Validated
        Dim sDesLavo As String = ""
        Try
            If edCodLavoLavInt.Text = "0" Then
                lbDesLavInt.Text = sDesLavo
                Exit Sub
            End If

            If oCleStdb.ValidaCodiceLavorazione(edCodLavoLavInt.Text, sDesLavo) Then
                lbDesLavInt.Text = sDesLavo
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 128771934329719197, "Codice lavorazione costi lavorazioni interne inesistente."))
                edCodLavoLavInt.Text = "0"
                Exit Sub
            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " edCodIndInd"

    ''' <summary>
    ''' Same validation as edCodMat_Validated, applied to the indirect industrial cost code and its
    ''' label.
    ''' </summary>
    Public Overridable Sub edCodIndInd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodLavoIndInd.Validated
        Dim sDesLavo As String = ""
        Try
            If edCodLavoIndInd.Text = "0" Then
                lbDesIndInd.Text = sDesLavo
                Exit Sub
            End If

            If oCleStdb.ValidaCodiceLavorazione(edCodLavoIndInd.Text, sDesLavo) Then
                lbDesIndInd.Text = sDesLavo
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 128771935406750447, "Codice lavorazione costi industriali indiretti inesistente."))
                edCodLavoIndInd.Text = "0"
                Exit Sub
            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " edCodFissi"

    ''' <summary>
    ''' Same validation as edCodMat_Validated, applied to the fixed cost code and its label.
    ''' </summary>
    Public Overridable Sub edCodFissi_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodLavoFissi.Validated
        Dim sDesLavo As String = ""
        Try
            If edCodLavoFissi.Text = "0" Then
                lbDesFissi.Text = sDesLavo
                Exit Sub
            End If

            If oCleStdb.ValidaCodiceLavorazione(edCodLavoFissi.Text, sDesLavo) Then
                lbDesFissi.Text = sDesLavo
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 128771947580031697, "Codice lavorazione costi fissi inesistente."))
                edCodLavoFissi.Text = "0"
                Exit Sub
            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " edCodcliente"

    ''' <summary>
    ''' Customer code check. "0" empties the label, a known code shows its description, and an
    ''' unknown code shows a message and resets the editor to "0".
    ''' </summary>
    Public Overridable Sub edCodclie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodCliente.Validated
        Dim sDesCliente As String = ""
        Try
            If edCodCliente.Text = "0" Then
                lbDesCliente.Text = sDesCliente
                Exit Sub
            End If

            If oCleStdb.ValidaCodiceCliente(edCodCliente.Text, sDesCliente) Then
                lbDesCliente.Text = sDesCliente
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 128771946288469197, "Codice conto cliente inesistente."))
                edCodCliente.Text = "0"
                Exit Sub
            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " edCodmaga"

    ''' <summary>
    ''' Warehouse code check, using ValidaCodiceMagazzino in the same "0", known or unknown scheme
    ''' as the customer code.
    ''' </summary>
    Public Overridable Sub edCodmaga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodiceMagazzino.Validated
        Dim sDesippo As String = ""
        Try
            If edCodiceMagazzino.Text = "0" Then
                lbDesMagazzino.Text = sDesippo
                Exit Sub
            End If

            If oCleStdb.ValidaCodiceMagazzino(edCodiceMagazzino.Text, sDesippo) Then
                lbDesMagazzino.Text = sDesippo
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 128771947336281697, "Codice magazzino inesistente."))
                edCodiceMagazzino.Text = "0"
                Exit Sub
            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " edFase"
    Public Overridable Sub edFase_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edFase.Validated
        Try
            ' A phase makes sense only for a single article. Otherwise the phase is forced to 0
            ' before any ARTICO lookup.
            If Not SingoloArticolo() Then
                edFase.TextInt = 0
                Exit Sub
            End If
            If NTSCInt(edFase.Text) = 0 Then
                Exit Sub
            End If
            ' The phase is checked only for articles whose ar_gesfasi is "S". Any other value
            ' rejects a non-zero phase and resets it to "0".
            If NTSCStr(dsStdb.Tables("ARTICO").Rows(0).Item("ar_gesfasi")) = "S" Then
                If Not oCleStdb.ValidaCodiceFase(edFase.Text, edDaCodart.Text) Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128774548268906250, "Fase inesistente per l'articolo indicato."))
                    ' An invalid phase falls back to the article's ar_ultfase. If the rejected
                    ' value already equals ar_ultfase, it becomes "0" instead. For example, with
                    ' ar_ultfase 30, entering 25 gives 30, and a rejected 30 gives 0.
                    If edFase.Text = NTSCStr(dsStdb.Tables("ARTICO").Rows(0).Item("ar_ultfase")) Then
                        edFase.Text = "0"
                    Else
                        edFase.Text = NTSCStr(dsStdb.Tables("ARTICO").Rows(0).Item("ar_ultfase"))
                    End If
                End If
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 128774548235781250, "Articolo non gestito a fasi."))
                edFase.Text = "0"
            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region
#End Region

#End Region

#Region " Funzioni Form"

    ''' <summary>
    ''' Resolves print-text variables. strIn must hold at least one character, since Substring(0, 1)
    ''' throws on an empty string. Names starting with '#' are handled here, and all others go to
    ''' the base class.
    ''' </summary>
    Public Overloads Overrides Function ResolveField(ByVal strIn As String) As String
        Dim sTmp As String
        Dim sVar As String
        sTmp = strIn.Substring(0, 1)
        If sTmp = "#" Then
            ' The name after '#' is upper-cased, so "#iittstdb" and "#IITTSTDB" both return the
            ' trimmed oCleStdb.nIITTstdb. Any other name, such as "#ABC", returns "{Variabile
            ' 'ABC' sconosciuta}" with its original casing.
            sVar = UCase(Mid(strIn, 2))
            If sVar = "IITTSTDB" Then
                Return Trim(NTSCStr(oCleStdb.nIITTstdb))
            Else
                Return "{Variabile '" & Mid(strIn, 2) & "' sconosciuta}"
            End If
        Else
            Return MyBase.ResolveField(strIn)
        End If
    End Function

#End Region

#Region " Routines gestione Form"
#Region " Eventi"
    Public Overridable Sub ckLottostd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckUsaLottoStandard.CheckedChanged
        Try
            ' Only the checked state acts, copying the article's ar_minord into the quantity.
            ' Unchecking leaves the quantity as it is.
            If CType(ckUsaLottoStandard, DevExpress.XtraEditors.CheckEdit).Checked Then


                ' Only the table is tested for Nothing. Row 0 must still exist, or the exception
                ' is routed to GestError.
                If Not dsStdb.Tables("ARTICO") Is Nothing Then
                    edQuant.Text = NTSCStr(dsStdb.Tables("ARTICO").Rows(0).Item("ar_minord"))
                End If

            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' This handler is shared by the package unit, package count and the three measure editors, so
    ''' changing any of them recalculates the quantity from packages.
    ''' </summary>
    Public Overridable Sub DaColliAggiornaQuantita_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUnmisColli.Validated, edColli.Validated, edMisura1.Validated, edMisura2.Validated, edMisura3.Validated

        Dim dOutQuant As Decimal = 0
        Dim msgErr As String = ""

        Try
            ' With a package count of zero nothing is converted, and any quantity typed by hand
            ' stays.
            If Not NTSCDec(edColli.Text) = 0 Then

                With CType(oMenu.oCleComm, CLELBMENU)

                    ' ConvQuantUMP turns the package count in cbUnmisColli's unit, together with
                    ' the three measures, into a quantity returned in dOutQuant. On failure, its
                    ' message comes back in msgErr.
                    If .ConvQuantUMP(DittaCorrente, edDaCodart.Text, cbUnmisColli.Text, NTSCDec(edColli.Text), NTSCDec(edMisura1.Text), NTSCDec(edMisura2.Text), NTSCDec(edMisura3.Text), dOutQuant, False, msgErr, 5, ".", ".", -1D, ".", -1D, ".", ".") Then
                        ' The quantity is rewritten only when the converted value differs
                        ' numerically, so an equal value in another text form is left as typed.
                        If Not NTSCDec(edQuant.Text) = NTSCDec(dOutQuant) Then
                            edQuant.Text = NTSCStr(dOutQuant)
                        End If
                    Else
                        oApp.MsgBoxErr(msgErr)
                    End If

                End With

            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdTaglie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTaglie.Click
        Dim oForm As FRMDBDQTA = Nothing
        Try
            ' The size dialog is offered only for a single article whose ar_codtagl is non-zero.
            ' Without a single article nothing happens and no message is shown.
            If SingoloArticolo() Then
                If Not NTSCInt(dsStdb.Tables("ARTICO").Rows(0).Item("ar_codtagl")) = 0 Then
                    oForm = CType(NTSNewFormModal("FRMDBDQTA"), FRMDBDQTA)
                    oForm.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
                    ' The dialog receives oCleStdb and the current quantity. After ShowDialog, its
                    ' dQuant is written back to edQuant, whatever way the dialog was closed.
                    oForm.InitEntity(oCleStdb, NTSCDec(edQuant.Text))
                    oForm.ShowDialog()
                    edQuant.Text = NTSCStr(oForm.dQuant)
                Else
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128776246037187549, "Articolo non gestito a taglie e colori"))
                End If
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The Finally block disposes the modal form on every path, including when Init or
            ' ShowDialog throws.
            If Not oForm Is Nothing Then
                oForm.Dispose()
            End If
            oForm = Nothing
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns True only when oCleStdb reports data to print. If an exception is caught, the
    ''' function falls through and returns False, the Boolean default.
    ''' </summary>
    Public Overridable Function CheckEsistenzaDati() As Boolean
        Try
            If Not oCleStdb.CheckEsistenzaDati() Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130088756801280772, "Attenzione!" + vbCrLf + "Non esistono dati da stampare con le caratteristiche richieste."))

                Return False
            End If

            Return True
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub cmdPrimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimo.Click

        Dim dtArticolo As New System.Data.DataTable
        Dim msgErr As String = ""

        Try
            'Articoli senza taglie-colori esplosi da distinta varianti
            If Trim(edDaCodart.Text) <> "" Then ' Articolo  da

                ' ValidaCodiceArticolo fills dtArticolo with the article's row, which is read
                ' below as row 0.
                If oCleStdb.ValidaCodiceArticolo(edDaCodart.Text, "", dtArticolo) Then
                    If NTSCInt(dtArticolo.Rows(0).Item("ar_codtagl")) <> 0 Then
                        ' The root code is ar_codroot, or the typed code itself when ar_codroot is
                        ' DBNull. CercaVariante with "P" returns the found variant code through
                        ' msgErr, not an error text.
                        If oCleStdb.CercaVariante(NTSCStr(IIf(dtArticolo.Rows(0).Item("ar_codroot").Equals(System.DBNull.Value), edDaCodart.Text, NTSCStr(dtArticolo.Rows(0).Item("ar_codroot")))), "P", msgErr) Then
                            ' The code is replaced only when the found variant differs ignoring
                            ' case. For example, with "ABC01" typed and "abc01" found, the editor
                            ' is left unchanged.
                            If UCase(msgErr) <> UCase(edDaCodart.Text) Then
                                edDaCodart.Text = msgErr
                            End If
                        End If
                    End If
                End If

            End If


        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click

        Dim dtArticolo As New System.Data.DataTable
        Dim msgErr As String = ""

        Try
            ' As cmdPrimo for the "to" article: the last variant ("U") of its root.
            If Trim(edAcodart.Text) <> "" Then

                If oCleStdb.ValidaCodiceArticolo(edAcodart.Text, "", dtArticolo) Then
                    If NTSCInt(dtArticolo.Rows(0).Item("ar_codtagl")) <> 0 Then
                        ' The root is chosen as in cmdPrimo_Click, and msgErr again carries the
                        ' found variant code rather than an error.
                        If oCleStdb.CercaVariante(NTSCStr(IIf(dtArticolo.Rows(0).Item("ar_codroot").Equals(System.DBNull.Value), edAcodart.Text, NTSCStr(dtArticolo.Rows(0).Item("ar_codroot")))), "U", msgErr) Then
                            ' As in cmdPrimo_Click, the "to" code is overwritten only when the
                            ' variant differs ignoring case.
                            If UCase(msgErr) <> UCase(edAcodart.Text) Then
                                edAcodart.Text = msgErr
                            End If
                        End If
                    End If
                End If

            End If


        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


#End Region

End Class
