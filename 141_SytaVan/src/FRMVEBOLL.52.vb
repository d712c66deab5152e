' Drives a document-entry form's secondary controls. It handles agent and commission fields, the
' delivery and invoice note editors, the signature, the pro-forma flag, the receipt-lottery
' fields, blocked-item checks before duplication, VAT-code highlighting, the establishment switch,
' advance payments and label-print checks. Most members read or write row 0 of the TESTA table in
' dsBoll, or the oCleBoll entity (dttET, dsShared, dtoGestStab), and push results back there so
' the entity sees the edit. Every member wraps its work in Try and sends exceptions to GestErr.
' Functions then fall back to their default or explicitly set result.
Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLN_VAR
Imports SytaVan.CLE__APP
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLN_SQL

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

#Region "Codice Generato"



#End Region

#Region "Controlli"
    '<-----------------------------TAB MANDATO PROVVIGIONALE ------------------------------>
    'FUNZIONE CHE INIBISCE IL FRMMANDATI E ABILITA RINSERIMENTO AGENTI NELLA
    'MASCHERA CHE VENIVA GESTITO PRIMA 
    Public Overridable Function Mandati_CheckMandatiAgente() As Boolean
        ' With bMandati set, the commission panel is shown and all ten agent editors are locked.
        ' Otherwise the panel is hidden and the ten editors are re-enabled. On an exception the
        ' function leaves its result unassigned, so it returns False.
        Try
            If bMandati = True Then
                GctlSetVisible(fmProvvigioni2)
                edEt_codagen.Enabled = False
                edEt_codagen2.Enabled = False
                edEt_codagen3.Enabled = False
                edEt_codagen4.Enabled = False
                edEt_codagen5.Enabled = False
                edEt_codagen6.Enabled = False
                edEt_codagen7.Enabled = False
                edEt_codagen8.Enabled = False
                edEt_codagen9.Enabled = False
                edEt_codagen10.Enabled = False
            Else
                fmProvvigioni2.Visible = False
                GctlSetEnable(edEt_codagen)
                GctlSetEnable(edEt_codagen2)
                GctlSetEnable(edEt_codagen3)
                GctlSetEnable(edEt_codagen4)
                GctlSetEnable(edEt_codagen5)
                GctlSetEnable(edEt_codagen6)
                GctlSetEnable(edEt_codagen7)
                GctlSetEnable(edEt_codagen8)
                GctlSetEnable(edEt_codagen9)
                GctlSetEnable(edEt_codagen10)
                ' Only this branch disables the five ec_codagen controls; the bMandati branch
                ' leaves their enabled state as it was.
                ec_codagen.Enabled = False
                ec_codagen2.Enabled = False
                ec_codagen3.Enabled = False
                ec_codagen4.Enabled = False
                ec_codagen5.Enabled = False
            End If
            Mandati_CheckMandatiAgente = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
#End Region

