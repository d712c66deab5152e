' Builds and drives a filter form that narrows selections by customer or supplier, document type,
' series, date, warehouse, account, job and agent ranges, plus two free-form filter grids for
' header and body fields. InitControls configures every control between a pair of
' InitControlsBeginEndInit calls. The zoom button chooses its lookup from whichever control has
' focus, and the print buttons delegate to Stampa and StampaGriglia. The Validated handlers keep
' each "from" value no greater than its "to" value. When a pair is inverted, they show a message
' and push the edited field back to a boundary value. Every handler reports exceptions through
' GestError instead of letting them escape.
Imports SytaVan.CLN__STD
Imports SytaVan.NTSZOOM

Partial Public Class FRMMGSCHC
    Inherits FRM__CHIL

#Region "Dichiarazione Variabili"

#End Region

    ''' <summary>
    ''' The False/True calls to InitControlsBeginEndInit bracket all setup. The closing call sits
    ''' after the outer Try, so it still runs when setup throws and the error has been logged.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim ex As Exception
        Dim strErr As String
        InitControlsBeginEndInit(Me, False)
        Try
            ' Any failure while assigning toolbar glyphs is swallowed by this inner Try, so labels
            ' and lookup parameters are still configured.
            Try
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbStampaGriglia.GlyphPath = oApp.ChildImageDir & "\prngrid.gif"

                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex
            End Try


            ' The two option buttons carry the values "F" and "C". tlbZoom_ItemClick reads
            ' opClienti.Checked to pick the same letter as the type passed to the account lookup.
            opFornitori.NTSSetParam(oMenu, oApp.Tr(Me, 128644695983750000, "Fornitori"), "F")
            opClienti.NTSSetParam(oMenu, oApp.Tr(Me, 128644695983906250, "Clienti"), "C")
            cbTipodoc.NTSSetParam(oApp.Tr(Me, 128644695984062500, "Tipo documento"))
            ' Both check boxes are given "S" and "N" as their two values.
            ckTipodoc.NTSSetParam(oMenu, oApp.Tr(Me, 128644695984218750, "Tipo documento"), "S", "N")
            edSerie.NTSSetParam(oMenu, oApp.Tr(Me, 128644695984375000, "Serie"), SerieMaxLen)
            ' Each Da/Al pair (commessa, conto, magazzino) and the two agent fields get the same
            ' numeric argument, so both ends of a range are configured alike.
            edClifor.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695984531250, "Categoria Cli/For"), 81)
            edAgente2.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695984687500, "Codice agente 2"), 69)
            edAgente.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695984843750, "Codice agente"), 69)
            edCausa.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695985000000, "Causale"), 87)
            edDacomme.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695985156250, "Da commessa"), 10)
            edAlcomme.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695985312500, "Alla commessa"), 10)
            edAlconto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695985468750, "Al conto"), 4)
            edDaconto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695985625000, "Dal conto"), 4)
            edAlmaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695985781250, "Al magazzino"), 200)
            edDamaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695985937500, "Dal magazzino"), 200)
            edDadata.NTSSetParam(oMenu, oApp.Tr(Me, 128644695986093750, "Dalla data"), False)
            edAldata.NTSSetParam(oMenu, oApp.Tr(Me, 128644695986250000, "Alla data"), False)
            ckSerie.NTSSetParam(oMenu, oApp.Tr(Me, 128860056110311263, "Serie"), "S", "N")

            grvTestata.NTSSetParam(oMenu, oApp.Tr(Me, 128653615587343750, "Altri filtri testata"))
            ' The filter-name column of the header grid is a combo whose list comes from dttCampi,
            ' using its xx_nome and cb_nomcampo columns.
            xx_nome.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128823852909011386, "Nome filtro"), dttCampi, "xx_nome", "cb_nomcampo")
            ' The from/to value columns are plain string columns. Their lookup is opened by
            ' tlbZoom_ItemClick through ApriZoomTabellaTestata rather than by a fixed table.
            xx_valoreda.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128823853074169750, "Valore filtro DA"), 0)
            xx_valorea.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128823853712615422, "Valore filtro A"), 0)
            xx_valoreda.NTSSetParamZoom("__")
            xx_valorea.NTSSetParamZoom("__")

            ' The body grid repeats the header grid setup, with its combo list taken from
            ' dttCorpocampi.
            grvCorpo.NTSSetParam(oMenu, oApp.Tr(Me, 128655057939062500, "Altri filtri corpo"))
            xx_corponome.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128823852951043174, "Nome filtro"), dttCorpocampi, "xx_nome", "cb_nomcampo")
            xx_corpovalda.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128823853136983054, "Valore filtro DA"), 0)
            xx_corpovala.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128823853737303238, "Valore filtro A"), 0)
            xx_corpovalda.NTSSetParamZoom("__")
            xx_corpovala.NTSSetParamZoom("__")

            ' The script hook runs last, after all standard parameters are set, and still inside
            ' the Try, so script errors are logged like the rest.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Sends an F1 keystroke and waits for it to be processed, so help opens through the form's
    ''' normal F1 handling.
    ''' </summary>
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Dim strErr As String

        Try
            Close()
        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the lookup from the focused control: the two account fields, a cell of either filter
    ''' grid, or the standard zoom for anything else.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim Patb As New CLE__PATB
        Dim strTipo As String
        Dim strValore As String = ""
        Dim ex As Exception
        Dim strErr As String

        Try
            If edDaconto.Focused Then
                If opClienti.Checked Then
                    strTipo = "C"
                Else
                    strTipo = "F"
                End If
                ' strIn is a form-level field that ZoomStrIn reads and may replace. The field is
                ' rewritten through NTSTextDB only when the returned value differs from the
                ' current text.
                SetFastZoom(edDaconto.Text, Patb)
                strIn = edDaconto.Text
                Patb.bVisGriglia = True
                ' The lookup is limited to customers or suppliers according to the option button,
                ' instead of letting the user choose the type.
                Patb.strTipo = strTipo
                Patb.bTipoProposto = False
                ZoomStrIn("ZOOMANAGRA", DittaCorrente, Patb)
                If strIn <> edDaconto.Text Then
                    edDaconto.NTSTextDB = strIn
                End If
            ElseIf edAlconto.Focused Then
                If opClienti.Checked Then
                    strTipo = "C"
                Else
                    strTipo = "F"
                End If
                SetFastZoom(edAlconto.Text, Patb)
                strIn = edAlconto.Text
                Patb.bVisGriglia = True
                Patb.strTipo = strTipo
                Patb.bTipoProposto = False
                ZoomStrIn("ZOOMANAGRA", DittaCorrente, Patb)
                If strIn <> edAlconto.Text Then
                    edAlconto.NTSTextDB = strIn
                End If
            ElseIf grTestata.ContainsFocus Then
                If NTSCStr(grvTestata.NTSGetCurrentDataRow()("xx_nome")) = "." Then Exit Sub
                If grvTestata.FocusedColumn.Name = "xx_valoreda" Then
                    strValore = NTSCStr(grvTestata.NTSGetCurrentDataRow()("xx_valoreda"))
                Else
                    strValore = NTSCStr(grvTestata.NTSGetCurrentDataRow()("xx_valorea"))
                End If
                ApriZoomTabellaTestata(strValore, NTSCStr(grvTestata.NTSGetCurrentDataRow()("xx_nome")))
            ElseIf grCorpo.ContainsFocus Then
                If NTSCStr(grvCorpo.NTSGetCurrentDataRow()("xx_corponome")) = "." Then Exit Sub
                If grvCorpo.FocusedColumn.Name = "xx_corpovalda" Then
                    strValore = NTSCStr(grvCorpo.NTSGetCurrentDataRow()("xx_corpovalda"))
                Else
                    strValore = NTSCStr(grvCorpo.NTSGetCurrentDataRow()("xx_corpovala"))
                End If
                ApriZoomTabellaCorpo(strValore, NTSCStr(grvCorpo.NTSGetCurrentDataRow()("xx_corponome")))
            Else
                ' When no field handled above has focus, the framework's standard zoom runs
                ' instead.
                NTSCallStandardZoom()
            End If
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        Dim ex As Exception
        Dim strErr As String

        Try
            oMenu.ReportImposta(Me)
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Dim ex As Exception
        Dim strErr As String

        Try
            ' The print button passes 1 to Stampa, while the on-screen print button passes 0.
            Stampa(1)
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Dim ex As Exception
        Dim strErr As String

        Try
            Stampa(0)
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampaGriglia_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaGriglia.ItemClick
        Dim ex As Exception
        Dim strErr As String

        Try
            StampaGriglia()
            ' When bDaGest is set, the form closes right after the grid is printed.
            If bDaGest Then Close()
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#Region "Validazioni"
    ''' <summary>
    ''' Dates are compared after NTSCDate conversion, not as text. If "from" is later than "to",
    ''' "from" is reset to 01/01 of the current year, built as a dd/mm/yyyy string.
    ''' </summary>
    Public Overridable Sub edDadata_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDadata.Validated
        Dim ex As Exception
        Dim strErr As String

        Try
            If NTSCDate(edDadata.Text) > NTSCDate(edAldata.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128823853829491918, "'Dalla data' deve essere precedente o uguale a 'Alla data'"))
                edDadata.Text = "01/01/" & NTSCStr(Now.Year)
            End If
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the check above, but resets the "to" date to 31/12 of the current year.
    ''' </summary>
    Public Overridable Sub edAldata_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAldata.Validated
        Dim ex As Exception
        Dim strErr As String

        Try
            If NTSCDate(edDadata.Text) > NTSCDate(edAldata.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128644734760000000, "'Dalla data' deve essere precedente o uguale a 'Alla data'"))
                edAldata.Text = "31/12/" & NTSCStr(Now.Year)
            End If
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Warehouse codes are compared as integers, so "9" against "10" counts as 9 &lt; 10. An
    ''' inverted range sends "from" back to 0.
    ''' </summary>
    Public Overridable Sub edDamaga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDamaga.Validated
        Dim ex As Exception
        Dim strErr As String

        Try
            If NTSCInt(edDamaga.Text) > NTSCInt(edAlmaga.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128823853961524858, "'Dal magazzino' deve essere inferiore o uguale a 'Al magazzino'"))
                edDamaga.Text = "0"
            End If
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' On an inverted range the "to" warehouse is reset to 9999, reopening the upper bound.
    ''' </summary>
    Public Overridable Sub edAlmaga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAlmaga.Validated
        Dim ex As Exception
        Dim strErr As String

        Try
            If NTSCInt(edDamaga.Text) > NTSCInt(edAlmaga.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128644735708281250, "'Dal magazzino' deve essere inferiore o uguale a 'Al magazzino'"))
                edAlmaga.Text = "9999"
            End If
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' After the range check, any non-zero "from" account is copied into "to". For example,
    ''' entering 1001 while "to" is 999999999 leaves both at 1001, a single-account range.
    ''' </summary>
    Public Overridable Sub edDaconto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDaconto.Validated
        Dim ex As Exception
        Dim strErr As String

        Try
            If NTSCInt(edDaconto.Text) > NTSCInt(edAlconto.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128823854044338418, "'Dal conto' deve essere inferiore o uguale a 'Al conto'"))
                edDaconto.Text = "0"
            End If
            ' The comparison is against the literal text "0", so only a field showing exactly "0"
            ' skips the copy.
            If edDaconto.Text <> "0" Then
                edAlconto.Text = edDaconto.Text
            End If
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' An inverted range resets "to" to 999999999. Unlike the "from" handler, nothing is copied
    ''' back.
    ''' </summary>
    Public Overridable Sub edAlconto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAlconto.Validated
        Dim ex As Exception
        Dim strErr As String

        Try
            If NTSCInt(edDaconto.Text) > NTSCInt(edAlconto.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128644736937968750, "'Dal conto' deve essere inferiore o uguale a 'Al conto'"))
                edAlconto.Text = "999999999"
            End If
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the account range: integer check, reset of "from" to 0, then a non-zero
    ''' "from" is copied into "to".
    ''' </summary>
    Public Overridable Sub edDacomme_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDacomme.Validated
        Dim ex As Exception
        Dim strErr As String

        Try
            If NTSCInt(edDacomme.Text) > NTSCInt(edAlcomme.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128823854119339378, "'Dalla commessa' deve essere inferiore o uguale a 'Alla commessa'"))
                edDacomme.Text = "0"
            End If
            If edDacomme.Text <> "0" Then
                edAlcomme.Text = edDacomme.Text
            End If
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' An inverted job range resets "to" to 999999999.
    ''' </summary>
    Public Overridable Sub edAlcomme_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAlcomme.Validated
        Dim ex As Exception
        Dim strErr As String

        Try
            If NTSCInt(edDacomme.Text) > NTSCInt(edAlcomme.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128644736988906250, "'Dalla commessa' deve essere inferiore o uguale a 'Alla commessa'"))
                edAlcomme.Text = "999999999"
            End If
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' A code of "0" means no causal filter: the description label is cleared and no lookup is
    ''' made.
    ''' </summary>
    Public Overridable Sub edCausa_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edCausa.Validated
        Dim ex As Exception
        Dim strErr As String

        Try
            If edCausa.Text = "0" Then
                lbDescausa.Text = ""
                Exit Sub
            End If
            ' LeggiDescr looks up the code in TABCAUM, with lbDescausa.Text as the description
            ' target. When it returns False, the user is warned and the code falls back to "0".
            If Not (oCleSchc.LeggiDescr(edCausa.Text, "TABCAUM", "N", lbDescausa.Text)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128644765277812500, "La causale inserita è inesistente"))
                edCausa.Text = "0"
            End If
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the causal field, but the lookup is in TABCAGE and the description target is
    ''' lbDesagente.
    ''' </summary>
    Public Overridable Sub edAgente_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edAgente.Validated
        Dim ex As Exception
        Dim strErr As String

        Try
            If edAgente.Text = "0" Then
                lbDesagente.Text = ""
                Exit Sub
            End If
            If Not (oCleSchc.LeggiDescr(edAgente.Text, "TABCAGE", "N", lbDesagente.Text)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128644765834218750, "Il codice agente inserito è inesistente"))
                edAgente.Text = "0"
            End If
        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
