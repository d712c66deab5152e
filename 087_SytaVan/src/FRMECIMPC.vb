' A window that lists records from an external application and filters them by import status and
' by date range. Init and InitVars must run before the form loads: they supply the menu, the
' application, the current company, the entity object and the connection string. On load, the
' controls are set up, the dates default to the last month, and the first query runs. After that,
' each status option and the search button rebuild the grid through CaricaDatiFiltrati and
' CollegaDtt, which share dttImpc and dcImpc.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP.PRMSETTESTP
Imports SytaVan.CLE__CLDB.CostIDB
Imports SytaVan.CLE__CLDP.PRMSET__LSTFLD
Imports System.ComponentModel.RunWorkerCompletedEventArgs

Public Class FRMECIMPC
    Inherits FRM__CHIL

    ''' <summary>
    ''' Table from the last query. It is replaced on every reload and read by CollegaDtt.
    ''' </summary>
    Public dttImpc As DataTable
    Public strDatabaseSqlConn As String = ""
    ''' <summary>
    ''' Sits between dttImpc and the grid, so that a reload can unbind and rebind the grid by
    ''' swapping sources.
    ''' </summary>
    Public dcImpc As New BindingSource
    Public oCallParams As SytaVan.CLE__CLDP
    ''' <summary>
    ''' Data-access entity. It stays Nothing until InitVars runs, so any query made before then
    ''' throws, and the error goes to GestError.
    ''' </summary>
    Public oCleImpo As CLEECIMPO = Nothing

    ''' <summary>
    ''' Sets up the form's context and always returns True. Ditta overrides the company only when it
    ''' is not empty; otherwise the application's company is used.
    ''' </summary>
    Public Function Init(ByRef Menu As SytaVan.CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As SytaVan.CLE__EVNT = Nothing) As Boolean
        Me.oMenu = Menu
        Me.oApp = oMenu.App
        oCallParams = Param
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        InitializeComponent()
        ' Read after InitializeComponent, so the window's designed size becomes the smallest size
        ' the user can shrink it to.
        Me.MinimumSize = Me.Size
        Return True
    End Function

    ''' <summary>
    ''' Keeps the entity and connection string used by every later query, and routes the entity's
    ''' RemoteEvent to GestisciEventiEntity. Calling it twice with the same entity adds a second
    ''' handler.
    ''' </summary>
    Public Overridable Sub InitVars(ByRef oCleImpo As CLEECIMPO, ByVal strDatabaseSqlConn As String)
        Me.oCleImpo = oCleImpo
        Me.strDatabaseSqlConn = strDatabaseSqlConn
        AddHandler oCleImpo.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub
    Public Overridable Sub InitControls()
        ' Lookup table for the "Tipo dato" combo. Its codes N, S, X and E are the same status
        ' codes the option buttons pass to CaricaDatiFiltrati.
        Dim dttTipoDato As New DataTable
        ' Layout is suspended here and resumed after the Try block. Because the resume is outside
        ' the Try, it still runs when setup raises an error.
        Call InitControlsBeginEndInit(Me, False)
        Try
            dttTipoDato.Columns.Add("cod", GetType(String))
            dttTipoDato.Columns.Add("val", GetType(String))
            dttTipoDato.Rows.Add("N", oApp.Tr(Me, 129612669191755743, "Da importare"))
            dttTipoDato.Rows.Add("S", oApp.Tr(Me, 129612669221912572, "Importato"))
            dttTipoDato.Rows.Add("X", oApp.Tr(Me, 129612669238475390, "Scartato"))
            dttTipoDato.Rows.Add("E", oApp.Tr(Me, 129612669257538256, "Errato"))
            ' Marks the lookup rows as unchanged before the table is bound to the combo.
            dttTipoDato.AcceptChanges()

            Call opDaImportare.NTSSetParam(oMenu, Me.opDaImportare.Text, "N")
            Call opImportato.NTSSetParam(oMenu, Me.opImportato.Text, "S")
            Call opScartato.NTSSetParam(oMenu, Me.opScartato.Text, "X")
            Call opErrato.NTSSetParam(oMenu, Me.opErrato.Text, "E")
            Call edDaData.NTSSetParam(oMenu, Me.lbDaData.Text, False)
            Call edAData.NTSSetParam(oMenu, Me.lbAData.Text, False)

            Call Me.grvImpc.NTSSetParam(oMenu, "Clienti creati da applicazione esterna")
            Call Me.codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130410954587137106, "Ditta"), 12, False)
            Call Me.td_contox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130076422734688813, "Codice Cliente App. Esterna"), 15, False)
            Call Me.td_coddestx.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130414157690427839, "Codice Destinazione App. Esterna"), 15, False)
            Call Me.td_numord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055176648091474, "Numero documento"), "0", 9, 0, 999999999)
            Call Me.td_datord.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128230023305782970, "Data ordine"), True)
            Call Me.td_datcons.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128230023306251489, "Data consegna"), True)
            Call Me.td_codpaga.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130414145334021589, "Codice pagamento"), 215)
            Call Me.td_vettor.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128371005398500000, "Vettore"), 304)
            Call Me.td_porto.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 130407310784220143, "Porto"), 225, True)
            Call Me.td_acuradi.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023230663757, "Tipo trasporto"), 1)
            Call Me.td_peso.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048471648609523, "Peso lordo"), oApp.FormatQta, 13)
            Call Me.td_pesonetto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048471621421327, "Peso netto"), oApp.FormatQta, 13)
            Call Me.td_speinc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048472591133651, "Spese di incasso"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
            Call Me.td_speimb.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048472642384963, "Spese di imballo"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
            Call Me.td_speacc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048472712386755, "Spese di trasporto"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
            Call Me.td_totdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129048472252531233, "Totale documento"), oApp.FormatImporti, 13, -9999999999D, 99999999999D)
            Call Me.td_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129048472758169177, "Note"), 0)
            Call Me.td_scorpo.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128230023235192774, "Prezzi IVA compresa"), "S", "N")
            Call Me.td_impbus.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130414169828709089, "Tipo dato"), dttTipoDato, "val", "cod")
            Call Me.td_dtimp.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130414169878552839, "Data importazione sul gestionale"), True)
            Call Me.td_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130414170292615339, "Anno doc. creato in Business"), "0", 4)
            Call Me.td_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130414170836834089, "Serie doc. creato in Business"), 1)
            Call Me.td_numord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130414171395427839, "Numero doc. creato in Business"), "0", 9)
            Call Me.td_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130407310512341663, "Note lunghe"), 250, True, True)
            Call Me.td_dtimp.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130447081623047363, "Data importazione sul gestionale"), True)

            ' The grid is made fully read-only, so the window only displays records and never
            ' edits them.
            Me.grvImpc.NTSAllowDelete = False
            Me.grvImpc.NTSAllowInsert = False
            Me.grvImpc.NTSAllowUpdate = False

            ' Runs last, so the script sees every control already configured.
            Call NTSScriptExec("InitControls", Me)
        Catch ex As Exception
            Call GestError(ex, Me)
        End Try
        Call InitControlsBeginEndInit(Me, True)
    End Sub
    Public Overridable Sub FRMECIMPC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call InitControls()
            Call ImpostaFiltriDefault()
            ' CaricaDatiFiltratiPerTipoDato returns False when the query or the binding fails, for
            ' example when InitVars was never called. In that case the window closes instead of
            ' showing an empty grid.
            If Not CaricaDatiFiltratiPerTipoDato() Then Close()
            ' Applied after the data is loaded and bound.
            Call GctlSetRoules()
        Catch ex As Exception
            Call GestError(ex, Me)
        End Try
    End Sub
    Public Overridable Sub opDaImportare_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opDaImportare.CheckedChanged
        Try
            ' Unchecking the previous option also raises CheckedChanged. This check makes sure
            ' only the newly selected option reloads, once per switch. The same pattern is used by
            ' the three handlers below.
            If opDaImportare.Checked Then
                Call CaricaDatiFiltrati("N")
            End If
        Catch ex As Exception
            Call GestError(ex, Me)
        End Try
    End Sub
    Public Overridable Sub opImportato_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opImportato.CheckedChanged
        Try
            If opImportato.Checked Then
                Call CaricaDatiFiltrati("S")
            End If
        Catch ex As Exception
            Call GestError(ex, Me)
        End Try
    End Sub
    Public Overridable Sub opScartato_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opScartato.CheckedChanged
        Try
            If opScartato.Checked Then
                Call CaricaDatiFiltrati("X")
            End If
        Catch ex As Exception
            Call GestError(ex, Me)
        End Try
    End Sub
    Public Overridable Sub opErrato_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opErrato.CheckedChanged
        Try
            If opErrato.Checked Then
                Call CaricaDatiFiltrati("E")
            End If
        Catch ex As Exception
            Call GestError(ex, Me)
        End Try
    End Sub
    Public Overridable Sub cmdCerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCerca.Click
        Try
            ' Equal dates are accepted, so an A date equal to or later than the Da date starts a
            ' search.
            If NTSCDate(edAData.Text) < NTSCDate(edDaData.Text) Then
                Call oApp.MsgBoxInfo(oApp.Tr(Me, 130414213935894589, "Il valore del filtro 'A data' non può essere minore del valore 'Da data'."))
            Else
                Call CaricaDatiFiltratiPerTipoDato()
            End If
        Catch ex As Exception
            Call GestError(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Turns the selected option into its status code and reloads. If no option is checked, the
    ''' empty string goes to the query as it is. On an exception the function returns False by
    ''' default.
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
            Call GestError(ex, Me)
        End Try
    End Function
    ''' <summary>
    ''' Reads both date boxes at query time, so the dates in effect are whatever the boxes hold now.
    ''' Edits to the dates therefore also apply to the next option switch, even without pressing
    ''' search. Returns CollegaDtt's result, or False if the fetch throws.
    ''' </summary>
    Public Overridable Function CaricaDatiFiltrati(ByVal strTipoDato As String) As Boolean
        Dim dtInizio, dtFine As New Date
        Try
            dtInizio = NTSCDate(edDaData.Text)
            dtFine = NTSCDate(edAData.Text)
            dttImpc = Me.oCleImpo.GetTestordxFiltrato(strDatabaseSqlConn, strTipoDato, dtInizio, dtFine)
            Return CollegaDtt()
        Catch ex As Exception
            Call GestError(ex, Me)
        End Try
    End Function
    Public Overridable Function CollegaDtt() As Boolean
        Try
            ' Both sources are cleared first. A query with no rows therefore leaves the grid
            ' unbound and empty, instead of still showing the previous result.
            dcImpc.DataSource = Nothing
            grImpc.DataSource = Nothing
            ' The grid is bound only when rows exist. A Nothing table and a zero-row table are
            ' handled the same way.
            If dttImpc IsNot Nothing AndAlso dttImpc.Rows.Count > 0 Then
                dcImpc.DataSource = dttImpc
                grImpc.DataSource = dcImpc
            End If
            ' Returns True whether or not rows were bound. Only an exception makes it return
            ' False, which stops the first load from closing the window over a query that simply
            ' found nothing.
            Return True
        Catch ex As Exception
            Call GestError(ex, Me)
        End Try
    End Function
    Public Overridable Sub ImpostaFiltriDefault()
        Dim dtFine As Date = Now.Date, _
            dtInizio As New Date
        Try
            ' AddMonths clamps the day to the target month's length. For example, the 31st of a
            ' month that follows a 30-day month gives the 30th, so the default range is one
            ' calendar month, not a fixed number of days.
            dtInizio = Now.Date.AddMonths(-1)
            dtFine = Now.Date
            edDaData.Text = NTSCStr(dtInizio)
            edAData.Text = NTSCStr(dtFine)
        Catch ex As Exception
            Call GestError(ex, Me)
        End Try
    End Sub
End Class