#Region "Controlli2"
    Public Overridable Sub cmdZoomNoteCons_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdZoomNoteCons.Click

        Dim oFrmMsg As FRM__MSG1

        Try
            ValidaLastControl()

            oFrmMsg = Nothing

            oFrmMsg = NTSNewFormModal("FRM__MSG1")
            oFrmMsg.Init(oMenu, Nothing, DittaCorrente, Nothing)

            ' ToString turns a DBNull note into an empty string, so the editor opens blank for a
            ' document with no delivery notes.
            oFrmMsg.edMess.Text = dsBoll.Tables("TESTA").Rows(0)("et_testonotacons").ToString
            oFrmMsg.Text = "NOTE CONSEGNA"
            oFrmMsg.lConto = oCleBoll.lContoCF
            oFrmMsg.bMultiSel = True
            ' This handler and cmdZoomNoteFat_Click differ only in the column they edit, the
            ' caption, lTipoDoc (2 here, 3 there) and the bDaNoteConsegna flag, which only this
            ' one sets.
            oFrmMsg.lTipoDoc = 2
            oFrmMsg.lTipobf = CLN__STD.NTSCInt(oCleBoll.dttET.Rows(0).Item("et_tipobf"))
            ' The message form receives the document date as a short date string, not as a Date.
            oFrmMsg.strDataVal = CLN__STD.NTSCDate(dsBoll.Tables("TESTA").Rows(0)("et_datdoc")).ToShortDateString
            oFrmMsg.bDaNoteConsegna = True
            oFrmMsg.InitEntity(oCleBoll)
            oFrmMsg.ShowDialog()
            ' The text is written back only when the dialog reports bOk; a cancelled dialog leaves
            ' et_testonotacons unchanged.
            If oFrmMsg.bOk Then dsBoll.Tables("TESTA").Rows(0)("et_testonotacons") = oFrmMsg.edMess.Text
            ' The flag is cleared before disposal so the form instance never keeps the
            ' delivery-note mode.
            oFrmMsg.bDaNoteConsegna = False
            ' A form shown with ShowDialog is not disposed on close, so it is disposed explicitly
            ' here.
            oFrmMsg.Dispose()
            oFrmMsg = Nothing

            Exit Sub
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub cmdZoomNoteFat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdZoomNoteFat.Click

        Dim oFrmMsg As FRM__MSG1

        Try
            ValidaLastControl()

            oFrmMsg = Nothing

            oFrmMsg = NTSNewFormModal("FRM__MSG1")
            oFrmMsg.Init(oMenu, Nothing, DittaCorrente, Nothing)

            oFrmMsg.edMess.Text = dsBoll.Tables("TESTA").Rows(0)("et_testonotafat").ToString
            oFrmMsg.Text = "NOTE FATTURA"
            oFrmMsg.lConto = oCleBoll.lContoCF
            oFrmMsg.bMultiSel = True
            oFrmMsg.lTipoDoc = 3
            oFrmMsg.lTipobf = CLN__STD.NTSCInt(oCleBoll.dttET.Rows(0).Item("et_tipobf"))
            oFrmMsg.strDataVal = CLN__STD.NTSCDate(dsBoll.Tables("TESTA").Rows(0)("et_datdoc")).ToShortDateString
            oFrmMsg.InitEntity(oCleBoll)
            oFrmMsg.ShowDialog()
            ' As in the delivery-note handler, et_testonotafat changes only when the dialog
            ' returns bOk.
            If oFrmMsg.bOk Then dsBoll.Tables("TESTA").Rows(0)("et_testonotafat") = oFrmMsg.edMess.Text
            oFrmMsg.Dispose()
            oFrmMsg = Nothing

            Exit Sub
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

#Region "Controlli3"
    Public Overridable Sub cmdFirma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFirma.Click
        Dim strAppo As String = ""

        Try
            ' strAppo starts empty and, after the call, is stored as the signature description
            ' next to the returned signature object.
            oCleBoll.oFirma = NTSFirma(oApp.Tr(Me, 131220505229581395, "Firma Documento"), strAppo)
            oCleBoll.strDesFirma = strAppo

            ' The header is flagged as changed if either a signature object came back or the
            ' description is non-blank. If the dialog yields Nothing and an empty string, the
            ' change flag is left alone.
            If oCleBoll.oFirma IsNot Nothing Or strAppo.Trim <> "" Then oCleBoll.SetHasChangesET = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

#Region "Controlli4"
    Public Overridable Sub AbilitaDisabilitaCheckFatturaProformaEvasa(ByVal nStato As Integer)
        Try
            ' The checkbox is first enabled and shown unconditionally. So with nStato 0 it always
            ' ends up enabled and visible, and only a non-zero state can lock or hide it.
            GctlSetEnable(Me.ckEt_proevasa)

            GctlSetVisible(Me.ckEt_proevasa)
            If nStato <> 0 Then
                If oCleBoll.FatturaProformaEvasa Then Me.ckEt_proevasa.Enabled = False
                ' A header with et_proforma "N" hides the checkbox even though it was just made
                ' visible.
                If NTSCStr(dsBoll.Tables("TESTA").Rows(0)("et_proforma")) = "N" Then Me.ckEt_proevasa.Visible = False
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub ProponiMagazzinoCLav(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            oCleBoll.ProponiMagazzinoCLav()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

#Region "Controlli5"
    Public Overridable Sub MostraLotteriaScontrini()
        Try
            ' The two lottery controls are shown or hidden together, based only on the entity's
            ' check.
            If oCleBoll.AbilitatoLotteriaScontrini() Then
                GctlSetVisible(lbEt_lotteria)
                GctlSetVisible(edEt_lotteria)
            Else
                lbEt_lotteria.Visible = False
                edEt_lotteria.Visible = False
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

#Region "Controlli6"
    Public Overridable Sub CorreggiFont()
        Try

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

#Region "Controlli7"
    Public Overridable Function SegnalaEsistenzaArticoliBloccati() As Boolean
        Try
            ' The first count is of rows that are neither 'S' nor 'D'. If it is zero, nothing can
            ' be duplicated and the method returns False. An empty CORPO table also gives zero, so
            ' it is reported as fully blocked.
            If dsBoll.Tables("CORPO").Select("xxo_blocco <> 'S' AND xxo_blocco <> 'D'").Length = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 132433553989054516, "Attenzione!" & vbCrLf & "Tutti gli articoli, di questo documento, risultano bloccati." & vbCrLf & "Duplicazione non possibile."))
                Return False
            End If
            ' Example: 5 rows, 2 marked 'S'. The first count is 3, so duplication can go ahead.
            ' This count is 2, so the user is asked, and answering No cancels with False.
            If dsBoll.Tables("CORPO").Select("xxo_blocco = 'S' OR xxo_blocco = 'D'").Length > 0 Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 132433557076784253, "Attenzione!" & vbCrLf & "Alcuni articoli di questo documento, risultano bloccati." & vbCrLf & "Tali articoli non saranno duplicati." & vbCrLf & "Proseguire?")) = Windows.Forms.DialogResult.No Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 132433557327983881, "Operazione annullata."))
                    Return False
                End If
            End If
            SegnalaEsistenzaArticoliBloccati = True
        Catch ex As Exception
            GestErr(ex, Me, "")
            ' An exception makes the function return False, so duplication does not go ahead.
            SegnalaEsistenzaArticoliBloccati = False
        End Try
    End Function
