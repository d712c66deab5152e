''' <summary>
''' Shows, in a read-only grid, the customer records created by an external application, filtered by
''' an import status code and a date range. Init stores the menu, the application object and the
''' company, and InitVars must come next with the CLEECIMPO object and its connection string,
''' because every load goes through it. On Load the controls are configured, the default dates are
''' set, and the records for the checked status are loaded. Checking another option, or pressing
''' Cerca, reloads through CaricaDatiFiltrati. That method asks GetAnagraxFiltrato for a new
''' DataTable and rebinds it to the grid in CollegaDtt.
''' </summary>
Public Class FRMECCLIE
    Inherits FRM__CHIL
    ''' <summary>
    ''' Replaced by each call to CaricaDatiFiltrati and bound to the grid through dcClie only when
    ''' it holds rows.
    ''' </summary>
    Public dttClie As DataTable
    ''' <summary>
    ''' Passed unchanged to GetAnagraxFiltrato on every load, so it must be set by InitVars before
    ''' the form loads.
    ''' </summary>
    Public strDatabaseSqlConn As String = ""
    Public dcClie As BindingSource = New BindingSource
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Stays Nothing until InitVars runs, and CaricaDatiFiltrati dereferences it, so a load before
    ''' InitVars raises an exception that GestError reports.
    ''' </summary>
    Public oCleImpo As CLEECIMPO = Nothing
#Region " Codice generato da Progettazione Windows Form "

    ''' <summary>
    ''' When Ditta is empty, the company falls back to oApp.Ditta. MinimumSize is set after
    ''' InitializeComponent, so the designer size becomes the smallest size the user can resize to.
    ''' The function always returns True.
    ''' </summary>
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
        Me.MinimumSize = Me.Size

        Return True

    End Function

    ''' <summary>
    ''' Besides storing the data object and the connection string, this routes oCleImpo's
    ''' RemoteEvent to GestisciEventiEntity.
    ''' </summary>
    Public Overridable Sub InitVars(ByRef oCleImpo As CLEECIMPO, ByVal strDatabaseSqlConn As String)
        Me.oCleImpo = oCleImpo
        Me.strDatabaseSqlConn = strDatabaseSqlConn
        AddHandler oCleImpo.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

#End Region

