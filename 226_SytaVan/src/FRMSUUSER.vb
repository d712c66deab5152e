''' <summary>
''' Shows a read-only card for one operator, with one or more records from table ORGANIG that the
''' user steps through with next and previous buttons. The caller must run Init first, because Init
''' builds the designer controls and creates oCleUser. On Load, oCleUser.GetDataUser fills dsUser
''' using oCallParams.strPar1. The ORGANIG table then feeds dcUser, which backs both the bound
''' labels and the address text built by ComponiIndirizzo. Load, the two arrow handlers and
''' ComponiIndirizzo all read dcUser.Position, so the arrow visibility and the address always follow
''' the current record.
''' </summary>
Public Class FRMSUUSER

#Region " Declares "
    ' Componenti aggiuntivi form
    Public oCleUser As CLESUUSER '// Entity 
    '
    ' DataSet legati alla Form
    Public dsUser As DataSet
    '
    Public oCallParams As CLE__CLDP
    '
    Public dcUser As New BindingSource
    '
#End Region

#Region " Properties "
    ''' <summary>
    ''' Backing values for the read-only Moduli properties below. Nothing in this class reassigns
    ''' them, so each property returns the value set here.
    ''' </summary>
    Private Moduli_P As Integer = 1073741823
    Private ModuliExt_P As Integer = 1073741823
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    '
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
#End Region

#Region " Metodi "

    ''' <summary>
    ''' Returns False if the entity object cannot be created or its own Init fails, and the form is
    ''' then not usable. Menu and Param are stored before anything else, because Load needs
    ''' oCallParams and oMenu.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Me.oMenu = Menu
        Me.oApp = oMenu.App
        Me.oCallParams = Param

        ' La Ditta corrente va forzata solo se diversa da ""
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        '' Creo il/gli oggetto/i
        GctlTipoDoc = "" ' GESTIONE CONTROLLI IN CREATE DINAMICI
        InitializeComponent()

        ' Uses the size from the designer as the floor, so the window can be enlarged but never
        ' shrunk below its layout.
        MinimumSize = Size

        Dim strError As String = ""
        Dim NewObject As Object = Nothing
        ' Creates the entity object by name. Any failure reason comes back in strError and is
        ' shown to the user before returning False.
        If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNSUUSER", "BESUUSER", NewObject, strError, False, "", "") = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129845849632687525, "ERRORE in fase di creazione Entity:" & vbCrLf & strError))
            Return False
        End If
        oCleUser = NewObject

        ' Se indicato in menu la gestione verificherà se esiste
        ' una gestione Remota ed in questo caso avverrà un reindirizzamento
        ' a questa.
        bRemoting = Menu.Remoting("BNSUUSER", strRemoteServer, strRemotePort)
        ' The handler is attached before oCleUser.Init runs, so events the entity raises during
        ' its own initialisation already reach GestisciEventiEntity.
        AddHandler oCleUser.RemoteEvent, AddressOf GestisciEventiEntity

        ' Passes the remoting flag, server and port just read from the menu, so the entity itself
        ' decides whether to work locally or remotely.
        If oCleUser.Init(oApp, oScript, oMenu.oCleComm, "TABMAGA", bRemoting, strRemoteServer, strRemotePort) = False Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Existing bindings are cleared first, which should keep a repeated call from adding a second
    ''' binding to the same control. Each label is then given a table.column name and bound to
    ''' dcUser, so its text follows the current record.
    ''' </summary>
    Public Overridable Sub Bindcontrols()
        Try
            ' Vado a ripulire eventuali DataBinding sulla maschera
            NTSFormClearDataBinding(Me)

            Me.lbOg_telef.NTSDbField = "organig.og_telef"
            Me.lbOg_fax.NTSDbField = "organig.og_fax"
            Me.lbOg_email.NTSDbField = "organig.og_email"
            Me.lbOg_cell.NTSDbField = "organig.og_cell"
            Me.lbXx_ruolo.NTSDbField = "organig.xx_ruolo"
            Me.lbXx_azienda.NTSDbField = "organig.xx_azienda"
            Me.lbXx_nome.NTSDbField = "organig.xx_nome"
            Me.lbXx_desditt.NTSDbField = "organig.xx_desditt"

            NTSFormAddDataBinding(Me.dcUser, Me)
        Catch ex As Exception
            ' Exceptions are passed to GestError for reporting and are not rethrown to the caller.
            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    'Inizializza i controlli sulla form
    Public Overridable Sub InitControls()
        ' The custom "InitControls" script runs between the begin and end calls, so any control
        ' changes it makes are applied as one block.
        Me.InitControlsBeginEndInit(Me, False)

        ' Richiamo specifiche personalizzate
        Try
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        Me.InitControlsBeginEndInit(Me, True)
    End Sub

#End Region

