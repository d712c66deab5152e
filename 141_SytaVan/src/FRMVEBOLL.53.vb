' Supports a document-entry form by handling invoice reopening, MES column locking, grid column
' hiding, restoring document keys and the side "wing" panel. Most methods read shared state:
' header row 0 of oCleBoll.dttET or dsBoll "TESTA", and the current grid row from
' grvRighe.NTSGetCurrentDataRow. The wing methods talk to a child program hosted in pnChildWing by
' sending string commands through ChiediAChild on its first control. IstanziaWing and AggiornaWing
' call each other, and the Carica* methods push data to the wing before the Visualizza* methods
' switch its view. Every method passes exceptions to GestErr and does not rethrow them.
Imports System.Math
Imports System.Reflection
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__LOGIN
Imports SytaVan.CLS__CPTM
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports SytaVan.NTSConstants
Imports SytaVan.CLN_COSTANTI
Imports SytaVan.CLE__LEGENDA
Imports SytaVan.CLS__XML
Imports SytaVan.CLE__USERSTATISTICS
Imports SytaVan.CLE__PREZZOUNMIS

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL
    ''' <summary>
    ''' Created on first use by IstanziaWing and Nothing until then; once the wing child is hosted
    ''' in it, the wing methods cast its Controls(0) to FRM__CHIL, so they all check for Nothing and
    ''' Controls.Count &gt; 0 before sending.
    ''' </summary>
    Public pnChildWing As NTSPanel

    ''' <summary>
    ''' Runs after a save and offers to open the linked deferred invoice. The header must be flagged
    ''' as invoiced, be of type B or M, and the company option RisalvaDDTApriFattura must be
    ''' non-zero.
    ''' </summary>
    Public Overridable Sub RiapriFattDopoDDTSalvato() 'Hnd_VEBOLL
        Try

            ' Only the table's existence is checked here; the header values all come from its
            ' first row.
            If oCleBoll.dttET Is Nothing Then Exit Sub

            Dim oRow As DataRow = oCleBoll.dttET.Rows(0)
            Dim strFlFatt As String = NTSCStr(oRow("et_flfatt"))
            ' The type is upper-cased so "b" and "B" match, but et_flfatt must be exactly "S".
            Dim strTiporkET As String = NTSCStr(oRow("et_tipork")).ToUpper
            If strFlFatt = "S" AndAlso (strTiporkET = "B" Or
                strTiporkET = "M") Then 'Bolla
                'Apertura fattura se flag PAR RisalvaDDTApriFattura=1
                Dim bRisalvaDDTApriFattura As Boolean = (Val(oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OPZIONI", ".", "RisalvaDDTApriFattura", "0", "", "0")) <> 0)
                If bRisalvaDDTApriFattura Then
                    ' The invoice number is shown as number/series only when the series is not
                    ' blank, e.g. numfat 15 with alffat "A" gives "15/A". The dialog defaults to
                    ' No, so only an explicit Yes opens the invoice.
                    If oApp.MsgBoxInfoRedYesNo_DefNo(oApp.Tr(Me, 129368947840644531,
                                                                 "Attenzione!" & vbCrLf &
                                                                 "Il documento salvato è collegato alla Fattura differita n° |" &
                                                                 IIf(oRow("et_alffat").ToString.Trim = "",
                                                                    CStr(oRow("et_numfat").ToString),
                                                                    CStr(oRow("et_numfat").ToString & "/" & oRow("et_alffat").ToString.Trim)).ToString &
                                                                 "| del |" &
                                                                 NTSCDate(oRow("et_datfat")).ToShortDateString &
                                                                 "|." & vbCrLf &
                                                                 "Aprire il programma per rielaborarla e mantenerla allineata al D.D.T.?")) = Windows.Forms.DialogResult.Yes Then
                        ' The parameter string is "APRI;type;year;series;number;", the same layout
                        ' ReimpostaDatiChiaveDocumentoSeAZero splits on ';' and reads at indexes 1
                        ' to 4.
                        Dim oCallParamsFatt As New CLE__CLDP
                        oCallParamsFatt.strParam = "APRI" & ";" & NTSCStr(oRow("et_tiporkfat")) & ";" &
                                                  NTSCStr(oRow("et_annfat")) & ";" &
                                                  NTSCStr(oRow("et_alffat")) & ";" &
                                                  NTSCStr(oRow("et_numfat")) & ";"
                        oMenu.RunChild("SytaVan",
                                        "FRMVEFDIN",
                                        "",
                                       DittaCorrente,
                                        "",
                                       "BNVEFDIN",
                                        oCallParamsFatt,
                                       "", False, True)
                    End If
                End If
            End If
        Catch ex As Exception
            ' The exception goes to GestErr and is not rethrown, so the caller carries on after a
            ' failed prompt.
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Sets which row columns the user may edit, based on the MES state. The insert-permission step
    ''' runs before the current-row check, so the lock is applied even when no row is selected.
    ''' </summary>
    Public Overridable Sub EnableOrDisableMesColumns() 'hnd_VEBOLL
        Try

            If (oCleBoll.dttET Is Nothing) OrElse (oCleBoll.dttET.Rows.Count = 0) Then Exit Sub
            Dim dr As DataRow = grvRighe.NTSGetCurrentDataRow()

            'verifica lock bolla da emissione mes
            If oCleBoll.CheckIsDocumentLockedFromMes Then
                ' A document locked by the MES blocks new rows; when the lock is gone, insertion
                ' is switched back on only if it was off.
                grvRighe.NTSAllowInsert = False
            Else
                If grvRighe.NTSAllowInsert = False Then
                    grvRighe.NTSAllowInsert = True
                End If
            End If

            ' Everything below needs a current row; without one, column states are left as they
            ' were.
            If dr Is Nothing Then Exit Sub

            'tipo documento da blocco 
            Dim strTipoRKET As String = oCleBoll.dttET.Rows(0)("et_tipork").ToString

            'articolo non gestito MES
            If Not DirectCast(oCleBoll.oCleSbDocu, CLESBDOCU).IsArtGesMes(oCleBoll.strDittaCorrente, NTSCStr(dr("ec_codart")), Nothing) Then
                ' An article the MES does not manage gets full editing, whatever the document
                ' type.
                AbilDisColMES(True)
                Exit Sub
            End If

            'bolla di carico di MES
            If strTipoRKET = NTSTipoRk.Tipi.Car_Prod__T AndAlso (oCleBoll.bModMES OrElse oCleBoll.bModMES_WMS) Then
                ' CheckCarDaMES sets bCarProdDaMES for this row, so it must run before that flag
                ' is read on the next line.
                oCleBoll.CheckCarDaMES(dr)
                AbilDisColMES(Not oCleBoll.bCarProdDaMES)

            ElseIf (strTipoRKET = NTSTipoRk.Tipi.Nota_Prel__W OrElse    'notaprelievo MES
                strTipoRKET = NTSTipoRk.Tipi.Nota_Arr__ParentesiChiusa OrElse      'notarrivo MES
                strTipoRKET = NTSTipoRk.Tipi.Bolla_Mov_Int__Z) AndAlso oCleBoll.bModMES_WMS Then 'trasf interna

                ' Only blank or "SC" statuses count as not yet processed. Any other value, e.g.
                ' "CO", locks the columns.
                If NTSCStr(dr("ec_statusmes")).Trim <> "" AndAlso NTSCStr(dr("ec_statusmes")).Trim <> "SC" Then
                    'se lo status è vuoto oppure scheduled allora la riga buona 
                    'usciamo altrimenti riga già elaborata 
                    AbilDisColMES(False)

                ElseIf NTSCStr(dr("ec_statusmes")).Trim = "SC" Then
                    ' The full re-enable must come first; the three fields below are then locked
                    ' again for scheduled rows, and the reverse order would leave them editable.
                    AbilDisColMES(True)
                    Me.ec_magaz.Enabled = False
                    Me.ec_causale.Enabled = False
                    Me.ec_causale2.Enabled = False
                Else
                    AbilDisColMES(True)
                End If

            ElseIf oCleBoll.bModMES_WMS AndAlso dr IsNot Nothing AndAlso NTSCInt(dr("ec_npriga")) <> 0 AndAlso DirectCast(oCleBoll.oCleSbDocu, CLESBLINK).IsArtConsumedMes(oCleBoll.strDittaCorrente, NTSCStr(dr("ec_codart")), Nothing) Then
                ' A row already linked to another line (non-zero ec_npriga) whose article the MES
                ' consumes is locked.
                AbilDisColMES(False)
            Else
                ' Any other combination of document type and MES mode leaves the columns editable.
                AbilDisColMES(True)
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' False disables two groups of columns, one for each MES flag that is set; when both are set,
    ''' both groups apply and ec_ump and ec_unmis are disabled twice. True hands the same columns
    ''' back to GctlSetVisEnab with no flag check, so re-enabling happens regardless of mode.
    ''' </summary>
    Public Overridable Sub AbilDisColMES(bAbilita As Boolean) 'hnd_VEBOLL
        Try
            Dim dr As DataRow = grvRighe.NTSGetCurrentDataRow()

            If bAbilita = False Then ' disabilita le colonne
                If oCleBoll.bModMES Then
                    Me.ec_quant.Enabled = False
                    Me.ec_unmis.Enabled = False
                    Me.ec_colli.Enabled = False
                    Me.ec_ump.Enabled = False
                    Me.ec_codart.Enabled = False
                    Me.ec_fase.Enabled = False
                End If

                If oCleBoll.bModMES_WMS Then
                    Me.ec_commeca.Enabled = False
                    Me.ec_magaz.Enabled = False
                    Me.xxo_lottox.Enabled = False
                    Me.ec_sublottof.Enabled = False
                    Me.ec_lottof.Enabled = False
                    Me.ec_ump.Enabled = False
                    Me.ec_unmis.Enabled = False
                    Me.ec_causale.Enabled = False
                    Me.ec_causale2.Enabled = False
                End If

            Else  'abilita le colonne
                MyBase.GctlSetVisEnab(ec_quant, False)
                MyBase.GctlSetVisEnab(ec_fase, False)
                MyBase.GctlSetVisEnab(ec_unmis, False)
                MyBase.GctlSetVisEnab(ec_colli, False)
                MyBase.GctlSetVisEnab(ec_codart, False)
                MyBase.GctlSetVisEnab(ec_commeca, False)
                MyBase.GctlSetVisEnab(ec_magaz, False)
                MyBase.GctlSetVisEnab(xxo_lottox, False)
                MyBase.GctlSetVisEnab(ec_sublottof, False)
                MyBase.GctlSetVisEnab(ec_lottof, False)
                MyBase.GctlSetVisEnab(ec_ump, False)
                MyBase.GctlSetVisEnab(ec_unmis, False)
                MyBase.GctlSetVisEnab(ec_causale, False)
                MyBase.GctlSetVisEnab(ec_causale2, False)

            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Hides grid columns missing from the configuration returned for this assembly, form and
    ''' document type. The names are joined into one string, e.g. "ec_codart, ec_quant, ", and each
    ''' visible column stays only if its name appears in it. The match uses Contains, so it is a
    ''' substring test. An empty or missing result leaves every column as it was. Columns that are
    ''' already hidden are never shown.
    ''' </summary>
    Public Overridable Sub NascondiColonneNonConfigurate() 'Hnd_VEBOLL
        Dim dt As New DataTable
        Dim strColumn As String = ""

        Try

            If oCleBoll.bNascondiColonneNonConfigurate = True Then

                dt = oCleBoll.NascondiColonneNonConfigurate(Me.GetType.Assembly.GetName.Name, MyBase.Name, cbTipoDoc.SelectedValue)

                If dt Is Nothing OrElse dt.Rows.Count = 0 Then
                    Exit Sub
                End If

                'creo la stringa delle colonne visibili
                For Each dr As DataRow In dt.Rows
                    With dr
                        strColumn = strColumn & NTSCStr(.Item("ui_gridcol")) & ", "
                    End With
                Next

                'mostro le colonne della stringa
                'nascondo le colonne che non sono mostrate 
                If grvRighe IsNot Nothing Then
                    For Each oGrvColumn As NTSGridColumn In grvRighe.Columns
                        If oGrvColumn.Visible AndAlso Not strColumn.Contains(oGrvColumn.Name) Then
                            oGrvColumn.Visible = False
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Restores the document key from "APRI" call parameters when the form shows a zero number,
    ''' e.g. "APRI;U;&lt;year&gt;;A;15;" selects type T, series A and number 15. DoEvents first lets
    ''' pending window messages run, so edNumDoc is read after they have run.
    ''' </summary>
    Public Overridable Sub ReimpostaDatiChiaveDocumentoSeAZero() 'Hnd_VEBOLL
        Try
            Application.DoEvents()
            If tsBoll.Visible Then
                If NTSCInt(edNumDoc.Text) = 0 Then
                    If dsBoll IsNot Nothing AndAlso
                       dsBoll.Tables("TESTA") IsNot Nothing AndAlso
                       dsBoll.Tables("TESTA").Rows.Count > 0 Then
                        'reimposta dati chiave documento da BNVEFDIN MODIFICAVE se valorizzati
                        If oCallParams IsNot Nothing AndAlso oCallParams.strParam.Trim <> "" AndAlso
                            oCallParams.strParam.ToUpper.StartsWith("APRI") Then
                            ' Indexes 1 to 4 are type, year, series and number, in the order
                            ' RiapriFattDopoDDTSalvato builds them; type "U" is always mapped to
                            ' "T".
                            Dim aParams() As String = oCallParams.strParam.Split(";"c)
                            ' The fields are set only when the combo's data source contains that
                            ' type code; otherwise all four edits keep their values.
                            If cbTipoDoc.DataSource.Select("cod = '" + IIf(aParams(1) = "U", "T", aParams(1)).ToString + "'").Length > 0 Then 'aggiunto If perche per causali non ammesse non trova il tipo e va in errore
                                cbTipoDoc.SelectedValue = IIf(aParams(1) = "U", "T", aParams(1)).ToString
                                edAnnoDoc.Text = NTSCInt(aParams(2)).ToString
                                edSerieDoc.Text = aParams(3)
                                edNumDoc.Text = NTSCInt(aParams(4)).ToString
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a one-row table of price-lookup inputs from the header edits and the current grid
    ''' row. The *_orig columns start equal to their current counterparts, and consideraprezziunmis
    ''' and applicadata are fixed at -1. Without a current row, the row lookup throws, GestErr
    ''' reports it and the function returns Nothing, so callers must allow for that.
    ''' </summary>
    Public Overridable Function CaricaDataTableGAPS() As DataTable
        Dim dtbGetArtPriSC As New DataTable
        Try
            With dtbGetArtPriSC.Columns
                .Add("conto", GetType(Integer))
                .Add("articolo", GetType(String))
                .Add("articolo_orig", GetType(String))
                .Add("data", GetType(String))
                .Add("fase", GetType(Integer))
                .Add("fase_orig", GetType(Integer))
                .Add("valuta", GetType(Integer))
                .Add("valuta_orig", GetType(Integer))
                .Add("listino", GetType(Integer))
                .Add("destdiv", GetType(Integer))
                .Add("quant", GetType(Decimal))
                .Add("umprz", GetType(String))
                .Add("unmis", GetType(String))
                .Add("ump", GetType(String))
                .Add("consideraprezziunmis", GetType(Integer))
                .Add("applicadata", GetType(Integer))
            End With
            ' The second AcceptChanges leaves the added row in the Unchanged state before the
            ' table is returned.
            dtbGetArtPriSC.AcceptChanges()
            dtbGetArtPriSC.Rows.Add(dtbGetArtPriSC.NewRow)
            With dtbGetArtPriSC.Rows(dtbGetArtPriSC.Rows.Count - 1)
                .Item("conto") = (NTSCInt(edEt_conto.Text))
                .Item("articolo") = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart"))
                .Item("articolo_orig") = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart"))
                ' The date is stored as the edit's raw text, not converted, because the column is
                ' typed String.
                .Item("data") = edet_datdoc.Text
                .Item("fase") = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_fase"))
                .Item("fase_orig") = NTSCInt(grvRighe.NTSGetCurrentDataRow()("ec_fase"))
                .Item("valuta") = NTSCInt(edEt_valuta.Text)
                .Item("valuta_orig") = NTSCInt(edEt_valuta.Text)
                .Item("listino") = NTSCInt(edEt_listino.Text)
                .Item("destdiv") = NTSCInt(edEt_coddest.Text)
                .Item("quant") = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quant"))
                .Item("umprz") = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_umprz"))
                .Item("unmis") = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_unmis"))
                .Item("ump") = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_ump"))
                .Item("consideraprezziunmis") = -1
                .Item("applicadata") = -1
            End With
            dtbGetArtPriSC.AcceptChanges()
            Return dtbGetArtPriSC
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' The base configuration runs first, so the price unit-of-measure rule below overrides
    ''' whatever state the base gave ec_umprz.
    ''' </summary>
    Public Overrides Sub GctlSetConfigGrid_P(ByRef grvIn As NTSGridView, bSoloOrdinamentoColonne As Boolean) 'Hnd_VEBOLL
        Try
            MyBase.GctlSetConfigGrid_P(grvIn, bSoloOrdinamentoColonne)
            ' CBool reads the setting text, so "0", the default, keeps ec_umprz disabled and "1"
            ' enables it.
            If CBool(oMenu.GetSettingBus("OPZIONI", ".", ".", "AbilitaPrezzoUM", "0", "".PadLeft(1), "0")) Then
                MyBase.GctlSetEnable(ec_umprz)
            Else
                ec_umprz.Enabled = False
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the code-to-label list for the ec_statusmes combo, which displays "val" and stores
    ''' "cod". Only the "WI" label depends on the document type: "Shipped" for pick notes, "In
    ''' process" otherwise.
    ''' </summary>
    Public Overridable Sub UpdateStatusMESDescription(strTipo As String) ' hnd_VEBOLL
        Try
            Dim dtStatusMes As New DataTable
            dtStatusMes.Columns.Add("cod", GetType(String))
            dtStatusMes.Columns.Add("val", GetType(String))

            ' The not-sent code is a single space; EnableOrDisableMesColumns trims status values,
            ' so this code compares as blank there.
            dtStatusMes.Rows.Add(New Object() {" ", "Non inviato"})
            dtStatusMes.Rows.Add(New Object() {"SC", "Scheduled"})

            If strTipo = NTSTipoRk.Tipi.Nota_Prel__W Then
                dtStatusMes.Rows.Add(New Object() {"WI", "Shipped"})
            Else
                dtStatusMes.Rows.Add(New Object() {"WI", "In process"})
            End If

            dtStatusMes.Rows.Add(New Object() {"CO", "Completed"})
            dtStatusMes.Rows.Add(New Object() {"IM", "Imported"})
            dtStatusMes.AcceptChanges()
            ec_statusmes.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129058476327256891, "Status riscontro"), dtStatusMes, "val", "cod")
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' With bNoWing set, it returns True at once. Otherwise the return value is never assigned, so
    ''' it is False, the Boolean default. The first call creates the panel, runs the wing child into
    ''' it and sizes it. Later calls send CHIUDI_PROGR_WING to the hosted child and run the wing
    ''' again in the same panel.
    ''' </summary>
    Public Overridable Function IstanziaWing() As Boolean 'hnd_VEBOLL
        Try
            Dim bRitorno As Boolean
            If bNoWing Then
                bRitorno = True
                Return bRitorno
            End If

            If pnChildWing Is Nothing Then
                pnChildWing = New NTSPanel
                pnChildWing.Name = "pnChildWing"
                pnChildWing.Dock = DockStyle.Fill

                ' After this call the panel may still be empty, so the size read below checks
                ' Controls.Count first.
                oMenu.RunChild("SytaVan", "FRM__WING", "", DittaCorrente, "", "BN__WING", Nothing, "BNVEBOLL", False, True, 0, pnChildWing)
                If pnChildWing.Controls.Count > 0 Then
                    ' The width is read by reflection only when the child exposes a field named
                    ' nStatoInizialeSize; otherwise the panel keeps its default width.
                    Dim oFldSize As FieldInfo = pnChildWing.Controls(0).GetType().GetField("nStatoInizialeSize")
                    If oFldSize IsNot Nothing Then
                        pnChildWing.Width = NTSCInt(oFldSize.GetValue(pnChildWing.Controls(0)))
                    End If
                End If
                ' pnWing takes the child's width. The wing methods compare that width with
                ' NTSCDpi(30) to decide whether the wing is wide enough to use.
                pnWing.Width = pnChildWing.Width
                pnWingTop.Controls.Add(pnChildWing)
                ' AggiornaWing may call IstanziaWing again if the panel is still empty. That call
                ' takes the Else branch because pnChildWing is now set, so the mutual calls stop
                ' after one round.
                AggiornaWing()
            Else
                If pnChildWing.Controls.Count > 0 Then
                    DirectCast(pnChildWing.Controls(0), FRM__CHIL).ChiediAChild("CHIUDI_PROGR_WING", DittaCorrente)
                End If
                oMenu.RunChild("SytaVan", "FRM__WING", "", DittaCorrente, "", "BN__WING", Nothing, "BNVEBOLL", False, True, 0, pnChildWing)
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Works only when the wing panel is visible, or during load of the form when IsBis holds. A
    ''' visible wing is created if needed and loaded with account data, plus article data on tab 1.
    ''' The article or account view is then chosen by tab.
    ''' </summary>
    Public Overridable Sub AggiornaWing() 'hnd_VEBOLL
        Try
            If pnWing.Visible = True Or (IsBis() And NTSInFormLoad) Then
                If pnWing.Visible Then
                    If pnChildWing Is Nothing OrElse pnChildWing.Controls.Count = 0 Then
                        IstanziaWing()
                    End If
                    If tsBoll.SelectedTabPageIndex = 1 Then
                        CaricaWingArticolo()
                    End If
                    CaricaWingConto()
                End If
                If tsBoll.SelectedTabPageIndex = 1 Then
                    VisualizzaWingArticolo()
                Else
                    VisualizzaWingConto()
                End If
                ' The body layout frame is shown only when the wing is wider than 30 DPI-scaled
                ' units.
                If pnWing.Width > NTSCDpi(30) Then
                    MyBase.GctlSetVisible(fmCorpoLayout)
                Else
                    fmCorpoLayout.Visible = False
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Sends the current row's trimmed article code and phase joined by "ç", e.g. "ART01ç10". With
    ''' no current row both parts are blank, so the message is just "ç".
    ''' </summary>
    Public Overridable Sub CaricaWingArticolo() 'hnd_VEBOLL
        Dim strCodArt As String = ""
        Dim strCodFase As String = ""
        Try
            If pnWing.Visible = False Then
                Exit Sub
            End If
            If grvRighe.NTSGetCurrentDataRow IsNot Nothing Then
                strCodArt = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_codart")).Trim
                strCodFase = NTSCStr(grvRighe.NTSGetCurrentDataRow()("ec_fase")).Trim
            End If
            If pnWing.Width > NTSCDpi(30) AndAlso pnChildWing IsNot Nothing AndAlso pnChildWing.Controls.Count > 0 Then
                DirectCast(pnChildWing.Controls(0), FRM__CHIL).ChiediAChild("ARTICO_TIMER", strCodArt & "ç" & strCodFase)
            End If
            ' After loading, the view follows the current tab: tab 1 shows the article view and
            ' any other tab the account view.
            If tsBoll.SelectedTabPageIndex <> 1 Then
                VisualizzaWingConto()
            Else
                VisualizzaWingArticolo()
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Sends "account ç destination account ç destination code" from header row 0. The account is
    ''' et_contfatt when bCaricaInfoWingContoFatt is set and et_contfatt is non-zero; otherwise it
    ''' is et_conto. For example, et_contfatt 0 falls back to et_conto.
    ''' </summary>
    Public Overridable Sub CaricaWingConto() 'hnd_VEBOLL
        Try
            If pnWing.Visible = False Then
                Exit Sub
            End If
            If pnWing.Width > NTSCDpi(30) AndAlso pnChildWing IsNot Nothing AndAlso pnChildWing.Controls.Count > 0 Then
                If Me.oCleBoll.bCaricaInfoWingContoFatt AndAlso NTSCInt(dsBoll.Tables("TESTA").Rows(0)("et_contfatt")) <> 0 Then

                    DirectCast(pnChildWing.Controls(0), FRM__CHIL).ChiediAChild("ANAGRA_TIMER", dsBoll.Tables("TESTA").Rows(0)("et_contfatt").ToString & "ç" & dsBoll.Tables("TESTA").Rows(0)("et_contodest").ToString & "ç" & dsBoll.Tables("TESTA").Rows(0)("et_coddest").ToString)
                Else

                    DirectCast(pnChildWing.Controls(0), FRM__CHIL).ChiediAChild("ANAGRA_TIMER", dsBoll.Tables("TESTA").Rows(0)("et_conto").ToString & "ç" & dsBoll.Tables("TESTA").Rows(0)("et_contodest").ToString & "ç" & dsBoll.Tables("TESTA").Rows(0)("et_coddest").ToString)
                End If

                VisualizzaWingConto()
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub NascondiWingConto() 'hnd_VEBOLL
        Try
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Tells the wing to show its account view for the selected document type, but only when the
    ''' wing is visible, wider than the threshold and has a hosted child.
    ''' </summary>
    Public Overridable Sub VisualizzaWingConto() 'hnd_VEBOLL
        Try
            If pnWing.Visible = False Then
                Exit Sub
            End If
            If pnWing.Width > NTSCDpi(30) AndAlso pnChildWing IsNot Nothing AndAlso pnChildWing.Controls.Count > 0 Then
                DirectCast(pnChildWing.Controls(0), FRM__CHIL).ChiediAChild("DOCU_SHOW", cbTipoDoc.SelectedValue)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub NascondiWingArticolo() 'hnd_VEBOLL
        Try
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Same guards as VisualizzaWingConto, but it sends DOCU_R_SHOW, which selects the row/article
    ''' view.
    ''' </summary>
    Public Overridable Sub VisualizzaWingArticolo() 'hnd_VEBOLL
        Try
            If pnWing.Visible = False Then
                Exit Sub
            End If
            If pnWing.Width > NTSCDpi(30) AndAlso pnChildWing IsNot Nothing AndAlso pnChildWing.Controls.Count > 0 Then
                DirectCast(pnChildWing.Controls(0), FRM__CHIL).ChiediAChild("DOCU_R_SHOW", cbTipoDoc.SelectedValue)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' This rule applies only when bRifOrdiniDaAppalti is set; the Nothing check skips it while
    ''' oCleBoll is unassigned. With no contract code ("0" or blank), the four reference fields are
    ''' editable. Any other code, e.g. "12", locks them. "0" is compared without trimming, so " 0"
    ''' also locks them.
    ''' </summary>
    Public Overridable Sub edEt_codappa_TextChanged(sender As Object, e As EventArgs) Handles edEt_codappa.TextChanged
        Try
            If oCleBoll IsNot Nothing AndAlso oCleBoll.bRifOrdiniDaAppalti Then
                If Me.edEt_codappa.Text = "0" OrElse Me.edEt_codappa.Text.Trim = "" Then
                    edEt_cup.Enabled = True
                    edEt_cig.Enabled = True
                    edEt_riferimpa.Enabled = True
                    edEt_datordpa.Enabled = True
                Else
                    edEt_cup.Enabled = False
                    edEt_cig.Enabled = False
                    edEt_riferimpa.Enabled = False
                    edEt_datordpa.Enabled = False
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
End Class