#Region " Adapter "

    Public Overridable Sub InitControls()
        ' Lookup table for the an_impbus combo, with code and caption columns holding the same
        ' four status codes the option buttons pass to CaricaDatiFiltrati.
        Dim dttTipoRec As New DataTable

        ' Paired with the call that passes True after the Try block, so the closing call runs even
        ' when configuration fails and the error is reported.
        InitControlsBeginEndInit(Me, False)
        Try
            With dttTipoRec
                .Columns.Add("cod", GetType(String))
                .Columns.Add("val", GetType(String))
                .Rows.Add(New Object() {"N", oApp.Tr(Me, 129612669191755743, "Da importare")})
                .Rows.Add(New Object() {"S", oApp.Tr(Me, 129612669221912572, "Importato")})
                .Rows.Add(New Object() {"X", oApp.Tr(Me, 129612669238475390, "Scartato")})
                .Rows.Add(New Object() {"E", oApp.Tr(Me, 129612669257538256, "Errato")})
                ' Marks the lookup rows as unchanged, so they hold no pending additions when the
                ' combo uses them.
                .AcceptChanges()
            End With

            grvClie.NTSSetParam(oMenu, "Clienti creati da applicazione esterna")
            edDaData.NTSSetParam(oMenu, lbDaData.Text, False)
            edAData.NTSSetParam(oMenu, lbAData.Text, False)
            ' The value given to each option is the same status code its CheckedChanged handler
            ' and CaricaDatiFiltratiPerTipoDato use.
            opDaImportare.NTSSetParam(oMenu, opDaImportare.Text, "N")
            opImportato.NTSSetParam(oMenu, opImportato.Text, "S")
            opScartato.NTSSetParam(oMenu, opScartato.Text, "X")
            opErrato.NTSSetParam(oMenu, opErrato.Text, "E")

            an_contox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130076422734688813, "Codice Cliente App. Esterna"), 15, False)
            an_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130076422989838531, "Descrizione 1 Ragione Sociale"), 50, False)
            an_descr2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129990215218867897, "Descrizione 2 Ragione Sociale"), 50, True)
            an_cognome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129984874332854983, "Cognome"), 30, True)
            an_nome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129990215378081812, "Nome"), 30, True)
            an_persfg.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130076420349279061, "Persona Fisica/Giuridica"), 1, False)
            an_codfis.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130235298264098701, "Codice fiscale"), 16, True)
            an_pariva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130407261888984071, "Partita IVA"), 11, True)
            an_sesso.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130407263598671571, "Sesso"), 1, False)
            an_datnasc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130407263634921571, "Data di nascita"), True)
            an_citnasc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130407263649296571, "Città di nascita"), 50, True)
            an_pronasc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130407263808671571, "Provincia di nascita"), 2, True)
            an_stanasc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130407264236952821, "Stato di nascita"), 3, True)
            an_indir.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130407265090077821, "Indirizzo"), 70, True)
            an_cap.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130407265365077821, "CAP"), 9, True)
            an_citta.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130447081279759522, "Città"), 50, True)
            an_prov.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130407265818046571, "Provincia"), 2, True)
            an_stato.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130407267871532827, "Stato"), 3, True)
            an_telef.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130407268059662643, "Telefono"), 18, True)
            an_faxtlx.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130407268482173459, "Fax"), 18, True)
            an_email.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130407268716085697, "Email"), 100, True)
            an_codese.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130407268990467421, "Codice esenzione IVA"), 110)

            an_codpag.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128370191677890000, "Codice pagamento"), 215)
            an_zona.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128365902169492000, "Zona geografica"), 306)
            an_categ.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128365902170584000, "Categoria"), 81)
            an_codcana.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128365902172300000, "Canale di vendita"), 75)
            an_codling.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128738065710686000, "Lingua cliente"), 191)
            an_listino.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128365902172612000, "Listino"), 193)
            an_clascon.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128365902171676000, "Classe di sconto"), 138)

            an_note2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130407310512341663, "Note lunghe"), 250, True, True)

            an_porto.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 130407310784220143, "Porto"), 225, True)
            an_vett.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128371005398500000, "Vettore"), 304)
            an_impbus.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130499025840191864, "Tipo dato"), dttTipoRec, "val", "cod")
            an_dtimp.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130447081518357853, "Data importazione sul gestionale"), True)
            an_conto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128738065537214000, "Codice cliente attribuito da Business"), 7)

            ' Insert, update and delete are all disabled, so the grid only displays records.
            grvClie.NTSAllowDelete = False
            grvClie.NTSAllowInsert = False
            grvClie.NTSAllowUpdate = False

            ' Runs any script hooked to InitControls after the standard configuration, so it can
            ' override those settings.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch e As Exception

            GestError(e, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' InitControls must run first, then the filter fields must be filled, because the load reads
    ''' the date edits. If CaricaDatiFiltratiPerTipoDato returns False, including after an error it
    ''' has already reported, the form closes before the rules are applied.
    ''' </summary>
    Public Overridable Sub FRMECCLIE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()
            ImpostaFiltriDefault()
            If Not CaricaDatiFiltratiPerTipoDato() Then Me.Close()
            GctlSetRoules()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both on the option being cleared and on the one being checked. The
    ''' Checked test makes each switch load only once. For example, moving from "Da importare" to
    ''' "Importato" raises two events, but only this pair's second handler loads "S".
    ''' </summary>
    Public Overridable Sub opDaImportare_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opDaImportare.CheckedChanged
        Try
            If opDaImportare.Checked Then
                CaricaDatiFiltrati("N")
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub opImportato_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opImportato.CheckedChanged
        Try
            If opImportato.Checked Then
                CaricaDatiFiltrati("S")
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub opScartato_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opScartato.CheckedChanged
        Try
            If opScartato.Checked Then
                CaricaDatiFiltrati("X")
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub opErrato_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opErrato.CheckedChanged
        Try
            If opErrato.Checked Then
                CaricaDatiFiltrati("E")
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdCerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCerca.Click
        Try
            ' Rejects a range whose end precedes its start and keeps the current grid. Only the
            ' Cerca button makes this check; the option handlers load with whatever dates are
            ' entered.
            If NTSCDate(edAData.Text) < NTSCDate(edDaData.Text) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130414213935894589, "Il valore del filtro 'A data' non può essere minore del valore 'Da data'."))
                Return
            End If
            CaricaDatiFiltratiPerTipoDato()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Translates the checked option into its status code. If no option is checked, an empty code
    ''' is passed on. When an exception is reported, the function returns the Boolean default,
    ''' False.
    ''' </summary>
    Public Overridable Function CaricaDatiFiltratiPerTipoDato() As Boolean
        Dim strTipoDato As String = ""
        Try
            If opDaImportare.Checked Then
                strTipoDato = "N"
            ElseIf opImportato.Checked Then
                strTipoDato = "S"
            ElseIf opScartato.Checked Then
                strTipoDato = "X"
            ElseIf opErrato.Checked Then
                strTipoDato = "E"
            End If
            Return CaricaDatiFiltrati(strTipoDato)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Both dates are reread from the edit text on every call, so a status change also applies any
    ''' dates typed since the last search.
    ''' </summary>
    Public Overridable Function CaricaDatiFiltrati(ByVal strTipoDato As String) As Boolean
        Dim DataDa As DateTime = Nothing
        Dim DataA As DateTime = Nothing
        Try
            DataDa = NTSCDate(edDaData.Text)
            DataA = NTSCDate(edAData.Text)
            Me.dttClie = oCleImpo.GetAnagraxFiltrato(strDatabaseSqlConn, strTipoDato, DataDa, DataA)
            Return Me.CollegaDtt()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function CollegaDtt() As Boolean
        Try
            ' Both bindings are cleared first, so the grid releases the previous table. A Nothing
            ' or empty result leaves the grid with no data source rather than an empty table, and
            ' the method still returns True.
            dcClie.DataSource = Nothing
            grClie.DataSource = Nothing
            If Not Me.dttClie Is Nothing AndAlso Me.dttClie.Rows.Count > 0 Then
                dcClie.DataSource = Me.dttClie
                grClie.DataSource = dcClie
            End If
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' The default range runs from one month before today to today. AddMonths clamps to the end of
    ''' the month, so on the 31st of a month that follows a 30-day month it gives the 30th.
    ''' </summary>
    Public Overridable Sub ImpostaFiltriDefault()
        Dim dataAttuale As DateTime = Now.Date
        Dim DataDa As DateTime = Nothing
        Dim DataA As DateTime = Nothing
        Try
            DataDa = Now.Date.AddMonths(-1)
            DataA = Now.Date
            edDaData.Text = NTSCStr(DataDa)
            edAData.Text = NTSCStr(DataA)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