#Region " Eventi maschera "
    ''' <summary>
    ''' Order matters here: controls are initialised, then data is loaded and bound, then
    ''' permissions are applied, and only then is the starting record chosen and the address
    ''' composed. Any error along the way is reported and the form stays open in whatever state was
    ''' reached.
    ''' </summary>
    Public Overridable Sub FRMSUUSER_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer = 0
        Try
            Me.InitControls()

            ' Without call parameters there is no key to load data for, so the form closes at
            ' once.
            If Me.oCallParams Is Nothing = True Then Me.Close() : Exit Sub

            ' A False result from GetDataUser also closes the form, before any table in dsUser is
            ' touched.
            If Me.oCleUser.GetDataUser(Me.oCallParams.strPar1, Me.dsUser) <> True Then
                Me.Close()
                Exit Sub

            End If

            Me.dcUser.DataSource = Me.dsUser.Tables("ORGANIG")

            ' Marks the rows as freshly loaded, so none of them counts as changed.
            Me.dsUser.AcceptChanges()

            ' Setto immagine dell'operatore
            If CLN__STD.NTSCStr(Me.dsUser.Tables("OPERAT").Rows(0).Item("OpSuImage")).Trim() <> "" Then
                Try
                    imgUser.Image = System.Drawing.Image.FromFile(Me.oMenu.getImagesDir() & Chr(92) & CLN__STD.NTSCStr(Me.dsUser.Tables("OPERAT").Rows(0).Item("OpSuImage")))
                Catch ex As Exception
                End Try
            End If

            ' Applies the menu's colour scheme to every label, button and the photo box. The
            ' second block does the same for the text colour.
            lbBack.BackColor = oMenu.oSocialColorBack
            lbCell.BackColor = oMenu.oSocialColorBack
            lbFax.BackColor = oMenu.oSocialColorBack
            lbIndirizzo.BackColor = oMenu.oSocialColorBack
            lbOg_cell.BackColor = oMenu.oSocialColorBack
            lbOg_email.BackColor = oMenu.oSocialColorBack
            lbOg_fax.BackColor = oMenu.oSocialColorBack
            lbOg_telef.BackColor = oMenu.oSocialColorBack
            lbTelefono.BackColor = oMenu.oSocialColorBack
            lbXx_azienda.BackColor = oMenu.oSocialColorBack
            lbXx_desditt.BackColor = oMenu.oSocialColorBack
            lbXx_nome.BackColor = oMenu.oSocialColorBack
            lbXx_ruolo.BackColor = oMenu.oSocialColorBack

            lbBack.ForeColor = oMenu.oSocialColorText
            lbCell.ForeColor = oMenu.oSocialColorText
            lbFax.ForeColor = oMenu.oSocialColorText
            lbIndirizzo.ForeColor = oMenu.oSocialColorText
            lbOg_cell.ForeColor = oMenu.oSocialColorText
            lbOg_email.ForeColor = oMenu.oSocialColorText
            lbOg_fax.ForeColor = oMenu.oSocialColorText
            lbOg_telef.ForeColor = oMenu.oSocialColorText
            lbTelefono.ForeColor = oMenu.oSocialColorText
            lbXx_azienda.ForeColor = oMenu.oSocialColorText
            lbXx_desditt.ForeColor = oMenu.oSocialColorText
            lbXx_nome.ForeColor = oMenu.oSocialColorText
            lbXx_ruolo.ForeColor = oMenu.oSocialColorText

            cmdEsci.Appearance.BackColor = oMenu.oSocialColorBack
            cmdNextDitta.Appearance.BackColor = oMenu.oSocialColorBack
            cmdPrevDitta.Appearance.BackColor = oMenu.oSocialColorBack

            imgUser.BackColor = oMenu.oSocialColorBack

            ' Assegno DataBinding alla maschera 
            Bindcontrols()

            ' Gestione dei permessi ( abiloitazione, visibilità, autorizare controlli )
            Me.GctlSetRoules()

            ' With several records, the first one whose codditt matches DittaCorrente becomes
            ' current. If no record matches, the position is not moved. An arrow is hidden when
            ' there is nothing in its direction. With only one record, both arrows are hidden.
            If Me.dcUser.Count > 1 Then
                For i = 0 To Me.dcUser.List.Count - 1
                    If CLN__STD.NTSCStr(CType(Me.dcUser.Item(i), System.Data.DataRowView).Item("codditt")) = DittaCorrente Then
                        Me.dcUser.Position = i : Exit For
                    End If
                Next

                If Me.dcUser.Position = 0 Then
                    Me.cmdPrevDitta.Visible = False
                End If

                If Me.dcUser.Position = Me.dcUser.Count - 1 Then
                    Me.cmdNextDitta.Visible = False
                End If
            Else
                Me.cmdNextDitta.Visible = False
                Me.cmdPrevDitta.Visible = False
            End If

            Me.ComponiIndirizzo()

        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    Public Overridable Sub FRMSUUSER_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' The image is detached from the control before it is disposed, so the control never holds
        ' a disposed image. Disposing it also releases the file that Image.FromFile opened.
        Try
            ' Rilascio immagine dell'operatore
            Dim oImg As System.Drawing.Image = Me.imgUser.Image
            Me.imgUser.Image = Nothing
            If oImg IsNot Nothing Then oImg.Dispose()

            ' Reset dei datasource
            Me.dcUser.Dispose()
            ' Errors here are swallowed, because the form is already closing.
            Me.dsUser.Dispose()

        Catch ex As Exception
            ' Sono in chiusura quindi ignoro tutto quello che salta fuori.....
        End Try

    End Sub
    ''' <summary>
    ''' Moving forward always leaves a record behind, so Previous is shown. Next is hidden on the
    ''' last record. For example, with 3 records, going from position 1 to 2 (which equals Count-1)
    ''' hides Next.
    ''' </summary>
    Public Overridable Sub cmdNextDitta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNextDitta.Click
        Try

            Me.dcUser.MoveNext()

            Me.cmdPrevDitta.Visible = True

            If Me.dcUser.Position = Me.dcUser.Count - 1 Then
                Me.cmdNextDitta.Visible = False
            Else
                Me.cmdNextDitta.Visible = True
            End If

            Me.ComponiIndirizzo()

        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' This mirrors cmdNextDitta_Click. Next is shown again, and Previous is hidden once position 0
    ''' is reached.
    ''' </summary>
    Public Overridable Sub cmdPrevDitta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevDitta.Click
        Try

            Me.dcUser.MovePrevious()

            Me.cmdNextDitta.Visible = True

            If Me.dcUser.Position = 0 Then
                Me.cmdPrevDitta.Visible = False
            Else
                Me.cmdPrevDitta.Visible = True
            End If

            Me.ComponiIndirizzo()

        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
        Try
            Me.Close()
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the multi-line address text for the current record. It returns True on success. On an
    ''' exception it reports the error and returns the default value, False.
    ''' </summary>
    Public Overridable Function ComponiIndirizzo() As Boolean
        Try
            Dim Cap As String

            Dim Citta As String

            Dim Email As String

            Dim Indirizzo As String

            Dim Prov As String

            Dim Telef As String

            Dim WebSite As String

            ' The row is taken by the binding position, so the text matches the record the bound
            ' labels show.
            Dim _row As DataRow = Me.dsUser.Tables("ORGANIG").Rows(Me.dcUser.Position)

            ' A positive an_conto selects the an_ columns. Zero, or a value that converts to zero,
            ' falls back to the tb_az columns.
            Dim _bolAnCli As Boolean = CLN__STD.NTSCInt(_row("an_conto")) > 0

            If _bolAnCli Then

                Indirizzo = CLN__STD.NTSCStr(_row("an_indir"))

                Cap = CLN__STD.NTSCStr(_row("an_cap"))

                Citta = CLN__STD.NTSCStr(_row("an_citta"))

                Prov = CLN__STD.NTSCStr(_row("an_prov"))

                Telef = CLN__STD.NTSCStr(_row("an_telef"))

                Email = CLN__STD.NTSCStr(_row("an_email"))

                WebSite = CLN__STD.NTSCStr(_row("an_website"))

            Else
                Indirizzo = CLN__STD.NTSCStr(_row("tb_azindir"))

                Cap = CLN__STD.NTSCStr(_row("tb_azcap"))

                Citta = CLN__STD.NTSCStr(_row("tb_azcitta"))

                Prov = CLN__STD.NTSCStr(_row("tb_azprov"))

                Telef = CLN__STD.NTSCStr(_row("tb_aztelef"))

                Email = CLN__STD.NTSCStr(_row("tb_azemail"))

                WebSite = CLN__STD.NTSCStr(_row("tb_azwebsite"))

            End If

            _row = Nothing

            ' Each part gets its separator only when it is not blank, so missing parts leave no
            ' empty lines or stray spaces. For example, address "Via X", postcode "00100", city
            ' "Roma" and province "RM" give "Via X", a line break, then "00100 Roma (RM)".
            If Indirizzo.Trim() <> "" Then Indirizzo += vbCrLf

            If Cap.Trim() <> "" Then Cap += " "

            If Citta.Trim() <> "" Then Citta += " "

            If Prov.Trim() <> "" Then Prov = "(" & Prov & ")" & vbCrLf

            ' The "Tel. " prefix goes through oApp.Tr, so it appears in the user's language.
            If Telef.Trim() <> "" Then Telef = oApp.Tr(Me, 129846536763629505, "Tel. ") & Telef & vbCrLf

            If Email.Trim() <> "" Then Email += vbCrLf

            If WebSite.Trim() <> "" Then WebSite += vbCrLf

            ' Dati
            Me.lbIndirizzo.Text = Indirizzo & Cap & Citta & Prov & Telef & Email & WebSite

            Return True
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function
#End Region

End Class
