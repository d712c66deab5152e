' Event handlers for the payment and confirmation stage of a retail document form. Every handler
' reads and writes the first row of oCleGsre.dttEt, which holds the header fields: the two payment
' codes, the paid amounts, the currency fields and et_resto. Payment codes are chosen through the
' FRMREPAGA child form, which returns its result in a CLE__CLDP object. Confirmation and the
' return flow both validate the form first and then end in GeneraDocumento. Each handler sends its
' exceptions to GestError rather than letting them escape.
Imports SytaVan.CLN__STD

Partial Public Class FRMRETOTA

    Inherits FRM__CHIL

    ''' <summary>
    ''' Runs only when the pnKeyb panel has a non-zero height. It then invokes the cmdTastiera_Click
    ''' handler and hides pcBack, so the keyboard panel is dealt with whenever pcBack's visibility
    ''' changes.
    ''' </summary>
    Public Overridable Sub pcBack_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
      Try
        Dim oCtlPnKeyb As NTSPanel = NTSFindControlByName(Me, "pnKeyb")

        If oCtlPnKeyb.Height > 0 Then
          cmdTastiera_Click(Me, Nothing)
          Dim oCtlBack = NTSFindControlByName(Me, "pcBack")
          If Not oCtlBack Is Nothing Then
            oCtlBack.Visible = False
          End If
        End If

      Catch ex As Exception
        GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
    End Sub

    ''' <summary>
    ''' ValidaLastControl runs first so a value still being typed reaches the row before the codes
    ''' are read. The other payment's code (et_codpaga2) goes to FRMREPAGA as dPar1. When that form
    ''' sets bPar5, dPar2 becomes the new first payment code.
    ''' </summary>
    Public Overridable Sub cmdPaga1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPaga1.Click

      Dim oParams As New CLE__CLDP
      Try
        ValidaLastControl()
        oParams.dPar1 = NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_codpaga2"))
        oMenu.RunChild("SytaVan", "FRMREPAGA", "", DittaCorrente, "", "BNRECORE", oParams, "", True, True)
        If oParams.bPar5 = True Then
          oCleGsre.dttEt.Rows(0).Item("et_codpaga") = oParams.dPar2
          ' With bPaga1Riba set, the amount field is only disabled. Otherwise GctlSetVisEnab
          ' handles it and focus moves to it. In both cases SaldaInAutomatico(True) is then
          ' called.
          If oCleGsre.bPaga1Riba Then
            edEt_pagato.Enabled = False
          Else
            GctlSetVisEnab(edEt_pagato, False)
            edEt_pagato.Focus()
          End If
          SaldaInAutomatico(True)
        End If

      Catch ex As Exception
        GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

    End Sub

    ''' <summary>
    ''' bPar1 = True tells FRMREPAGA that the second payment is being chosen. The first payment's
    ''' code is passed in dPar1, mirroring cmdPaga1.
    ''' </summary>
    Public Overridable Sub cmdPaga2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPaga2.Click
      Dim bPagaAnSald As Boolean = False
      Dim oParams As New CLE__CLDP
      Dim dttRetail As New DataTable
      Dim bSaldaInAuto As Boolean = False
      Try
        ValidaLastControl()
        oParams.bPar1 = True    'Passo il parametro di controllo se si tratta del Pagamento 2
        oParams.dPar1 = NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_codpaga"))
        oMenu.RunChild("SytaVan", "FRMREPAGA", "", DittaCorrente, "", "BNRECORE", oParams, "", True, True)
        If oParams.bPar5 = True Then
          'Se è il primo Pagamento che viene "sbloccato" (passa da zero a qualcosa) allora il saldo è automatico.
          If NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_codpaga")) = 0 And NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_codpaga2")) = 0 Then bPagaAnSald = True
          oCleGsre.dttEt.Rows(0).Item("et_codpaga2") = oParams.dPar2

          ' dPar4 is compared as an integer with the stored currency code. The currency code and
          ' the exchange rate (dPar3) are written only when the currency actually changed.
          If oParams.dPar4 <> CLN__STD.NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_pagato2valu")) Then
            oCleGsre.dttEt.Rows(0).Item("et_pagato2valu") = oParams.dPar4
            oCleGsre.dttEt.Rows(0).Item("et_pagato2cambio") = oParams.dPar3

            'Controllo che non sia stata data la possibilità di pagare ed in caso salvo importi e co,dici nella REPAGAOK che verranno usati successivamente
            '06/06/2013

            If oCleGsre.LeggiPers("RetailDefSaldaInAuto", dttRetail) Then bSaldaInAuto = CBool(dttRetail.Rows(0).Item("val"))

            If bSaldaInAuto = False Then
              oCleGsre.dttEt.Rows(0).Item("et_pagato2") = 0
              oCleGsre.dttEt.Rows(0).Item("et_pagato2v") = 0
            End If

            AggCodPaga()
          End If

          'Volutamente qua in modo che prima si allinei il tutto
          'inserito 28/02/2013
          If bPagaAnSald Then SaldaInAutomatico(True)


        End If

      Catch ex As Exception
        GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
    End Sub

    ''' <summary>
    ''' Settles the outstanding amount into whichever payment field last had focus. A negative
    ''' et_resto means money is still owed, so subtracting it raises the payment. For example,
    ''' et_pagato 50 and et_resto -12.50 give et_pagato 62.50. If nothing had focus, the handler
    ''' leaves without a message.
    ''' </summary>
    Public Overridable Sub cmdSalda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalda.Click
      Try
        Dim oCtlPag As Control = NTSLastControlFocussed
        If oCtlPag Is Nothing Then
          Exit Sub
        End If

        Dim oDr As DataRow = oCleGsre.dttEt.Rows(0)

        If edEt_pagato.Name = oCtlPag.Name Then
          If NTSCDec(oDr.Item("et_resto")) < 0 Then
            oDr.Item("et_pagato") = NTSCDec(oDr.Item("et_pagato")) - NTSCDec(oDr.Item("et_resto"))
          End If
        ElseIf edEt_pagato2.Name = oCtlPag.Name Then
          If NTSCDec(oDr.Item("et_resto")) < 0 Then
            oDr.Item("et_pagato2") = NTSCDec(oDr.Item("et_pagato2")) - NTSCDec(oDr.Item("et_resto"))
          End If
        ElseIf edEt_pagato2v.Name = oCtlPag.Name Then
          ' The foreign-currency field receives the outstanding amount divided by
          ' et_pagato2cambio. For example, et_resto -30 at a rate of 1.5 adds 20 to et_pagato2v.
          If NTSCDec(oDr.Item("et_resto")) < 0 Then
            oDr.Item("et_pagato2v") = NTSCDec(oDr.Item("et_pagato2v")) - (NTSCDec(oDr.Item("et_resto")) / NTSCDec(oDr.Item("et_pagato2cambio")))
          End If
        Else
          oApp.MsgBoxErr(oApp.Tr(Me, 129588491997812500, "Prima posizionarsi su un pagamento"))
        End If
        oDr = Nothing

      Catch ex As Exception
        GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
    End Sub

    ''' <summary>
    ''' Checks run in order and the first failing one stops the handler. The Finally block still
    ''' runs after each Exit Sub: it puts focus back on the operator field when that was the
    ''' problem, otherwise on the second payment amount, and it resets the cursor.
    ''' </summary>
    Public Overridable Sub cmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
      Dim bOperatErr As Boolean = False

      Try


        If edOperat.Text = "" Then
          oApp.MsgBoxErr(oApp.Tr(Me, 130831577239062442, "Incidcare il nome dell'operatore"))
          bOperatErr = True
          Exit Sub
        End If

        'Spostato qua per risolvere il problema Crass 14760 - Errore nel controllo del totale scontrino - 07/08/2013
        If (opCorrispettivo.Checked Or opRicFisc.Checked) And CLN__STD.NTSCDec(edXx_dapagare.Text) < 0 Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129711876362515712, "Il totale dei 'Corrispettivi' o delle 'Ricevute Fiscali' non può essere inferiore a 0."))
          Exit Sub
        End If

        oCleGsre.strOperatore = edOperat.Text

        If CLN__STD.NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_tipork")).Trim = "" Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129413085127916167, "Selezionare un tipo documento prima di continuare"))
          Exit Sub
        End If

        ' Rejects a document type whose option button is checked but hidden. This can happen when
        ' the set of allowed types changes after the user picked one.
        If (opCorrispettivo.Checked AndAlso opCorrispettivo.Visible = False) OrElse _
           (opDDT.Checked AndAlso opDDT.Visible = False) OrElse _
           (opFattura.Checked AndAlso opFattura.Visible = False) OrElse _
           (opRicFisc.Checked AndAlso opRicFisc.Visible = False) OrElse _
           (opFattRicFis.Checked AndAlso opFattRicFis.Visible = False) OrElse _
           (opBollaMov.Checked AndAlso opBollaMov.Visible = False) OrElse _
           (opNotaAcc.Checked AndAlso opNotaAcc.Visible = False) OrElse _
           (opPreventivo.Checked AndAlso opPreventivo.Visible = False) OrElse _
           (opImpClie.Checked AndAlso opImpClie.Visible = False) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 130658983999966506, "Selezionare un tipo documento prima di continuare"))
          Exit Sub
        End If

      ' An unpaid balance blocks confirmation except for types "Q" and "R". For type "Z" with
      ' bBloccoVisPrezzi set, the check is skipped and a default payment code may be filled in
      ' instead.
      If NTSCDec(oCleGsre.dttEt.Rows(0).Item("et_resto")) < 0 And Not CLN__STD.NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_tipork")) = "Q" And Not CLN__STD.NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_tipork")) = "R" Then
        If oCleGsre.bBloccoVisPrezzi = False Or Not CLN__STD.NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_tipork")) = "Z" Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129586708954687500, "Non è stato indicato come pagare i restanti |" & edEt_resto.Text & "|€"))
          Exit Sub
        Else 'Nel caso sia ricevuta fiscale con i prezzi visibili e non sia indicato il pagamento ed esista il codice 18/03/2015
          ' The default code comes from the RetailDefPaga setting. The handler stops only if that
          ' setting exists and yields zero; if the setting is missing, confirmation carries on
          ' with code zero.
          If NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_codpaga")) = 0 Then
            Dim dttRetail As DataTable = Nothing, bTrov As Boolean = False
            bTrov = oCleGsre.LeggiPers("RetailDefPaga", dttRetail)
            If bTrov Then
              oCleGsre.dttEt.Rows(0).Item("et_codpaga") = dttRetail.Rows(0).Item("val")
              If NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_codpaga")) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130046412395649030, "Non è stato indicato il codice pagamento nella Personalizzazione Gestione Punto Vendita. Impossibile proseguire."))
                Exit Sub
              End If
            End If
          End If
        End If
      End If

        If Not oCleGsre.ReCheckGiftCard() Then
          oApp.MsgBoxInfo(oApp.Tr(Me, 130005726862494178, "Sono state rilevate delle differenze nelle Gift Card rispetto a quando sono state inserite." & _
                                                       "Controllare il totale del documento e l'importo pagato dal cliente"))
          Exit Sub
        End If

        ' A document whose only detail row has ec_actipo "A" needs explicit confirmation. The
        ' dialog defaults to No.
        If Not oCleGsre.dttEc Is Nothing Then
          If oCleGsre.dttEc.Rows.Count = 1 Then
            If CLN__STD.NTSCStr(oCleGsre.dttEc.Rows(0).Item("ec_actipo")) = "A" Then
              If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130904164535018463, "Il documento contiene una sola riga di dettaglio, associata ad un acconto." & vbCrLf &
                                      "Si desidera comunque procedere con l'emissione?")) = DialogResult.No Then
                Exit Sub
              End If
            End If
          End If
        End If

        'Elimino le tessere che non sono poi state idonee al cambio
        If oCleGsre.dsShared.Tables("REPRATRESI").Rows.Count > 0 Then
          ' Only row 0 is removed. AcceptChanges commits the deletion, so the row leaves the table
          ' instead of staying marked Deleted.
          oCleGsre.dsShared.Tables("REPRATRESI").Rows(0).Delete()
          oCleGsre.dsShared.Tables("REPRATRESI").AcceptChanges()
        End If
        GeneraDocumento()
      Catch ex As Exception
        GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Finally
        If bOperatErr = True Then
          edOperat.Focus()
        Else
          edEt_pagato2.Focus()
        End If
        Cursor = Cursors.Default
      End Try
    End Sub

    ''' <summary>
    ''' Generates a return document. It requires an operator, either first and last name or a
    ''' company name, and either a tax code or a VAT number. The dialog opened here is disposed in
    ''' Finally on every path.
    ''' </summary>
    Public Overridable Sub cmdGeneraReso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGeneraReso.Click
      Dim oFrmInChiusuraReso As FRMREINRE = Nothing
      Try


        If edResoOperat.Text = "" Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129708502278773476, "Incidcare il nome dell'operatore"))
          edResoOperat.Focus()
          Exit Sub
        End If

        If Not ((edPr_cognome.Text.Trim <> "" AndAlso edPr_nome.Text.Trim <> "") OrElse edPr_ragsoc.Text.Trim <> "") Then
          oApp.MsgBoxErr(oApp.Tr(Me, 130831577286145441, "Il nome e cognome o la ragione sociale sono obbligatori"))
          Exit Sub
        End If

        If edPr_codfis.Text.Trim = "" AndAlso edPr_pariva.Text.Trim = "" Then
          oApp.MsgBoxErr(oApp.Tr(Me, 130831577310249890, "Il codice fiscale o la partita iva sono obbligatori."))
          Exit Sub
        End If

        ' The FRMREINRE dialog decides the document type only when both the corrispettivo and
        ' fiscal-receipt options are enabled. A result of "C" selects corrispettivo and any other
        ' value selects the fiscal receipt. Cancelling, or a failed Init, aborts the return.
        If opContanti.Checked OrElse opTessera.Checked Then
          If opCorrispettivo.Enabled AndAlso opRicFisc.Enabled Then
            oFrmInChiusuraReso = NTSNewFormModal("FRMREINRE")
            If Not oFrmInChiusuraReso.Init(oMenu, Nothing, DittaCorrente, Nothing) Then Exit Sub
            oFrmInChiusuraReso.InitEntity(oCleGsre)
            If Not oFrmInChiusuraReso.ShowDialog() = DialogResult.OK Then
              Exit Sub
            End If

            Dim strTipoDoc As String = oFrmInChiusuraReso.strTipoDoc

            If strTipoDoc = "C" Then
              opCorrispettivo.Checked = True
            Else
              opRicFisc.Checked = True
            End If
          End If
        ElseIf opBuono.Checked Then
          Dim dttRetail As DataTable = Nothing
          ' The expiry date prompt appears only when the RetailModDataBuono setting exists and is
          ' true. An empty answer keeps the existing pr_datscad.
          If oCleGsre.LeggiPers("RetailModDataBuono", dttRetail) Then
            If CBool(dttRetail.Rows(0).Item("val")) Then
              Dim NewDat As String = oApp.InputBoxNew(oApp.Tr(Me, 130827208631378760, "Data scadenza buono"), New Date(2099, 12, 31).ToShortDateString(), "D", False)
              If NewDat <> "" Then
                '05/02/2014 Crass 16125
                oCleGsre.dsShared.Tables("REPRATRESI").Rows(0).Item("pr_datscad") = NewDat
              End If
            End If
          End If

        End If


        ' The return panel's print options and operator are copied onto the main controls, so
        ' GeneraDocumento reads the same state as a normal confirmation.
        ckPrnScontrino.Checked = ckPrnScontrinoReso.Checked
        ckPrnDoc.Checked = ckPrnDocReso.Checked
        ckPrnScreen.Checked = ckPrnScreenReso.Checked
        ckScontrinoStampato.Checked = ckScontrinoStampatoReso.Checked
        edOperat.Text = edResoOperat.Text

        ' The second payment is cleared. The whole amount due is then booked as a single payment
        ' under the code returned by GetPagamentoContanti.
        oCleGsre.dttEt.Rows(0).Item("et_codpaga2") = 0
        oCleGsre.dttEt.Rows(0).Item("et_pagato2") = 0

        oCleGsre.dttEt.Rows(0).Item("et_codpaga") = oCleGsre.GetPagamentoContanti()
        oCleGsre.dttEt.Rows(0).Item("et_pagato") = oCleGsre.dttEt.Rows(0).Item("xx_dapagare")

        GeneraDocumento()

      Catch ex As Exception
        GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Finally
        If Not oFrmInChiusuraReso Is Nothing Then
          oFrmInChiusuraReso.Dispose()
          oFrmInChiusuraReso = Nothing
        End If
      End Try
    End Sub

    ''' <summary>
    ''' Shows the VAT and counterpart breakdown in FRMRECAST. CalcolaTotali runs first because it
    ''' fills oTestata, which is needed for the difference passed to the dialog.
    ''' </summary>
    Public Overridable Sub cmdCastelletti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCastelletti.Click
      Dim dttIVA As New DataTable
      Dim dttControp As New DataTable
      Dim nMax As Integer = 0
      Dim oFrmCastellet As FRMRECAST = Nothing

      Try
        Dim oTestata As CLELBMENU.OutTestata = Nothing
        oCleGsre.CalcolaTotali(oTestata)

        dttIVA.TableName = "IVA"
        dttIVA.Columns.Add("xx_idiva", GetType(Integer))
        dttIVA.Columns.Add("xx_codiva", GetType(Integer))
        dttIVA.Columns.Add("xx_imponib", GetType(Decimal))
        dttIVA.Columns.Add("xx_imposta", GetType(Decimal))

        dttControp.TableName = "CONTROP"
        dttControp.Columns.Add("xx_id", GetType(Integer))
        dttControp.Columns.Add("xx_ccontr", GetType(Integer))
        dttControp.Columns.Add("xx_impcont", GetType(Decimal))

        ' The header stores eight VAT slots as numbered columns (et_codiva_1 to et_codiva_8 and
        ' their amounts). Each slot becomes one row, keyed by its slot number.
        For nMax = 1 To 8
          dttIVA.Rows.Add(nMax, oCleGsre.dttEt.Rows(0).Item("et_codiva_" & nMax.ToString) _
                        , oCleGsre.dttEt.Rows(0).Item("et_imponib_" & nMax.ToString) _
                        , oCleGsre.dttEt.Rows(0).Item("et_imposta_" & nMax.ToString))
        Next

        ' The 20 counterpart slots come from dttEtc rather than dttEt, from columns tm_ccontr_1 to
        ' tm_ccontr_20 and their amounts.
        For nMax = 1 To 20
          dttControp.Rows.Add(nMax, oCleGsre.dttEtc.Rows(0).Item("tm_ccontr_" & nMax.ToString) _
                        , oCleGsre.dttEtc.Rows(0).Item("tm_impcont_" & nMax.ToString))
        Next

        ' Accepting the changes leaves every built row in the Unchanged state before the tables
        ' are handed to the dialog's dataset.
        dttIVA.AcceptChanges()
        dttControp.AcceptChanges()

        oFrmCastellet = NTSNewFormModal("FRMRECAST")
        oFrmCastellet.Init(oMenu, Nothing, "", Nothing)
        oFrmCastellet.InitEntity(oCleGsre)
        oFrmCastellet.ds.Tables.Add(dttIVA)
        oFrmCastellet.ds.Tables.Add(dttControp)

        ' The gap between the counterpart total and the line total is rounded to the decimals
        ' given by TrovaNdec(0). For example, 100.00 minus 99.99 gives 0.01.
        oFrmCastellet.dDiffCorpoRighe = ArrDbl(oTestata.dTotimpocontr - oTestata.dTotimporighe, oMenu.TrovaNdec(0))

        oFrmCastellet.ShowDialog()
        ' The VAT competence date is copied back from the dialog however it was closed.
        oCleGsre.dttEt.Rows(0).Item("et_dtcomiva") = NTSCDate(oFrmCastellet.edDtcomiva.Text)

      Catch ex As Exception
        GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Finally
        If Not oFrmCastellet Is Nothing Then
          oFrmCastellet.Dispose()
          oFrmCastellet = Nothing
        End If
      End Try
    End Sub

  End Class
