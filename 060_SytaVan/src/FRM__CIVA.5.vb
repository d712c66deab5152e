' Defines the VAT code maintenance form, which pairs a grid of codes with the detail fields of the
' current row, and its setup, save, print and new-row actions. InitControls must run first: it
' builds the small code/caption tables that feed the combo boxes, then sets each field's caption,
' format, range or lookup table. Salva commits the current grid row through oCleCiva. Stampa calls
' Salva and goes on to print only if the save succeeds. The new-row button hands off to the grid.
' Each entry point reports exceptions through GestError instead of letting them propagate.
Imports System
Imports System.Data

Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTab

Imports System.Drawing
Imports System.Windows.Forms

Imports SytaVan.CLN__STD

Partial Public Class FRM__CIVA
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "

    ''' <summary>
    ''' Sets up the toolbar, the combo lookup tables and every field's parameters. It runs between
    ''' the paired InitControlsBeginEndInit calls, so control updates are wrapped in a begin/end
    ''' init block.
    ''' </summary>
    Public Overridable Sub InitControls()

        ' The closing call with True sits after the Try/Catch, so it still runs when a setup step
        ' throws and GestError handles the error.
        InitControlsBeginEndInit(Me, False)

        ' Each of these local tables gets a "cod" column holding the stored value and a "val"
        ' column holding the caption shown in the combo. The NTSSetParamCMB calls below bind them
        ' in that order.
        Dim TbTipiva As New DataTable
        Dim TbElenco As New DataTable
        Dim tbEspImp As New DataTable
        Dim tbAggPl As New DataTable
        Dim tbSiNo As New DataTable
        Dim tbTipAcq As New DataTable
        Dim tbTipEle As New DataTable
        Dim tbRevC As New DataTable

        Try
            'Icone Toolbar.
            Try
                ' Each glyph path is oApp.ChildImageDir plus a fixed file name. The empty Catch
                ' swallows any failure here, so a bad path does not stop the rest of the setup.
                Me.tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                Me.tlbDuplica.GlyphPath = oApp.ChildImageDir & "\duplica.gif"
                Me.tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                Me.tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                Me.tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                Me.tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                Me.tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                Me.tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                Me.tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                Me.tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                Me.tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try
            ' Tooltips are applied after the glyph assignments, once the toolbar items are
            ' configured.
            tlbMain.NTSSetToolTip()

            'PARAMETRI PER I CONTROLLI

            TbTipiva.Columns.Add("cod", GetType(Int16))
            ' Unlike the other tables, TbTipiva stores an Int16 code. The combo therefore writes
            ' numbers 1–4 and 6–8 (there is no 5). Codes 6 and 7 show only asterisks as their
            ' caption.
            TbTipiva.Columns.Add("val", GetType(String))
            TbTipiva.Rows.Add(New Object() {1, "Op. imponibili"})
            TbTipiva.Rows.Add(New Object() {2, "Op. esenti/non imponib."})
            TbTipiva.Rows.Add(New Object() {3, "Acq. art. 8 2° comma"})
            TbTipiva.Rows.Add(New Object() {4, "Fuori campo IVA"})
            TbTipiva.Rows.Add(New Object() {6, "********"})
            TbTipiva.Rows.Add(New Object() {7, "********"})
            TbTipiva.Rows.Add(New Object() {8, "Da ventilare"})
            ' AcceptChanges leaves every added row in the Unchanged state, so the lookup table
            ' carries no pending inserts. The same call closes each table below.
            TbTipiva.AcceptChanges()

            ' Two choices, "A" or "V", bound to tb_tipel.
            TbElenco.Columns.Add("cod", GetType(String))
            TbElenco.Columns.Add("val", GetType(String))
            TbElenco.Rows.Add(New Object() {"A", "Acquisti"})
            TbElenco.Rows.Add(New Object() {"V", "Vendite"})
            TbElenco.AcceptChanges()

            ' Choices bound to tb_tpaggpl; "N" is the "No" option.
            tbAggPl.Columns.Add("cod", GetType(String))
            tbAggPl.Columns.Add("val", GetType(String))
            tbAggPl.Rows.Add(New Object() {"N", "No"})
            tbAggPl.Rows.Add(New Object() {"I", "Acq. interno"})
            tbAggPl.Rows.Add(New Object() {"E", "Acq. estero"})
            tbAggPl.Rows.Add(New Object() {"V", "Vendite"})
            tbAggPl.AcceptChanges()

            ' Codes here are the strings "N" and "1" to "5", not numbers. The table is bound to
            ' tb_art73t.
            tbEspImp.Columns.Add("cod", GetType(String))
            tbEspImp.Columns.Add("val", GetType(String))
            tbEspImp.Rows.Add(New Object() {"N", "No"})
            tbEspImp.Rows.Add(New Object() {"1", "Acq./Vend. UE"})
            tbEspImp.Rows.Add(New Object() {"2", "Acq./Vend. no UE"})
            tbEspImp.Rows.Add(New Object() {"3", "Corr. viaggi misti UE/no UE"})
            tbEspImp.Rows.Add(New Object() {"4", "Corr. viaggi misti UE"})
            tbEspImp.Rows.Add(New Object() {"5", "Corr. viaggi misti no UE"})
            tbEspImp.AcceptChanges()

            ' Three-way choice "S"/"N"/"P" for tb_aliqdetr; a plain checkbox could only hold two
            ' values.
            tbSiNo.Columns.Add("cod", GetType(String))
            tbSiNo.Columns.Add("val", GetType(String))
            tbSiNo.Rows.Add(New Object() {"S", "Si"})
            tbSiNo.Rows.Add(New Object() {"N", "No"})
            tbSiNo.Rows.Add(New Object() {"P", "Parzialmente"})
            tbSiNo.AcceptChanges()

            ' The first code is a single space, captioned "see VAT type". This table is used only
            ' when oCleCiva.bSpesometro is true.
            tbTipEle.Columns.Add("cod", GetType(String))
            tbTipEle.Columns.Add("val", GetType(String))
            tbTipEle.Rows.Add(New Object() {" ", "Vedi tipo Iva"})
            tbTipEle.Rows.Add(New Object() {"1", "Operazioni imponibili"})
            tbTipEle.Rows.Add(New Object() {"2", "Operazioni non imponibili"})
            tbTipEle.Rows.Add(New Object() {"3", "Operazioni esenti"})
            tbTipEle.Rows.Add(New Object() {"4", "Operazioni imponibili con Iva non esposta in fattura"})
            tbTipEle.Rows.Add(New Object() {"5", "Imponibile con Iva a margine"})
            tbTipEle.Rows.Add(New Object() {"6", "Escluso da Elenchi Iva"})
            tbTipEle.AcceptChanges()

            ' A single space again means "not defined". The table is bound to tb_rilanacq.
            tbTipAcq.Columns.Add("cod", GetType(String))
            tbTipAcq.Columns.Add("val", GetType(String))
            tbTipAcq.Rows.Add(New Object() {" ", "(Non definito)"})
            tbTipAcq.Rows.Add(New Object() {"M", "Merci"})
            tbTipAcq.Rows.Add(New Object() {"S", "Servizi"})
            tbTipAcq.Rows.Add(New Object() {"A", "Noleggio/Leasing Autovettura"})
            tbTipAcq.Rows.Add(New Object() {"B", "Noleggio/Leasing Caravan"})
            tbTipAcq.Rows.Add(New Object() {"C", "Noleggio/Leasing Altri veicoli"})
            tbTipAcq.Rows.Add(New Object() {"D", "Noleggio/Leasing Unità da diporto"})
            tbTipAcq.Rows.Add(New Object() {"E", "Noleggio/Leasing Aeromobili"})
            tbTipAcq.AcceptChanges()

            ' Rows appear in the combo in insertion order, which is not alphabetical (Q comes
            ' before P). The table is bound to tb_revcharge.
            tbRevC.Columns.Add("cod", GetType(String))
            tbRevC.Columns.Add("val", GetType(String))
            tbRevC.Rows.Add(New Object() {"N", "No"})
            tbRevC.Rows.Add(New Object() {"A", "Acq. da non resid. Rapp.fisc."})
            tbRevC.Rows.Add(New Object() {"D", "Quote gas"})
            tbRevC.Rows.Add(New Object() {"E", "Certificati gas e energia"})
            tbRevC.Rows.Add(New Object() {"G", "Gas e energia da rivendita"})
            tbRevC.Rows.Add(New Object() {"F", "Fabbricati compravendita"})
            tbRevC.Rows.Add(New Object() {"H", "Hi-tech telefonia"})
            tbRevC.Rows.Add(New Object() {"I", "Hi-tech computer"})
            tbRevC.Rows.Add(New Object() {"M", "Manutenzione edifici"})
            tbRevC.Rows.Add(New Object() {"O", "Oro da investimento"})
            tbRevC.Rows.Add(New Object() {"Q", "Oro industriale"})
            tbRevC.Rows.Add(New Object() {"P", "Pallet"})
            tbRevC.Rows.Add(New Object() {"R", "Rottami ferrosi"})
            tbRevC.Rows.Add(New Object() {"S", "Subappalto"})
            tbRevC.Rows.Add(New Object() {"T", "Supermercati"})
            tbRevC.Rows.Add(New Object() {"V", "Prod. lapidei"})
            tbRevC.AcceptChanges()

            ' Each field's caption comes from oApp.Tr, called with a numeric id and a default
            ' text.
            grvCiva.NTSSetParam(oMenu, oApp.Tr(Me, 128230023372468841, "Griglia Codici IVA"))
            ' The NUMTabe and STRTabe variants take a table number. The same value, 110, is reused
            ' by every field that points at another VAT code (162, 167, 169, 172, 175).
            tb_codciva.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230023372625014, "Cod. IVA"), 110)
            tb_desciva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023372781187, "Descr. IVA"), 20, False)
            tb_tipiva.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128230023372937360, "Tipo IVA"), TbTipiva, "val", "cod")
            ' The percentage fields share the discount format, a width of 6 and the range 0 to
            ' 100.
            tb_aliq.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230023373093533, "Aliquota"), oApp.FormatSconti, 6, 0, 100)
            tb_inded.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230023373249706, "% Inded."), oApp.FormatSconti, 6, 0, 100)
            tb_aliqmono.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230023373405879, "Aliq. monofase"), oApp.FormatSconti, 6, 0, 100)
            tb_tipel.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128230023373562052, "Tipo elenco"), TbElenco, "val", "cod")
            tb_codtpel.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230023373718225, "N° elenco"), 256)
            ' Each xx_ field sits next to a code field and is set up as a plain string.
            xx_codtpel.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023373874398, "Descr. elenco"), 20)
            tb_tipacq.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128230023374030571, "Tipo oper. IVA"), 269, False)
            xx_tipacq.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023374186744, "Descr. tipo oper. IVA"), 30)
            ' A wide signed amount: currency format, width 20, range ±9999999999999.
            tb_monofissa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230023374342917, "Monofase fissa"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            tb_desest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023374499090, "Descr. estesa"), 255, True)
            tb_percomp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128230023374655263, "% Compens."), oApp.FormatSconti, 6, 0, 100)
            ' Each CHK field stores "S" when checked and "N" when unchecked.
            tb_vp11.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230023374811436, "VP1/1"), "S", "N")
            tb_vp12.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230023374967609, "VP1/2"), "S", "N")
            tb_vp21.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230023375123782, "VP2/1"), "S", "N")
            tb_vp22.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230023375279955, "VP2/2"), "S", "N")
            tb_volaff.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230023375436128, "Incr. volume affari"), "S", "N")
            tb_espror.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230023375592301, "Esenti pro-rata"), "S", "N")
            tb_mvcodiva.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230023375748474, "Cod. IVA per saldo aliquota"), 110)
            xx_mvcodiva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023375904647, "Descr. IVA per saldo aliquota"), 20)
            tb_tpaggpl.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128230023376060820, "Tipo agg. plafond"), tbAggPl, "val", "cod")
            tb_art73t.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128230023376216993, "Tipo gest. art. 74ter"), tbEspImp, "val", "cod")
            tb_aliqdetr.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128230023376373166, "Aliq. detraibile"), tbSiNo, "val", "cod")
            tb_codindetr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230023376529339, "Cod. IVA indetraibile corrisp."), 110)
            xx_codindetr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023376685512, "Descr. IVA indetraibile corrisp."), 20)
            tb_coddetr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230023376841685, "Cod. IVA detraibile corrispondente"), 110)
            xx_coddetr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023376997858, "Descr. IVA detraibile corrispondente"), 20)
            tb_aliqagr.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230023377154031, "Aliq. agricola"), "S", "N")
            tb_codagr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230023377310204, "Cod. IVA agricola corrisp."), 110)
            xx_codagr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023377466377, "Descr. IVA agricola corrisp."), 20)
            tb_art838.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230023377622550, "Art. 8/38quat/72/34 u.c."), "S", "N")
            tb_codteor.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230023377778723, "Cod. IVA calcolo teorico"), 110)
            xx_codteor.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023377934896, "Descr. IVA calcolo teorico"), 20)
            tb_passint.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230023378091069, "Ammontare passaggi interni"), "S", "N")
            tb_rilanven.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023378247242, "Cod. rilancio IVA vendite"), 4, True)
            tb_rilanacq.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129467512951049618, "Tipo operazione"), tbTipAcq, "val", "cod")
            tb_estrdat1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023378559588, "Sigla per estraz. dati (1)"), 4, True)
            ' With bSpesometro set, tb_estrdat2 becomes a combo over tbTipEle. Otherwise it is a
            ' free 4-character string and also gets its Caption set explicitly.
            If oCleCiva.bSpesometro Then
                tb_estrdat2.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128230023378715761, "Elenchi Iva"), tbTipEle, "val", "cod")
            Else
                tb_estrdat2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130985335788392789, "Sigla per estrazione dati (2)"), 4, True)
                tb_estrdat2.Caption = oApp.Tr(Me, 130985336158421526, "Sigla per estrazione dati (2)")
            End If
            tb_codcivaal.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023378871934, "Cod. alfanumerico"), 4, True)
            tb_revcharge.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129774897580588000, "Reverse charge acquisti Italia"), tbRevC, "val", "cod")
            ' The department number uses format "0" with up to 3 digits, so the accepted range is
            ' 0 to 999.
            tb_reparto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128788388068404299, "Reparto Scontrino"), "0", 3, 0, 999)

            ' The code field is given an empty zoom name. The two fields below get named zooms.
            tb_codciva.NTSSetParamZoom("")

            tb_codtpel.NTSSetParamZoom("ZOOMTABSMEL")
            tb_reparto.NTSSetParamZoom("ZOOMTABREAR")

            ' Only the code and the description are marked as required.
            tb_codciva.NTSSetRichiesto()
            tb_desciva.NTSSetRichiesto()

            ' Both description fields are display-only.
            xx_mvcodiva.Enabled = False
            xx_codagr.Enabled = False

            ' The script hook runs after all the standard setup, inside the Try, so any script
            ' error also goes to GestError.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

#End Region

    ''' <summary>
    ''' Returns True when the row was saved, restored or needed no save. It returns False when
    ''' validation, the save or the user's choice stops it.
    ''' </summary>
    Public Overridable Function Salva() As Boolean

        Try

            ' Runs before NTSSalvaRigaCorrente decides what to do with the current row.
            ValidaLastControl()

            ' The grid decides the outcome from dcCiva and oCleCiva.RecordIsChanged. The result
            ' selects one of the four cases below.
            Select Case grvCiva.NTSSalvaRigaCorrente(dcCiva, oCleCiva.RecordIsChanged, False)
                Case NTSTipoSave.nts_Record
                    ' In the save case, GctlControllaOutNotEqual must pass before
                    ' oCleCiva.Salva(False) is tried. A failure of either returns False.
                    If GctlControllaOutNotEqual() = False Then
                        Return (False)
                    End If
                    If oCleCiva.Salva(False) = False Then Return (False)
                ' Restore reuses the toolbar handler with Nothing arguments, then falls through to
                ' Return True.
                Case NTSTipoSave.nts_Ripristina
                    tlbRipristina_ItemClick(Nothing, Nothing)
                ' nts_Altro does nothing and ends in Return True.
                Case NTSTipoSave.nts_Altro
                ' nts_NoSave is the only case in the Select that returns False directly.
                Case NTSTipoSave.nts_NoSave
                    Return (False)
            End Select

            Return (True)

        Catch ex As Exception

            ' After GestError the function reaches End Function without a Return. A VB Boolean
            ' function then yields its default value, False.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

    ''' <summary>
    ''' Prints the VAT code list. nDestin is passed straight to ReportPEInit.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        '*************************************************************************
        'nDestin: Destinazione (0 Video, 1 Stampante)
        '*************************************************************************
        Dim frmDizCiv2 As FRM__SRPT = Nothing
        Dim clePar00 As CLE__CLDP
        Dim retStampaMen As Object
        Dim Posizione As Integer
        Dim nReturnPr As Integer
        Dim FileName As String = ""
        Dim sTit As String = ""
        nReturnPr = 0
        Try

            ' Printing goes on only if the current row is saved first.
            If Salva() = False Then Return

            ' The report file depends on whether tb_aliqmono is visible. If it is visible,
            ' BS--CIV1.RPT is used with no parameter dialog.
            If tb_aliqmono.Visible = False Then

                '*** Finestra Parametri di Stampa ***
                frmDizCiv2 = _
                    DirectCast(NTSNewFormModal("FRM__SRPT"), FRM__SRPT)
                clePar00 = New CLE__CLDP
                ' The modal dialog fills clePar00. bPar1 true cancels the print. dPar1 = 1 selects
                ' BS--CIV2.RPT; any other value selects BS--CIVA.RPT.
                frmDizCiv2.Init(oMenu, clePar00, DittaCorrente, Nothing)
                frmDizCiv2.ShowDialog()
                If clePar00.bPar1 Then Return

                If clePar00.dPar1 = 1 Then
                    FileName = "BS--CIV2.RPT"
                Else
                    FileName = "BS--CIVA.RPT"
                End If
                sTit = "Codici IVA"
            Else
                FileName = "BS--CIV1.RPT"
                sTit = "Codici IVA (elenchi I/E RSM)"
            End If

            ' A Nothing result ends the method quietly. Otherwise the result is treated as a
            ' two-dimensional array.
            retStampaMen = oMenu.ReportPEInit(oApp.Ditta, Me, "BS--CIVA", "Reports1", _
                                              " ", 0, nDestin, FileName, False, sTit, False)

            If retStampaMen Is Nothing Then Return

            ' The loop starts at index 1 of the second dimension, so entry 0 is never processed.
            ' With an upper bound of 2, entries 1 and 2 are used. For each entry, row 0 supplies
            ' the id passed to both calls, and row 2 supplies the text that CrpeResolveFormula
            ' turns into the selection formula.
            For Posizione = 1 To UBound(CType(retStampaMen, Array), 2)

                'Selezione formule
                nReturnPr = _
                    oMenu.PESetSelectionFormula(NTSCInt(CType(retStampaMen, Array).GetValue(0, Posizione)), CrpeResolveFormula(Me, CStr(CType(retStampaMen, Array).GetValue(2, Posizione)), ""))

                'Esecuzione della stampa
                nReturnPr = _
                    oMenu.ReportPEVai(NTSCInt(CType(retStampaMen, Array).GetValue(0, Posizione)))
            Next

        Catch ex As Exception

            ' Print errors are reported and not rethrown. The Finally block still runs afterwards.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            ' Finally runs on every path, including the early Returns after the dialog. frmDizCiv2
            ' stays Nothing on the BS--CIV1 path, which is why it is checked before Dispose.
            If Not frmDizCiv2 Is Nothing Then
                frmDizCiv2.Dispose()
            End If
            frmDizCiv2 = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Adds a new row by calling grvCiva.NTSNuovo with an empty string.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick

        Try

            ' Any exception from the grid is reported through GestError below and is not rethrown.
            grvCiva.NTSNuovo("")

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

End Class
