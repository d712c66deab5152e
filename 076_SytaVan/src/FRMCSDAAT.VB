Imports SytaVan.CLN__STD

Partial Public Class FRMCSDAAT

    Public oCleCaop As CLECSCAOP
    Public oCallParams As CLE__CLDP
    Public dsDaat As DataSet = Nothing
    Public dcDaat As BindingSource = New BindingSource()

    Public Overridable Sub InitControls()
        '________________________________________________________________
        Dim s As String
        Dim dtStatus As DataTable
        Dim dtPrioritta As DataTable

        'inibisco i controlli
        InitControlsBeginEndInit(Me, False) 'Init Controls dal BEGIN INIT

        dtStatus = New DataTable()
        dtPrioritta = New DataTable()

        Try

            'setto i formati dei campi numerici e non numerici del passaggio dati
            edApd_Quant.NTSSetParam(oMenu, oApp.Tr(Me, 129621892748876309, "Quantità"), oApp.FormatImporti)
            edAp_Note.NTSSetParam(oMenu, oApp.Tr(Me, 129621892749188809, "Note"), 0)
            edAp_Persona.NTSSetParam(oMenu, oApp.Tr(Me, 129621892749813809, "Persona"), 0)
            edAp_Luogo.NTSSetParam(oMenu, oApp.Tr(Me, 129621892750126309, "Luogo"), 0)
            edOp_Note.NTSSetParam(oMenu, oApp.Tr(Me, 129621892750438809, "Note"), 0)
            edOp_Commeca.NTSSetParam(oMenu, oApp.Tr(Me, 129621892751220059, "Commessa"), "0")
            edOp_Matric.NTSSetParam(oMenu, oApp.Tr(Me, 129621892751376309, "Matricola"), 0)
            edOp_Codart.NTSSetParam(oMenu, oApp.Tr(Me, 129621892751845059, "Articolo"), CodartMaxLen)
            edOp_Codtchi.NTSSetParam(oMenu, oApp.Tr(Me, 129621892752313809, "Tipo"), "0")
            edOp_Codmsos.NTSSetParam(oMenu, oApp.Tr(Me, 129621892752782559, "Cod chiusura"), "0")
            cbOp_Status.NTSSetParam(oApp.Tr(Me, 129621892753720059, "Status"))
            edOp_Orascad.NTSSetParam(oMenu, oApp.Tr(Me, 129621892753876309, "Ora"), oApp.FormatImporti)
            edOp_Datscad.NTSSetParam(oMenu, oApp.Tr(Me, 129621892754032559, "Data scadenza"), True)
            cbOp_Prior.NTSSetParam(oApp.Tr(Me, 129621892754188809, "Priorità"))
            edOp_Oggetto.NTSSetParam(oMenu, oApp.Tr(Me, 129621892754345059, "Oggetto"), 0)

            dtStatus.Columns.Add("cod", GetType(String))
            dtStatus.Columns.Add("val", GetType(String))
            dtStatus.Rows.Add(New Object() {"D", "Da verificare"})
            dtStatus.Rows.Add(New Object() {"A", "Aperto/da trattare"})
            dtStatus.Rows.Add(New Object() {"E", "In esecuzione"})
            dtStatus.Rows.Add(New Object() {"H", "In attesa di ricevimento apparecchio"})
            dtStatus.Rows.Add(New Object() {"I", "In attesa di spedizione apparecchio"})
            dtStatus.Rows.Add(New Object() {"O", "Sospeso in attesa di risposta"})
            dtStatus.Rows.Add(New Object() {"S", "Sospeso/da riprendere"})
            dtStatus.Rows.Add(New Object() {"Q", "Ordinare ricambi"})
            dtStatus.Rows.Add(New Object() {"R", "In attesa di ricambi"})
            dtStatus.Rows.Add(New Object() {"C", "Chiuso con successo"})
            dtStatus.Rows.Add(New Object() {"Z", "Chiuso/non riparato"})
            dtStatus.Rows.Add(New Object() {"B", "Altro"})
            dtStatus.AcceptChanges()

            cbOp_Status.DataSource = dtStatus
            cbOp_Status.ValueMember = "cod"
            cbOp_Status.DisplayMember = "val"


            dtPrioritta.Columns.Add("cod", GetType(Integer))
            dtPrioritta.Columns.Add("val", GetType(String))
            dtPrioritta.Rows.Add(New Object() {0.5, "Bassa"})
            dtPrioritta.Rows.Add(New Object() {1, "Normale"})
            dtPrioritta.Rows.Add(New Object() {2, "Alta"})
            dtPrioritta.AcceptChanges()

            cbOp_Prior.DataSource = dtPrioritta
            cbOp_Prior.ValueMember = "cod"
            cbOp_Prior.DisplayMember = "val"

            edApd_Quant.Enabled = False
            edAp_Note.Enabled = False
            edAp_Persona.Enabled = False
            edAp_Luogo.Enabled = False

            edOp_Note.Enabled = False
            edOp_Commeca.Enabled = False
            edOp_Matric.Enabled = False
            edOp_Codart.Enabled = False
            edOp_Codtchi.Enabled = False
            edOp_Codmsos.Enabled = False
            cbOp_Status.Enabled = False
            edOp_Orascad.Enabled = False
            edOp_Datscad.Enabled = False
            cbOp_Prior.Enabled = False

            edOp_Oggetto.Enabled = False

            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception

            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

        InitControlsBeginEndInit(Me, True) 'Init Controls dal BEGIN INIT

    End Sub

    Public Overridable Sub InitEntity(ByRef cleCaop As CLECSCAOP)
        '________________________________________________________________
        oCleCaop = cleCaop
        AddHandler oCleCaop.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App

        oCallParams = Param

        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()

        MinimumSize = Size

        Return True

    End Function

    Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        '________________________________________________________________
        Try

            Me.Close()

        Catch ex As Exception
            Dim s As String

            Me.Cursor = Cursors.Default
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub


    Public Overridable Sub FRMCSDAAT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '_______________________________________________________

        Try

            InitControls()


            oCleCaop.DaatApriFilesAzienda(dsDaat)
            dcDaat.DataSource = dsDaat.Tables("NNCHIAM")
            dcDaat.MoveFirst()


            RiempiControlli()
            Bindings()

            GctlSetRoules()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Dim s As String

            Me.Cursor = Cursors.Default
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub FRMCSDAAT_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst
        '_______________________________________________________

        Try

        Catch ex As Exception
            Dim s As String

            Me.Cursor = Cursors.Default
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub Zoom()
        '_______________________________________________________

        Dim ctlTmp As Control

        Dim ZoomReturn As CLE__PATB

        Try

            ctlTmp = NTSFindControlForZoom()
            If IsNothing(ctlTmp) Then Exit Sub

            ZoomReturn = New CLE__PATB

            NTSCallStandardZoom()

        Catch ex As Exception

            Dim s As String

            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub edOp_Codmsos_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edOp_Codmsos.Validated
        '_______________________________________________________
        Dim DescCau As String = ""

        Try

            If NTSCInt(edOp_Codmsos.Text) = 0 Then
                edOp_Codmsos.Text = "0"
                lbXx_Codmsos.Text = ""
                Exit Sub
            End If

            If Not (oMenu.ValCodiceDb(edOp_Codmsos.Text, DittaCorrente, "TABMSOS", "N", DescCau, Nothing, "", "", "")) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129550414455494872, "Causale chiusura inesistente"))
            Else
                lbXx_Codmsos.Text = DescCau
            End If


        Catch ex As System.Exception
            Dim s As String

            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub edOp_Codtchi_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edOp_Codtchi.Validated
        '_______________________________________________________
        Dim DescCau As String = ""

        Try

            If NTSCInt(edOp_Codtchi.Text) = 0 Then
                edOp_Codtchi.Text = "0"
                lbXx_Codtchi.Text = ""
                Exit Sub
            End If

            If Not (oMenu.ValCodiceDb(edOp_Codtchi.Text, DittaCorrente, "TABTCHI", "N", DescCau, Nothing, "", "", "")) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129622819222368209, "Tipo inesistente"))
            Else
                lbXx_Codtchi.Text = DescCau
            End If


        Catch ex As System.Exception
            Dim s As String

            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub


    Public Overridable Function Bindings() As Boolean
        '_______________________________________________________
        Dim s As String

        Try

            NTSFormClearDataBinding(Me)

            '---------------------------------------------------------------
            '                        Attività
            '---------------------------------------------------------------
            edApd_Quant.NTSDbField = "nnchiam.apd_quant"
            edAp_Note.NTSDbField = "nnchiam.ap_note"
            edAp_Persona.NTSDbField = "nnchiam.ap_persona"
            edAp_Luogo.NTSDbField = "nnchiam.ap_luogo"

            '---------------------------------------------------------------
            '                        Dati chiamata
            '---------------------------------------------------------------
            edOp_Note.NTSDbField = "nnchiam.op_note"
            lbXx_Commeca.NTSDbField = "nnchiam.xx_commeca"
            edOp_Commeca.NTSDbField = "nnchiam.op_commeca"
            edOp_Matric.NTSDbField = "nnchiam.op_matric1"
            lbXx_Codart.NTSDbField = "nnchiam.xx_codart"
            edOp_Codart.NTSDbField = "nnchiam.op_codart"
            lbXx_Codtchi.NTSDbField = "nnchiam.xx_codtchi"
            edOp_Codtchi.NTSDbField = "nnchiam.op_codtchi"
            lbXx_Codmsos.NTSDbField = "nnchiam.xx_codmsos"
            edOp_Codmsos.NTSDbField = "nnchiam.op_codmsos"
            cbOp_Status.NTSDbField = "nnchiam.op_status"
            edOp_Orascad.NTSDbField = "nnchiam.op_orascad"
            edOp_Datscad.NTSDbField = "nnchiam.op_datscad"
            cbOp_Prior.NTSDbField = "nnchiam.op_prior"
            edOp_Oggetto.NTSDbField = "nnchiam.op_oggetto"

            NTSFormAddDataBinding(dcDaat, Me)

            Return True


        Catch ex As Exception

            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

    Public Overridable Sub cmdPrimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimo.Click
        '_______________________________________________________
        Try

            dcDaat.MoveFirst()
            RiempiControlli()

        Catch ex As Exception
            Dim s As String
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdPrecedente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrecedente.Click
        '_______________________________________________________
        Try

            dcDaat.MovePrevious()
            RiempiControlli()

        Catch ex As Exception
            Dim s As String
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdSuccessivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSuccessivo.Click
        '_______________________________________________________
        Try

            dcDaat.MoveNext()
            RiempiControlli()

        Catch ex As Exception
            Dim s As String
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        '_______________________________________________________
        Try

            dcDaat.MoveLast()
            RiempiControlli()

        Catch ex As Exception
            Dim s As String
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

    Public Overridable Function RiempiControlli() As Boolean
        '________________________________________________________________
        Dim ds As DataSet = Nothing
        Dim s As String

        Try

            lbDescr.Text = " CHIAMATA N° " & NTSCStr(dsDaat.Tables("NNCHIAM").Rows(dcDaat.Position)("op_codchia")) & " del " & NTSCDate(dsDaat.Tables("NNCHIAM").Rows(dcDaat.Position)("op_datchia")).ToShortDateString
            If NTSCInt(dsDaat.Tables("NNCHIAM").Rows(dcDaat.Position)("op_orachia")) <> 0 Then
                lbDescr.Text = lbDescr.Text & " delle ore " & ConvOra100Ora60(NTSCDec(dsDaat.Tables("NNCHIAM").Rows(dcDaat.Position)("op_orachia")))
            End If
            lbDescr.Text = lbDescr.Text & "                                             ATTIVITA' N° " & NTSCStr(dsDaat.Tables("NNCHIAM").Rows(dcDaat.Position)("ap_codattp"))


            oCleCaop.RiempiControlli(ds, NTSCStr(dsDaat.Tables("NNCHIAM").Rows(dcDaat.Position)("ap_codattp")))
            If ds.Tables("ATTPREVCD").Rows.Count > 0 Then
                edApd_Quant.Text = NTSCStr(ds.Tables("ATTPREVCD").Rows(0)("apd_quant"))
            Else
                edApd_Quant.Text = "0"
            End If

            lbRecord.Text = "Record " & dcDaat.Position + 1 & " di " & dcDaat.Count

            Return True

        Catch ex As Exception

            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function


End Class