#End Region

#Region "Controlli8"
    Public Overridable Sub ColoraCampiIVA()
        Dim dttAppo As New DataTable
        Dim lSerie As Integer = 0
        Dim lIva As Integer = 0
        Try
            ' With no current record there is nothing to colour. Exit Sub still runs the Finally
            ' block, which disposes dttAppo.
            If dcBoll.Position < 0 Then Exit Sub
            ' Unlike the other members, which use row 0, this reads the header row at the binding
            ' position.
            lSerie = CLN__STD.NTSCInt(oCleBoll.dttET.Rows(dcBoll.Position).Item("et_codese"))
            lIva = CLN__STD.NTSCInt(oCleBoll.dttET.Rows(dcBoll.Position).Item("et_codivaspeinc"))

            ' A zero code means no code was entered, so the field is reset to normal colours
            ' rather than validated.
            If lSerie.ToString = "0" Then
                edEt_codese.BackColor = Color.White
                lbXx_codese.BackColor = Color.Transparent
            Else
                ' The series code is checked against TABCIVA, the same table as the VAT code
                ' below. The lookup fills dttAppo.
                oMenu.ValCodiceDb(lSerie.ToString, DittaCorrente, "TABCIVA", "N", "", dttAppo, "", "", "")
                ' Example: code 22 with no row found, or with tb_obsoleto "S", turns both the
                ' editor and its label salmon. A valid, non-obsolete code restores white and
                ' transparent.
                If dttAppo.Rows.Count = 0 OrElse NTSCStr(dttAppo.Rows(0).Item("tb_obsoleto")) = "S" Then
                    edEt_codese.BackColor = Color.Salmon
                    lbXx_codese.BackColor = Color.Salmon
                Else
                    edEt_codese.BackColor = Color.White
                    lbXx_codese.BackColor = Color.Transparent
                End If
            End If
            If lIva.ToString = "0" Then
                edEt_codivaspeinc.BackColor = Color.White
                lbXx_codivaspeinc.BackColor = Color.Transparent
            Else
                ' dttAppo is passed again for the second lookup, and the colour is decided by the
                ' row it holds afterwards.
                oMenu.ValCodiceDb(lIva.ToString, DittaCorrente, "TABCIVA", "N", "", dttAppo, "", "", "")
                If dttAppo.Rows.Count = 0 OrElse NTSCStr(dttAppo.Rows(0).Item("tb_obsoleto")) = "S" Then
                    edEt_codivaspeinc.BackColor = Color.Salmon
                    lbXx_codivaspeinc.BackColor = Color.Salmon
                Else
                    edEt_codivaspeinc.BackColor = Color.White
                    lbXx_codivaspeinc.BackColor = Color.Transparent
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The helper table is cleared and disposed on every path, including the early exit and
            ' exceptions.
            dttAppo.Clear()
            dttAppo.Dispose()

        End Try
    End Sub
#End Region

