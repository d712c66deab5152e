' Builds and drives a data-entry form for a single activity record kept in the "cract" table. Init
' picks the company, creates the entity object by name, attaches its remote events and initialises
' it. InitControls then fills the combo lookup tables and sets captions, lengths, ranges and
' zooms. Bindcontrols maps each control to a "cract" column and connects the whole form to dcCrac.
' GestisciEventiEntity reacts to pipe-separated event strings raised by that entity.
Imports SytaVan.CLN__STD

Partial Public Class FRMCRCRAC
    Inherits FRM__CHIL


    ''' <summary>
    ''' Returns False when the entity cannot be created or initialised, and True otherwise.
    ''' </summary>
    Function Init(ByRef Menu As CLE__MENU, _
                  ByRef Param As CLE__CLDP, _
                  Optional ByVal Ditta As String = "", _
                  Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta means no company was passed, so the application's current company is used
        ' instead.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        Me.GctlTipoDoc = ""
        Call InitializeComponent()
        ' Runs after InitializeComponent, so the designer size becomes the minimum and the window
        ' cannot be shrunk below its initial layout.
        Me.MinimumSize = Me.Size

        Dim sErr As String = ""
        Dim ObjTmp As Object = Nothing
        ' ObjTmp and sErr are passed ByRef; on failure the error text collected in sErr is shown
        ' between pipes and the form stops initialising.
        If NTSIstanziaDll(oApp.ServerDir, _
                          oApp.NetDir, _
                          "BNCRCRAC", _
                          "BECRCRAC", _
                          ObjTmp, _
                          sErr, _
                          False, _
                          "", _
                          "") = False Then
            Call Me.oApp.MsgBoxErr(oApp.Tr(Me, 128908414616116805, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sErr & "|"))
            Return False
        End If
        Me.oCleCrac = ObjTmp

        'Remoting
        bRemoting = Menu.Remoting("BNCRCRAC", strRemoteServer, strRemotePort)
        ' The handler is attached before the entity's Init is called, so any RemoteEvent raised
        ' during that Init already reaches this form.
        AddHandler Me.oCleCrac.RemoteEvent, AddressOf Me.GestisciEventiEntity

        ' "CRACT" is the same table name used, in lower case, as the prefix of every NTSDbField
        ' set in Bindcontrols.
        If Not Me.oCleCrac.Init(Me.oApp, Me.oScript, Me.oMenu.oCleComm, "CRACT", bRemoting, strRemoteServer, strRemotePort) Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Every failure is passed to GestError, and the closing InitControlsBeginEndInit call still
    ''' runs after the catch, so the True call always pairs with the opening False call.
    ''' </summary>
    Public Overridable Sub InitControls()

        InitControlsBeginEndInit(Me, False)
        Try
            ' This inner Try discards image-path errors, so a missing glyph cannot stop the rest
            ' of the control setup.
            Try
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbSalvaEsci.GlyphPath = oApp.ChildImageDir & "\saveexit.gif"
                tlbSalvaNuovo.GlyphPath = oApp.ChildImageDir & "\savenew.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbRecRestore.GlyphPath = oApp.ChildImageDir & "\recrestore.gif"
                tlbRecDelete.GlyphPath = oApp.ChildImageDir & "\recdelete.gif"
                tlbOle.GlyphPath = oApp.ChildImageDir & "\ole_1.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"

            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()

            ' Each lookup table stores the saved code in "cod" and the shown text in "val";
            ' AcceptChanges leaves the rows unmodified before binding.
            Dim dt As New DataTable
            dt.Columns.Add("cod", GetType(System.String))
            dt.Columns.Add("val", GetType(System.String))
            dt.Rows.Add(New Object() {"D", "Da eseguire"})
            dt.Rows.Add(New Object() {"E", "Eseguito/chiuso"})
            dt.AcceptChanges()

            cbCa_status.DataSource = dt
            cbCa_status.DisplayMember = "val"
            cbCa_status.ValueMember = "cod"

            Dim dtAprima As New DataTable
            dtAprima.Columns.Add("cod", GetType(System.String))
            dtAprima.Columns.Add("val", GetType(System.String))
            ' The "no status" choice uses a single-space code rather than an empty string, so it
            ' still has a distinct stored value.
            dtAprima.Rows.Add(New Object() {" ", "(Nessuna)"})
            dtAprima.Rows.Add(New Object() {"A", "Aperto/da trattare"})
            dtAprima.Rows.Add(New Object() {"S", "Sospeso/da riprendere"})
            dtAprima.Rows.Add(New Object() {"O", "Sospeso in attesa di risposta su offerta"})
            dtAprima.Rows.Add(New Object() {"C", "Chiuso con successo"})
            dtAprima.Rows.Add(New Object() {"Z", "Chiuso per abbandono"})

            dtAprima.AcceptChanges()

            cbCa_modoppo.DataSource = dtAprima
            cbCa_modoppo.DisplayMember = "val"
            cbCa_modoppo.ValueMember = "cod"

            ' This table is not bound to a form combo; it feeds the grid column cap_status and
            ' adds a third code, "A", to the two used by cbCa_status.
            Dim dtStatusOpe As New DataTable
            dtStatusOpe.Columns.Add("cod", GetType(String))
            dtStatusOpe.Columns.Add("val", GetType(String))
            dtStatusOpe.Rows.Add(New Object() {"D", "Da eseguire"})
            dtStatusOpe.Rows.Add(New Object() {"E", "Eseguito/chiuso"})
            dtStatusOpe.Rows.Add(New Object() {"A", "Annullato/non eseguito"})
            dtStatusOpe.AcceptChanges()


            ' Each caption goes through oApp.Tr with a numeric key and the default text, and the
            ' following number is the field's length limit, e.g. 20 for the owner.
            edCa_opnomeinc.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128910695455797115, "Proprietario"), 20, False)
            edCa_altrep.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128910695455806880, "Altre persone coinvolte"), 255, True)
            edCa_persona.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128910695455826410, "Persona del lead"), 40, True)
            edCa_luogo.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128910695455845940, "Luogo attività"), 50, True)
            cbCa_modoppo.NTSSetParam(Me.oApp.Tr(Me, 128910695455875235, "Modifica status opportunità"))
            edCa_codoppo.NTSSetParamTabe(Me.oMenu, Me.oApp.Tr(Me, 128910695455885000, "Codice opportunità"), 312)
            edCa_codcamp.NTSSetParamTabe(Me.oMenu, Me.oApp.Tr(Me, 130033263574162406, "Codice campagna"), 74)
            cbCa_status.NTSSetParam(Me.oApp.Tr(Me, 128910695455924060, "Status"))
            edCa_codtaco.NTSSetParamTabe(Me.oMenu, Me.oApp.Tr(Me, 128910695455933825, "Tipo attività/contratto"), 268)
            edCa_codlead.NTSSetParamTabe(Me.oMenu, Me.oApp.Tr(Me, 128910695455963120, "Codice lead"), 14)
            edCa_oggetto.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128910695455982650, "Oggetto"), 255, False)
            edCa_codcrac.NTSSetParamTabe(Me.oMenu, Me.oApp.Tr(Me, 128910695456002180, "Codice attività"), 317)
            edCa_note.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128910695456021710, "Note"), 0)
            edCa_dataes.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128910858138419900, "Data esecuzione"), True)
            edXx_oraes.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128910858138439430, "Ora esecuzione"), "00.00")
            edCa_dataprev.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128910858138449195, "Data prevista"), True)
            edXx_oraprev.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128910858138468725, "Ora previsita"), "00.00")
            edXx_temppr.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128910866774605430, "Tempo previsto"), "00.00")

            'Campi Serie+Numero+Versione offerta
            edCa_tdanno.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128925768984946520, "Anno offerta"), "0", 4, 0, 2099)
            edCa_tdserie.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128925768760800710, "Serie offerta"), SytaVan.CLN__STD.SerieMaxLen, True)
            ' The offer number and version accept 9 digits, from 0 to 999999999, while the year
            ' above is limited to 4 digits up to 2099.
            edCa_tdnumord.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128925769282359125, "Numero offerta"), "0", 9, 0, 999999999)
            edCa_tdvers.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128925769429703210, "Versione offerta"), "0", 9, 0, 999999999)

            ' The contact field uses the same 9-digit numeric setup as the offer number, and its
            ' zoom is set below.
            edCa_organig.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 130474852970114902, "Referente"), "0", 9, 0, 999999999)

            grvCractop.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128910858128645135, "Operatori coinvolti"))
            cap_opcrmincpr.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128911026847972510, "Operatore coinvolto"), 20, False)
            ' Passing dtStatusOpe with "val" and "cod" makes the grid column show the description
            ' and store the code, just like the form combos.
            cap_status.NTSSetParamCMB(Me.oMenu, Me.oApp.Tr(Me, 128911027402888165, "Status operatore coinvolto"), dtStatusOpe, "val", "cod")
            cap_dataes.NTSSetParamDATA(Me.oMenu, Me.oApp.Tr(Me, 128911027572076555, "Data eseguito"), True)
            xxo_oraes.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128911027599027955, "Ora eseguito"), "00.00", 5)
            xxo_tempes.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128911027609271440, "Tempo impiegato"), "00.00", 9)
            cap_note.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128913423848099390, "Note"), 0, True, True)

            ' The owner field and the grid's operator column use the same zoom, so both select
            ' from the same list.
            edCa_opnomeinc.NTSSetParamZoom("ZOOMOPERAT")
            cap_opcrmincpr.NTSSetParamZoom("ZOOMOPERAT")

            edCa_organig.NTSSetParamZoom("ZOOMORGANIG")

            ' Only the number field of the offer block gets a zoom; year, series and version are
            ' plain inputs.
            edCa_tdnumord.NTSSetParamZoom("ZOOMTESTOFF")

            edCa_persona.NTSForzaVisZoom = True

            'Chiamo gli script che sono legati ad EVENTI
            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Clearing the existing bindings first lets this method run again without adding a second
    ''' binding to any control.
    ''' </summary>
    Public Overridable Sub Bindcontrols()

        Try

            Me.NTSFormClearDataBinding(Me)

            edCa_opnomeinc.NTSDbField = "cract.ca_opnomeinc"
            edCa_altrep.NTSDbField = "cract.ca_altrep"
            edCa_persona.NTSDbField = "cract.ca_persona"
            edCa_luogo.NTSDbField = "cract.ca_luogo"
            edCa_codoppo.NTSDbField = "cract.ca_codoppo"
            ' Each label bound to an xx_ column sits beside its code field and shows a second
            ' value for the same record, e.g. lbXx_codoppo next to edCa_codoppo.
            lbXx_codoppo.NTSDbField = "cract.xx_codoppo"
            edCa_codcamp.NTSDbField = "cract.ca_codcamp"
            lbXx_codcamp.NTSDbField = "cract.xx_codcamp"
            cbCa_status.NTSDbField = "cract.ca_status"
            edCa_codtaco.NTSDbField = "cract.ca_codtaco"
            lbXx_codtaco.NTSDbField = "cract.xx_codtaco"
            edCa_codlead.NTSDbField = "cract.ca_codlead"
            edCa_oggetto.NTSDbField = "cract.ca_oggetto"
            lbXx_codlead.NTSDbField = "cract.xx_codlead"
            edCa_codcrac.NTSDbField = "cract.ca_codcrac"
            edCa_note.NTSDbField = "cract.ca_note"
            edCa_dataes.NTSDbField = "cract.ca_dataes"
            ' Dates and times are separate columns: ca_dataes holds the date, while xx_oraes holds
            ' the time in the "00.00" format set in InitControls.
            edXx_oraes.NTSDbField = "cract.xx_oraes"
            edCa_dataprev.NTSDbField = "cract.ca_dataprev"
            edXx_oraprev.NTSDbField = "cract.xx_oraprev"
            edXx_temppr.NTSDbField = "cract.xx_temppr"

            edCa_tdanno.NTSDbField = "cract.ca_tdanno"
            edCa_tdserie.NTSDbField = "cract.ca_tdserie"
            edCa_tdnumord.NTSDbField = "cract.ca_tdnumord"
            edCa_tdvers.NTSDbField = "cract.ca_tdvers"

            edCa_organig.NTSDbField = "cract.ca_organig"
            lbXx_organig.NTSDbField = "cract.xx_organig"

            'Collego al DataControl
            Me.NTSFormAddDataBinding(Me.dcCrac, Me)

        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Events that fail the IsMyThrowRemoteEvent check are dropped before the base handler runs;
    ''' the rest go to the base class first and then to the checks below.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs)

        Dim i As Integer = 0, j As Integer = 0
        Dim ev() As String

        If Not Me.IsMyThrowRemoteEvent Then
            Exit Sub
        End If

        MyBase.GestisciEventiEntity(sender, e)

        Try
            ' A trimmed event string shorter than ten characters cannot hold a key, so the method
            ' returns before splitting.
            If e.TipoEvento.Trim.Length < 10 Then
                Exit Sub
            End If

            ' One event string can carry several keys, e.g. "TABTACO..:x|OTHERKEY..:y" splits into
            ' two segments that are checked one by one.
            ev = e.TipoEvento.Split("|"c)

            For i = 0 To ev.Length - 1

                ' Only the first ten characters of each segment are compared, so "TABTACO..:"
                ' followed by any text still calls edCacodtacoValidatedAndChanged.
                Select Case ev(i).Substring(0, 10)
                    Case "TABTACO..:" : edCacodtacoValidatedAndChanged()

                End Select

            Next

        Catch ex As Exception
            ' Any exception from splitting or matching is sent to GestError, so the form stays
            ' open.
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


End Class
