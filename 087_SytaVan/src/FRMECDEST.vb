' Shows a read-only grid of destination records created by an external application, filtered by
' one import-status code and a date range. Init stores the menu, application, call parameters and
' company, then builds the designer controls. InitVars must run before the form loads, because
' every reload queries through the CLEECIMPO entity and connection string it supplies. On load the
' controls are configured, the range is set to the last month and data is fetched for the checked
' status option, and the form closes if that fetch fails. Status option changes and the search
' button reload through CaricaDatiFiltrati, which replaces dttDest and rebinds grDest through
' dcDest.
Partial Public Class FRMECDEST
    Inherits FRM__CHIL
    ''' <summary>
    ''' Latest query result, replaced on every reload and bound to the grid only when it has at
    ''' least one row.
    ''' </summary>
    Public dttDest As DataTable
    Public strDatabaseSqlConn As String = ""
    ''' <summary>
    ''' Sits between dttDest and grDest, and CollegaDtt clears and reassigns it on each reload.
    ''' </summary>
    Public dcDest As New System.Windows.Forms.BindingSource
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Stays Nothing until InitVars runs, so a reload before then throws inside the try and is
    ''' reported through GestError.
    ''' </summary>
    Public oCleImpo As CLEECIMPO = Nothing

    ''' <summary>
    ''' Always returns True, and any exception propagates to the caller.
    ''' </summary>
    Public Function Init( _
        ByRef Menu As CLE__MENU, _
        ByRef Param As CLE__CLDP, _
        Optional ByVal Ditta As String = "", _
        Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta argument falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        InitializeComponent()
        ' Read after InitializeComponent, so the designer size becomes the smallest size the user
        ' can resize to.
        Me.MinimumSize = Me.Size
        Return True
    End Function


    Public Overridable Sub InitVars(ByRef oCleImpo As CLEECIMPO, ByVal strDatabaseSqlConn As String)
        Me.oCleImpo = oCleImpo
        Me.strDatabaseSqlConn = strDatabaseSqlConn
        ' Events raised by the entity are routed to GestisciEventiEntity on this form.
        AddHandler oCleImpo.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub


    Public Overridable Sub InitControls()
        Dim dttTipoRecord As New System.Data.DataTable
        ' Paired with the call that passes True after the try, and that call still runs after an
        ' error because the catch does not rethrow.
        Me.InitControlsBeginEndInit(Me, False)
        Try
            'inizilizzazione delle DataTable. 
            dttTipoRecord.Columns.Add("cod", GetType(String))
            dttTipoRecord.Columns.Add("val", GetType(String))
            dttTipoRecord.Rows.Add(New Object() {"N", oApp.Tr(Me, 129612669191755743, "Da importare")})
            dttTipoRecord.Rows.Add(New Object() {"S", oApp.Tr(Me, 129612669221912572, "Importato")})
            dttTipoRecord.Rows.Add(New Object() {"X", oApp.Tr(Me, 129612669238475390, "Scartato")})
            dttTipoRecord.Rows.Add(New Object() {"E", oApp.Tr(Me, 129612669257538256, "Errato")})
            dttTipoRecord.AcceptChanges()

            grvDest.NTSSetParam(oMenu, "Destinazioni create da applicazione esterna")
            edDaData.NTSSetParam(oMenu, lbDaData.Text, False)
            edAData.NTSSetParam(oMenu, lbAData.Text, False)
            ' Each option button carries the same status code that CaricaDatiFiltratiPerTipoDato
            ' maps it to, so the two must change together.
            opDaImportare.NTSSetParam(oMenu, opDaImportare.Text, "N")
            opImportato.NTSSetParam(oMenu, opImportato.Text, "S")
            opScartato.NTSSetParam(oMenu, opScartato.Text, "X")
            opErrato.NTSSetParam(oMenu, opErrato.Text, "E")
            dd_contox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130411010343275193, "Codice Cliente App. Esterna"), 15, False)
            dd_coddestx.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130411010323743818, "Codice Destinazione App. Esterna"), 15, False)
            dd_inddest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130411010294524881, "Indirizzo"), 70, True)
            dd_capdest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130411010244680812, "CAP"), 9, True)
            dd_locdest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130411010224368182, "Città"), 50, True)
            dd_prodest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130411010204836807, "Provincia"), 2, True)
            dd_stato.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130411010184211675, "Stato"), 3, True)
            dd_telef.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130411010159680268, "Telefono"), 18, True)
            dd_faxtlx.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130411010141398901, "Fax"), 18, True)
            dd_email.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130411010118742506, "Email"), 100, True)
            dd_codzona.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130411010070773449, "Zona geografica"), 306)
            dd_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130411010051398325, "Note lunghe"), 250, True, True)
            dd_vett.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130411010034991970, "Vettore"), 304)
            dd_impbus.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130499025788472121, "Tipo dato"), dttTipoRecord, "val", "cod")
            dd_dtimp.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130411009996710475, "Data importazione sul gestionale"), True)
            dd_conto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130411009972960323, "Codice Cliente attribuito da Business"), 7)
            dd_coddest.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130411009958428980, "Codice Destinazione  attribuito da Busines"), 8)

            ' The grid is view-only, so the result table is never edited from this form.
            grvDest.NTSAllowDelete = False
            grvDest.NTSAllowInsert = False
            grvDest.NTSAllowUpdate = False

            'Esecuzione Script
            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Order matters: the controls must be set up and the default dates written before the first
    ''' query reads the date editors.
    ''' </summary>
    Public Overridable Sub FRMECDEST_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            InitControls()
            ImpostaFiltriDefault()

            ' A False result, which includes a caught exception, closes the form before the grid
            ' rules are applied.
            If Not CaricaDatiFiltratiPerTipoDato() Then
                Me.Close()
            End If
            GctlSetRoules()
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub opDaImportare_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opDaImportare.CheckedChanged
        Try
            ' CheckedChanged also fires on the button being unchecked, and this test makes one
            ' switch between options run a single query.
            If opDaImportare.Checked Then
                CaricaDatiFiltrati("N")
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub opImportato_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opImportato.CheckedChanged
        Try
            If opImportato.Checked Then
                CaricaDatiFiltrati("S")
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub opScartato_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opScartato.CheckedChanged
        Try
            If opScartato.Checked Then
                CaricaDatiFiltrati("X")
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub opErrato_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opErrato.CheckedChanged
        Try
            If opErrato.Checked Then
                CaricaDatiFiltrati("E")
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdCerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCerca.Click
        Try

            ' For example, a range from 10 March to 5 March shows the message and leaves the
            ' current grid unchanged.
            If NTSCDate(edAData.Text) < NTSCDate(edDaData.Text) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130414213935894589, "Il valore del filtro 'A data' non può essere minore del valore 'Da data'."))
                Exit Sub
            End If

            CaricaDatiFiltratiPerTipoDato()

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Maps the checked option to its status code. If no option is checked, an empty code is passed
    ''' on. The result is False when an exception is caught.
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
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' The dates are read from the editors on each call, so option changes use whatever range is
    ''' currently typed. The result comes from CollegaDtt, or is False after a caught exception.
    ''' </summary>
    Public Overridable Function CaricaDatiFiltrati(ByVal strTipoDato As String) As Boolean
        Dim dataDal As Date = Nothing
        Dim dataAl As Date = Nothing
        Try
            dataDal = NTSCDate(Me.edDaData.Text)
            dataAl = NTSCDate(Me.edAData.Text)
            dttDest = oCleImpo.GetDestdivxFiltrato(strDatabaseSqlConn, strTipoDato, dataDal, dataAl)
            Return CollegaDtt()

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function


    Public Overridable Function CollegaDtt() As Boolean
        Try
            ' Both sources are cleared first, so a null or empty result leaves the grid blank
            ' instead of showing rows from the previous query.
            Me.dcDest.DataSource = Nothing
            Me.grDest.DataSource = Nothing

            If dttDest IsNot Nothing AndAlso dttDest.Rows.Count > 0 Then
                Me.dcDest.DataSource = Me.dttDest
                Me.grDest.DataSource = Me.dcDest
            End If

            ' Returns True even when nothing was bound, so an empty result does not close the form
            ' on load.
            Return True
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub ImpostaFiltriDefault()

        Dim DataOdierna As DateTime = Now.Date
        Dim dataDal As Date = Nothing
        Dim dataAl As Date = Nothing
        Try
            ' For example, on 15 May the range is 15 April to 15 May, and on 31 March AddMonths
            ' clamps the start to the last day of February.
            dataDal = Now.Date.AddMonths(-1)
            dataAl = Now.Date
            Me.edDaData.Text = NTSCStr(dataDal)
            Me.edAData.Text = NTSCStr(dataAl)

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


End Class