#Region "Controlli9"
    Public Overridable Sub tlbCambioStab_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioStab.ItemClick

        Dim oPar As CLE__CLDP
        Try
            ' The establishment can be changed only when nStatoForm is 0.
            If nStatoForm <> 0 Then Exit Sub

            oPar = New CLE__CLDP
            oPar.strNomProg = "ZOOMTABSTAB"
            oPar.nCodStab = oCleBoll.dtoGestStab.nCodStab
            ' The zoom returns the chosen establishment code through oPar.strOut.
            oMenu.RunZoomNet("SytaVan", "FRM__HLTB", "", "BN__HLTB", "ZOOMTABSTAB", DittaCorrente, CObj(oPar))

            ' An empty strOut, or the code already in use, does nothing. Example: current 1 and
            ' "2" chosen, so the code becomes 2, the caption is refreshed and the documents are
            ' searched again.
            If oPar.strOut <> "" AndAlso oCleBoll.dtoGestStab.nCodStab <> NTSCInt(oPar.strOut) Then
                oCleBoll.dtoGestStab.nCodStab = NTSCInt(oPar.strOut)
                SetCaption()
                RicercaDoc()
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

#Region "Controlli10"
    Public Overridable Sub cmdAcconti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAcconti.Click
        Dim oPar As New CLE__CLDP
        Dim oRow As DataRow
        Try
            ' Advances need the header account. A zero account stops here and moves focus to the
            ' account field.
            If NTSCInt(oCleBoll.dttET.Rows(0).Item("et_conto")) = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 132748044867335672, "Attenzione" & vbCrLf & "Indicare il conto di testata prima di entrare in gestione degli acconti."))
                edEt_conto.Focus()
                Exit Sub
            End If

            ' dsShared goes in through ctlPar1. After the child form returns, ctlPar1 is cast to a
            ' DataTable, so the child must leave a table there or the cast fails into GestErr.
            oPar.ctlPar1 = oCleBoll.dsShared
            oPar.strNomProg = "BNVEBOLL"
            oRow = oCleBoll.dttET.Rows(0)   ' IMPOSTO I PARAMETRI
            oPar.lContoCF = NTSCInt(oRow.Item("et_conto"))
            oPar.strTipo = NTSCStr(oRow.Item("et_tipork"))
            oPar.nAnnpar = NTSCInt(oRow.Item("et_anno"))
            oPar.strAlfpar = NTSCStr(oRow.Item("et_serie"))
            oPar.lNumpar = NTSCInt(oRow.Item("et_numdoc"))
            oPar.strDatreg = NTSCDate(oRow.Item("et_datdoc")).ToShortDateString
            oRow = Nothing

            oMenu.RunChild("SytaVan", "FRMMGGACC", "", DittaCorrente, "", "BNMGGACC", oPar, "", True, True)

            ' ACCONTI is emptied and refilled row by row from the returned table. ImportRow keeps
            ' each row's values and row state.
            oCleBoll.dsShared.Tables("ACCONTI").Clear()
            For Each Riga As DataRow In CType(oPar.ctlPar1, DataTable).Rows
                oCleBoll.dsShared.Tables("ACCONTI").ImportRow(Riga)
            Next

            ' AcceptChanges applies to the whole dsShared, so every table in it, not just ACCONTI,
            ' ends with no pending changes.
            oCleBoll.dsShared.AcceptChanges()

            oCleBoll.bHasChangesET = True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
#End Region

#Region "Controlli11"
    Public Overridable Function SelezionaAccontiDaTabellaACCONTI() As Boolean
        Dim oPar As New CLE__CLDP
        Dim lRigaSel As DataRow() = Nothing
        Dim dttAcconti As New DataTable
        Try
            ' The filter is the entity's base condition, plus " AND " and strWhereDaTabellaACCONTI
            ' when that is non-blank. Example: extra "x=1" gives base & " AND x=1". IIf returns
            ' Object, hence the ToString.
            oPar.strDescr = oCleBoll.GetWhereHltmAcconti() & IIf(oCleBoll.strWhereDaTabellaACCONTI.Trim <> "", " AND " & oCleBoll.strWhereDaTabellaACCONTI, "").ToString()
            oPar.nTipologia = 2
            oPar.strTipo = NTSCStr(dsBoll.Tables("TESTA").Rows(0)("et_tipork"))
            oPar.nCodStab = oCleBoll.dtoGestStab.nCodStab
            ' When automatic storno of advances is on, its own condition is appended and bLiv2 is
            ' set for the zoom.
            If oCleBoll.bDS_StornoAutomAcc Then oPar.strDescr &= oCleBoll.DS_GetWhereHltmAcconti() : oPar.bLiv2 = True ' (solo se abilitata manutenzione acconti)
            ' The selection zoom runs only when advances are not settled automatically. Nothing
            ' returned means the zoom was cancelled (False). An empty table returns True without
            ' importing and without setting bAccontiVerificati.
            If Not oCleBoll.bEvadiAutomAcconti Then
                NTSZOOM.ZoomStrIn("ZOOMTESTMAG", DittaCorrente, oPar)
                If oPar.oParam Is Nothing Then
                    Return False
                ElseIf CType(oPar.oParam, DataTable).Rows.Count = 0 Then
                    Return True
                End If
            End If
            Cursor = Cursors.WaitCursor

            ' The verified flag is set before the import, so it stays True even if ImportaAcconti
            ' then fails. In automatic mode this flag is the only effect.
            oCleBoll.bAccontiVerificati = True
            If Not oCleBoll.bEvadiAutomAcconti Then
                If Not oCleBoll.ImportaAcconti(CType(oPar.oParam, DataTable)) Then Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        Finally
            ' The Finally block restores the cursor on every early Return as well.
            Cursor = Cursors.Default
        End Try
    End Function

