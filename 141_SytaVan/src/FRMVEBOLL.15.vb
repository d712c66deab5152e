' Reads the option settings and module bit masks for DittaCorrente and shapes the form around
' them. LeggiDatiDitta first settles DittaCorrente: it is fixed to oApp.Ditta or picked through
' oMenu.CambioDitta when the form has no parent, and kept as given otherwise. It then hands that
' value to oCleBoll and calls InitExt. After that it hides or shows toolbar buttons and frames by
' testing single bits of the masks, and copies several flags into oCleBoll. The function closes
' the form and returns False when DittaCorrente ends up empty or InitExt fails, and returns True
' once setup completes; after an exception goes to GestErr it returns the Boolean default False.
Imports System.Object
Imports SytaVan.NTSStringBuilder
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports Microsoft.Win32
Imports SytaVan.CLE__LOGIN

Partial Public Class FRMVEBOLL

    Inherits FRM__CHIL

    Public Overridable Function LeggiDatiDitta() As Boolean
        ' These stay False unless CambioDitta changes them, so on every other path the check below
        ' hides tlbCambioDitta.
        Dim bCambioDittaVisible As Boolean = False
        Dim bCambioDittaEnable As Boolean = False
        ' Both start True and are handed to TabEmpty; afterwards only bAbilitaRiportaMet is
        ' tested, to decide whether fmProvvigioni is hidden.
        Dim bAbilitaRiportaMet As Boolean = True
        Dim bAbilitaLotto As Boolean = True

        Try
            ' A form without a parent settles DittaCorrente itself; one with a parent keeps the
            ' value already set and only rejects an empty one.
            If Me.Parent Is Nothing Then
                ' The setting defaults to "0", so the change is offered unless the option is on;
                ' when it is on, DittaCorrente is forced to oApp.Ditta and the button is disabled
                ' and hidden.
                If CBool(oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OPZIONI", ".", "DisabilitaCambioDitta", "0", " ", "0")) Then
                    tlbCambioDitta.Enabled = False
                    tlbCambioDitta.Visible = False
                    DittaCorrente = oApp.Ditta
                Else
                    DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BNVEBOLL", "", Moduli, ModuliExt, ModuliSup, ModuliSupExt, ModuliPtn, ModuliPtnExt, bCambioDittaVisible, bCambioDittaEnable)
                    If DittaCorrente = "" Then
                        Me.Close()
                        Return (False)
                    End If
                End If
            ElseIf DittaCorrente = "" Then
                Me.Close()
                Return (False)
            End If

            ' Uses Or, so tlbCambioDitta is shown only when CambioDitta set both flags to True.
            If bCambioDittaVisible = False Or bCambioDittaEnable = False Then
                tlbCambioDitta.Visible = False
            Else
                GctlSetVisEnab(tlbCambioDitta, True)
            End If
            ' strDittaCorrente is assigned before InitExt so that oCleBoll holds the chosen value
            ' when it initializes.
            oCleBoll.strDittaCorrente = DittaCorrente
            If oCleBoll.InitExt() = False Then
                Me.Close()
                Return (False)
            End If
            ' The print buttons go only when bit &H20 is set, the user is a CRM user, and the
            ' restriction setting is off (default "0"); AndAlso means IsCrmUser is called only
            ' when the bit is set.
            If ((oMenu.ModuliExtDittaDitt(DittaCorrente) And &H20) <> 0) AndAlso oMenu.IsCrmUser(DittaCorrente, False, "", "", "", "") AndAlso Not CBool(oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OPZIONI", ".", "Zoom_documenti_applica_restrizioni_CRM", "0", " ", "0")) Then
                tlbStampa.Enabled = False
                tlbStampaEtichette.Enabled = False
                tlbStampaVideo.Enabled = False
                tlbStampaPdf.Enabled = False
                tlbStampa.Visible = False
                tlbStampaEtichette.Visible = False
                tlbStampaVideo.Visible = False
                tlbStampaPdf.Visible = False
            End If

            ' xxo_lottox gets 9 as its third argument when bLottoNew is False and 50 otherwise.
            If oCleBoll.bLottoNew = False Then
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129670382216533204, "Lotto"), 9, True)
            Else
                xxo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129670382227480469, "Lotto"), 50, True)
            End If
            ' Val reads the setting text: "1" shows tlbRiapriDopoSalva, "-1" hides it and also
            ' unchecks and hides tlbSalvanuovo, and any other value, such as the default "0", only
            ' hides it.
            oCleBoll.bRiapriDocSuSalva = CLN__STD.NTSCInt(Val(oMenu.GetSettingBusDitt(DittaCorrente, "Bsveboll", "Opzioni", ".", "RiapriDocSuSalva", "0", " ", "0")))
            If oCleBoll.bRiapriDocSuSalva = 1 Then
                GctlSetVisEnab(tlbRiapriDopoSalva, True)
            Else
                tlbRiapriDopoSalva.Visible = False
                If oCleBoll.bRiapriDocSuSalva = -1 Then
                    tlbSalvanuovo.Checked = False
                    tlbSalvanuovo.Visible = False
                End If
            End If
            ' Each test below hides controls when a bit is clear; for example, with a mask of
            ' 65536, bit 2 ^ 16 is set and tlbIntegraRighe stays visible.
            If (oCleBoll.lModuliDittaDitt And 2 ^ 16) = 0 Then
                tlbIntegraRighe.Visible = False
            End If
            If (oCleBoll.lModuliSupDittaDitt And 32) = 0 Then
                tlbEmail.Visible = False
            End If
            If (oMenu.ModuliExtDittaDitt(DittaCorrente) And 2 ^ 22) <> 0 Then
                oCleBoll.bModGds = True
            End If
            ' The TCO controls are hidden only when bits 21 and 2 are both clear, so either bit
            ' set keeps them.
            If (oCleBoll.lModuliExtDittaDitt And 2 ^ 21) = 0 And (oCleBoll.lModuliExtDittaDitt And 2 ^ 2) = 0 Then
                tlbVisDettTCO.Visible = False
                tlbDettaglioTCO.Visible = False
                pnTCO.Visible = False
                fmTco.Visible = False
                edEt_codstag.Enabled = False
                edEt_annotco.Enabled = False
                tlbVisDispVariante.Visible = False
            End If
            If (oCleBoll.lModuliSupDittaDitt And 2 ^ 26) = 0 And (oCleBoll.lModuliExtDittaDitt And 2 ^ 0) = 0 Then
                tlbApriConfiguratore.Visible = False
            End If
            If (oCleBoll.lModuliSupDittaDitt And 2 ^ 25) = 0 Then
                fmContratti.Visible = False
                fmPromozioni.Visible = False
            End If
            If (oCleBoll.lModuliSupExtDittaDitt And 2 ^ 7) = 0 Then
                ckEt_tsnocomun.Visible = False
            End If
            ' Unlike the flags set only on True nearby, bModSupYDC is assigned in both cases, True
            ' exactly when bit 16 is set.
            oCleBoll.bModSupYDC = ((oMenu.ModuliSupDittaDitt(DittaCorrente) And 2 ^ 16) = 2 ^ 16)
            ' fmIcy starts hidden. The master and slave checks run independently, so both flags
            ' can end up True and either one shows the frame.
            fmIcy.Visible = False
            If ((oMenu.ModuliExtDittaDitt(DittaCorrente) And 2 ^ 29) <> 0) Then
                oCleBoll.bModIcy = True
                If oCleBoll.IsDittaMaster(DittaCorrente) Then
                    oCleBoll.bIsDittaMaster = True
                    fmIcy.Visible = True
                End If
                If oCleBoll.IsDittaSlave(DittaCorrente) Then
                    oCleBoll.bIsDittaSlave = True
                    fmIcy.Visible = True
                End If
            End If
            ' Mandati_CheckMandatiAgente always runs, but TabEmpty is called only when bMandati is
            ' False; otherwise fmProvvigioni keeps its current visibility.
            bMandati = oCleBoll.Mandati_IsMandati(DittaCorrente)
            Mandati_CheckMandatiAgente()
            If bMandati = False Then
                oCleBoll.TabEmpty(DittaCorrente, bAbilitaRiportaMet, bAbilitaLotto)
                If bAbilitaRiportaMet = True Then
                    fmProvvigioni.Visible = False
                End If
            End If
            ' GctlTipoDoc is emptied before GctlSetRoules runs, and the caption is updated with
            ' DittaCorrente as the last step before returning True.
            Me.GctlTipoDoc = ""
            GctlSetRoules()
            GestisciBarcodeIn()
            Me.Text = oMenu.SetCaptionDitt(DittaCorrente, Me.Text)

            Return (True)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
End Class