#End Region

#Region "Controlli12"
    Public Overridable Function DecodificaTipoDocumento(ByVal strTipork As String) As String
        Try
            ' Each known document-type code maps to its translated caption. Any other code, and
            ' any exception, falls through to the empty string at the end.
            Select Case strTipork
                Case "A"
                    Return oApp.Tr(Me, 131950588791932387, "Fattura Immediata Emessa")
                Case "B"
                    Return oApp.Tr(Me, 231950588791932387, "D.D.T. Emesso")
                Case "C"
                    Return oApp.Tr(Me, 331950588791932387, "Corrispettivo Emesso")
                Case "E"
                    Return oApp.Tr(Me, 431950588791932387, "Nota di Addebito Emessa")
                Case "F"
                    Return oApp.Tr(Me, 531950588791932387, "Ricevuta Fiscale Emessa")
                Case "I"
                    Return oApp.Tr(Me, 631950588791932387, "Riemissione Ricevuta Fiscale")
                Case "J"
                    Return oApp.Tr(Me, 731950588791932387, "Nota di Accredito Ricevuta")
                Case "L"
                    Return oApp.Tr(Me, 831950588791932387, "Fattura Immediata Ricevuta")
                Case "M"
                    Return oApp.Tr(Me, 931950588791932387, "D.D.T. Ricevuto")
                Case "N"
                    Return oApp.Tr(Me, 111950588791932387, "Nota di Accredito Emessa")
                Case "S"
                    Return oApp.Tr(Me, 121950588791932387, "Fattura/Ricevuta Fiscale Emessa")
                Case "T"
                    Return oApp.Tr(Me, 181950588791932387, "Carico da Produzione")
                Case "W"
                    Return oApp.Tr(Me, 141950588791932387, "Nota di Prelievo")
                Case ")"
                    Return oApp.Tr(Me, 133161700059609654, "Nota di Arrivo")
                Case "Z"
                    Return oApp.Tr(Me, 151950588791932387, "Bolla di Movimentazione Interna")
                Case "K"
                    Return oApp.Tr(Me, 132435263123126663, "Fattura differita ricevuta")
            End Select
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        Return ""
    End Function
#End Region

#Region "Controlli13"
    Public Overridable Function AllowStampaEtichetteAutomatica() As Boolean
        Try
            If tlbStampaEtichetteFinaleAutomatica.Checked Then
                ' The saved label setting is read per document type (et_tipork). A value of 0,
                ' which is also the default when nothing is stored, means no launch parameters
                ' exist, so automatic label printing is refused.
                If Val(oMenu.GetSettingBus("BSMGETTE", "IMPOST_ETICHETTE", ".", "Imp_Etich_Salvate", "0", NTSCStr(oCleBoll.dttET.Rows(0).Item("et_tipork")), "0")) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 132767939879745760, "Attenzione" & vbCrLf & "E' stata selezionata la:" & vbCrLf & " . Stampa etichette finale automatica" & vbCrLf & "ma per il Tipo Documento/Operatore corrente non sono stati impostati i parametri di lancio nel programma della stampa delle etichette." & vbCrLf & "Stampa annullata."))
                    Return False
                End If
            End If
            AllowStampaEtichetteAutomatica = True
        Catch ex As Exception
            GestErr(ex, Me, "")
            ' Unlike the other checks, an exception here still returns True, so printing is
            ' allowed to go ahead.
            AllowStampaEtichetteAutomatica = True
        End Try
    End Function
#End Region

End Class
