' Sets up a child form that edits one activity record together with the operators involved in it.
' Init stores the menu, application and company, builds the form, creates the activity entity
' object and starts it on "CRACT". It also subscribes the form to the entity's remote events.
' Because InitControls and GestisciEventiEntity use oApp and oCleCrac, Init must run first.
' InitControls fills the status and activity-type lookups and sets up every editor and grid
' column. Bindcontrols maps the controls to cract columns and binds them to dcCrac, and
' GestisciEventiEntity reacts to entity events that carry a TABTACO segment.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP

Partial Public Class FRMCRCRA2
    Inherits FRM__CHIL
    '-----------------------------------------------
    '--- parametri opzionali per la connessione con il database
    '--- dataviews per il databinding delle griglie e memory tables
    '--- dichiarazioni di tabelle in memoria
    '-----------------------------------------------
    '---------------------------------------------------------------------------------------------------
#Region " Inizializzazione Form "
    '---------------------------------------------------------------------------------------------------
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        '------------------------------------------------------------------------- 
        oMenu = Menu
        ' The application object comes from the menu. An empty Ditta falls back to oApp.Ditta, so
        ' Init(menu, param) works on the application's current company while Init(menu, param,
        ' "X") works on company "X". MinimumSize is copied after InitializeComponent, so the form
        ' cannot shrink below its designed size.
        oApp = oMenu.App
        '--- parametri opzionali per la connessione con il database
        oCallParams = Param
        '-------------------------------------------------------------------------
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
        '------------------------------------------------------
        GctlTipoDoc = ""
        '------------------------------------------------------
        InitializeComponent()
        '------------------------------------------------------
        Me.MinimumSize = Me.Size
        '-------------------------------------------------------------------------
        Dim BnMsg As String = ""
        ' MyCle receives the created entity as a plain Object and BnMsg receives the failure text.
        ' On failure the dialog shows BnMsg between pipes and Init returns False before oCleCrac
        ' is assigned or the event handler is attached.
        Dim MyCle As Object = Nothing
        '-------------------------------------------------------------------------
        '--- istanzio il componente e tabelle accessorie richieste 
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, _
                        "BNCRCRAC", "BECRCRAC", MyCle, BnMsg) = False Then
            '---------------------------------------------------------------------
            oApp.MsgBoxErr(oApp.Tr(Me, 128908414616116805, _
                           "ERRORE in fase di creazione Entity:" & vbCrLf & _
                           "|" & BnMsg & "|"))
            '---------------------------------------------------------------------
            Return False
        End If
        '---------------------------------------------------------------------
        oCleCrac = DirectCast(MyCle, CLECRCRAC)
        '---------------------------------------------------------------------
        bRemoting = Menu.Remoting("BNCRCRAC", strRemoteServer, strRemotePort)
        '---------------------------------------------------------------------
        AddHandler oCleCrac.RemoteEvent, AddressOf GestisciEventiEntity
        ' ---------------------------------------
        If oCleCrac.Init(oApp, _
                     oScript, _
                     oMenu.oCleComm, _
                     "CRACT", _
                     bRemoting, _
                     strRemoteServer, _
                     strRemotePort) = False Then Return False
        '------------------------------------------------------
        Return True
    End Function
#End Region
    '-------------------------------------
#Region " Inizializzazione Controlli "
    '-------------------------------------
    '--- inizializzazione degli oggetti del form --------
    Public Overridable Sub InitControls()
        '-----------------------------------------------------------------------
        InitControlsBeginEndInit(Me, False)
        '-----------------------------------------------------------------------
        Try
            ' Any exception from the glyph assignments is swallowed here so the rest of
            ' InitControls still runs. The assignments after the failing one are skipped, so those
            ' toolbar buttons keep their previous images.
            Try

                ' Each glyph is a file name appended to oApp.ChildImageDir with a backslash, so
                ' the directory is expected without a trailing separator.
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbSalvaEsci.GlyphPath = oApp.ChildImageDir & "\save.gif"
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
            '-----------------------------------------------------------------------
            Dim dtStatToCombo As DataTable        'cbCa_Status
            ' The two status tables differ on purpose: the activity combo offers only D and E,
            ' while the operator grid column adds A. An operator row can therefore be marked
            ' annulled but the activity header cannot.
            Dim dtStatToGrid As DataTable         'cap_status
            '-----------------------------------------------------------------------
            '--caricamento di una datatable per la Combo dello status dell''attività
            '-----------------------------------------------------------------------
            dtStatToCombo = New DataTable()
            ' Both columns are strings, so the stored status is the one-letter code.
            dtStatToCombo.Columns.Add("cod", GetType(String))
            dtStatToCombo.Columns.Add("val", GetType(String))
            dtStatToCombo.Rows.Add(New Object() {"D", "Da eseguire"})
            dtStatToCombo.Rows.Add(New Object() {"E", "Eseguito/chiuso"})
            ' AcceptChanges marks the hand-built rows as unchanged, so they do not count as
            ' pending edits of the lookup table.
            dtStatToCombo.AcceptChanges()
            ' The combo shows the val text and uses the cod letter as its value. Choosing
            ' "Eseguito/chiuso" therefore yields "E".
            cbCa_status.DataSource = dtStatToCombo
            cbCa_status.DisplayMember = "val"
            cbCa_status.ValueMember = "cod"
            '-----------------------------------------------------------------------
            '--caricamento di una datatable per la Combo dello status di ogni operatore coinvolto
            '-----------------------------------------------------------------------
            dtStatToGrid = New DataTable()
            dtStatToGrid.Columns.Add("cod", GetType(String))
            dtStatToGrid.Columns.Add("val", GetType(String))
            dtStatToGrid.Rows.Add(New Object() {"D", "Da eseguire"})
            dtStatToGrid.Rows.Add(New Object() {"E", "Eseguito/chiuso"})
            dtStatToGrid.Rows.Add(New Object() {"A", "Annullato/non eseguito"})
            dtStatToGrid.AcceptChanges()
            '-----------------------------------------------------------------------
            '--caricamento dati tabella: TipoAttivita per la Combo dei Tipi attività
            '-----------------------------------------------------------------------
            oCleCrac.GetTaco(dsTaco)
            ' Renaming the loaded columns to cod and val gives the activity-type combo the same
            ' member names as the two status tables.
            dsTaco.Tables("TABTACO").Columns("tb_codtaco").ColumnName = "cod"
            dsTaco.Tables("TABTACO").Columns("tb_destaco").ColumnName = "val"
            ' A placeholder row is inserted at position 0, so it is the first entry shown. Its
            ' code is 0, which means that code 0 stands for "no activity type chosen".
            dsTaco.Tables("TABTACO").Rows.InsertAt(dsTaco.Tables("TABTACO").NewRow(), 0)
            dsTaco.Tables("TABTACO").Rows(0).Item("cod") = 0
            dsTaco.Tables("TABTACO").Rows(0).Item("val") = oApp.Tr(Me, 129848522126520213, _
                                                          "--- Selezionare una valore ---")
            ' AcceptChanges is called after the placeholder is added, so the inserted row is not
            ' treated as a new record of TABTACO.
            dsTaco.Tables("TABTACO").AcceptChanges()
            cbCa_codtaco.DataSource = dsTaco.Tables("TABTACO")
            cbCa_codtaco.ValueMember = "cod"
            cbCa_codtaco.DisplayMember = "val"
            '----------------------------------------------------------------------
            edCa_altrep.NTSSetParam(oMenu, oApp.Tr(Me, 128910695455806880, "Altre persone coinvolte"), 255, True)
            ' The numeric argument passed to these text editors matches the column widths noted
            ' beside them, for example 50 for ca_luogo. Note uses 0.
            edCa_persona.NTSSetParam(oMenu, oApp.Tr(Me, 128910695455826410, "Persona del lead"), 40, True)
            edCa_luogo.NTSSetParam(oMenu, oApp.Tr(Me, 128910695455845940, "Luogo attività"), 50, True)    '/ca_luogo      char 50
            edCa_codoppo.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128910695455885000, "Codice opportunità"), 312)
            cbCa_codtaco.NTSSetParam(oApp.Tr(Me, 128910695455924061, "Tipo Attività"))
            cbCa_status.NTSSetParam(oApp.Tr(Me, 128910695455924060, "Status"))
            edCa_codlead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128910695455963120, "Codice lead"), 14)
            edCa_oggetto.NTSSetParam(oMenu, oApp.Tr(Me, 128910695455982650, "Oggetto"), 255, False)
            edCa_note.NTSSetParam(oMenu, oApp.Tr(Me, 128910695456021710, "Note"), 0)      '/ca_note
            '-----------------------------------
            edCa_dataes.NTSSetParam(oMenu, oApp.Tr(Me, 128910858138419900, "Data esecuzione"), True)     '/ca_dataes date
            '---
            edCa_codcamp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130033263574162406, "Codice campagna"), 74)
            '----------------------------
            edXx_oraes.NTSSetParam(oMenu, oApp.Tr(Me, 128910858138439430, "Ora esecuzione"), "00.00")
            ' The date and time of the planned execution are split across two editors:
            ' edCa_dataprev holds the date and edXx_oraprev holds the hour in "00.00" format. The
            ' same split applies to execution with edCa_dataes and edXx_oraes.
            edCa_dataprev.NTSSetParam(oMenu, oApp.Tr(Me, 128910858138449195, "Data prevista"), True)   '/ca_dataprev date
            edXx_oraprev.NTSSetParam(oMenu, oApp.Tr(Me, 128910858138468725, "Ora previsita"), "00.00")
            ' The planned duration uses the same "00.00" format as the hour editors.
            edXx_temppr.NTSSetParam(oMenu, oApp.Tr(Me, 128910866774605430, "Tempo previsto"), "00.00")   'XX_TEMPPR    num    9 
            '------------------------------------
            edCa_tdanno.NTSSetParam(oMenu, oApp.Tr(Me, 128925768984946520, "Anno offerta"), "0", 4, 0, 2099)
            ' The series length comes from SerieMaxLen rather than a fixed number.
            edCa_tdserie.NTSSetParam(oMenu, oApp.Tr(Me, 128925768760800710, "Serie offerta"), SerieMaxLen, True)
            ' Number and version of the offer follow the same numeric pattern, with format "0",
            ' nine digits and upper value 999999999. The year above follows it with four digits
            ' and 2099.
            edCa_tdnumord.NTSSetParam(oMenu, oApp.Tr(Me, 128925769282359125, "Numero offerta"), "0", 9, 0, 999999999)
            edCa_tdvers.NTSSetParam(oMenu, oApp.Tr(Me, 128925769429703210, "Versione offerta"), "0", 9, 0, 999999999)
            '------------------------------------
            edCa_organig.NTSSetParam(oMenu, oApp.Tr(Me, 130474898360053273, "Referente"), "0", 9, 0, 999999999)
            '------------------------------------
            edCa_organig.NTSSetParamZoom("ZOOMORGANIG")
            ' The referent editor and the offer number editor get zoom lookups, set after their
            ' basic parameters.
            edCa_tdnumord.NTSSetParamZoom("ZOOMTESTOFF")
            '---
            grvCractop.NTSSetParam(oMenu, oApp.Tr(Me, 128910858128645135, "Operatori coinvolti"))
            ' The operator column is a string of width 20 and gets its zoom key below, after its
            ' parameters are set.
            cap_opcrmincpr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128911026847972510, "Operatore coinvolto"), 20)    '       /cap_opcrmincpr  
            '---
            cap_status.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128911027402888165, "Status operatore coinvolto"), dtStatToGrid, "val", "cod")    '                /cap_status  CHAR 1
            '----------------------------
            cap_dataes.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128911027572076555, "Data eseguito"), True)    '/cap_dataes   DAT 8
            '----------------------------
            xxo_oraes.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128911027599027955, "Ora eseguito"), "00.00", 5)    '                /xxo_oraes
            '----------------------------
            xxo_tempes.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128911027609271440, "Tempo impiegato"), "00.00", 9)    '                /xxo_tempes
            '----------------------------
            xxo_nomeoperatore.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128911027609275440, "Nome operatore"), , True)    '                /xxo_nomeoperatore
            ' The grid's status column uses the three-value table built above, again showing val
            ' and storing cod.
            cap_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128913423848099390, "Note"), , True, True)               ' /cap_note
            '----------------------------
            cap_opcrmincpr.NTSSetParamZoom("ZOOMOPERAT")
            '-----------------------------------------------------------------------	
            NTSScriptExec("InitControls", Me)
            '-----------------------------------------------------------------------	
        Catch ex As Exception
            '-----------------------------------------------------------------------	
            Dim mErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            '-----------------------------------------------------------------------
        End Try
        '-----------------------------------------------------------------------
        InitControlsBeginEndInit(Me, True)
        '-----------------------------------------------------------------------
    End Sub
#End Region
    '-------------------------------------
#Region " Imposta il DataBinding "
    '-------------------------------------
    Public Overridable Sub Bindcontrols()
        ' Errors raised while binding are logged through GestError and not rethrown, so the caller
        ' continues with whatever bindings were set.
        Try
            ' Existing bindings are cleared first, so calling Bindcontrols again rebinds from
            ' scratch instead of adding to old bindings.
            NTSFormClearDataBinding(Me)
            '-------------------------------------------------------------
            edCa_altrep.NTSDbField = "cract.ca_altrep"          'CA_ALTREP    CHAR 255
            ' All fields point at the cract table, the same name as the one passed to
            ' oCleCrac.Init.
            edCa_persona.NTSDbField = "cract.ca_persona"         'CA_PERSONA   CHAR 40 
            edCa_luogo.NTSDbField = "cract.ca_luogo"            'CA_LUOGO     CHAR 50
            '----------------
            edCa_codoppo.NTSDbField = "cract.ca_codoppo"
            ' Code editors are paired with labels bound to the matching xx_ column, here
            ' xx_codoppo beside ca_codoppo. The same pairing repeats for lead, campaign and
            ' referent.
            lbXx_codoppo.NTSDbField = "cract.xx_codoppo"
            '----------------
            cbCa_status.NTSDbField = "cract.ca_status"
            '----------------
            cbCa_codtaco.NTSDbField = "cract.ca_codtaco"        'CA_CODTACO
            '----------------
            edCa_codlead.NTSDbField = "cract.ca_codlead"        'CA_CODLEAD   NUM 9
            edCa_oggetto.NTSDbField = "cract.ca_oggetto"
            ' The label for the lead is bound to xx_codlead, next to edCa_codlead, which holds the
            ' numeric lead code.
            lbXx_codlead.NTSDbField = "cract.xx_codlead"
            '------------------------------------
            edCa_codcamp.NTSDbField = "cract.ca_codcamp"               'ca_codcamp
            lbXx_codcamp.NTSDbField = "cract.xx_codcamp"
            '----------------
            edCa_note.NTSDbField = "cract.ca_note"
            '---
            edCa_dataes.NTSDbField = "cract.ca_dataes"         '/CA_DATAES   DAT 8
            ' Hours and planned time are bound to xx_ columns, while the dates stay on ca_
            ' columns.
            edXx_oraes.NTSDbField = "cract.xx_oraes"
            edCa_dataprev.NTSDbField = "cract.ca_dataprev"       'CA_DATAPREV  DATE 10
            edXx_oraprev.NTSDbField = "cract.xx_oraprev"
            edXx_temppr.NTSDbField = "cract.xx_temppr"        'XX_TEMPPR    NUM    9 
            '------------------------------
            edCa_tdanno.NTSDbField = "cract.ca_tdanno"       'ca_tdanno numero(4)
            edCa_tdserie.NTSDbField = "cract.ca_tdserie"      'ca_tdserie char(10)
            edCa_tdnumord.NTSDbField = "cract.ca_tdnumord"    'ca_tdnumord numero(9)
            edCa_tdvers.NTSDbField = "cract.ca_tdvers"        'ca_tdvers numero(9)
            '----------------------------------
            edCa_organig.NTSDbField = "cract.ca_organig"
            ' All NTSDbField values are assigned before NTSFormAddDataBinding below, which binds
            ' the form to dcCrac as it is when Bindcontrols is called.
            lbXx_organig.NTSDbField = "cract.xx_organig"
            '--- Datasources e databinding controlli ---
            '-------------------------------------------
            NTSFormAddDataBinding(dcCrac, Me)
        Catch ex As Exception
            ' The error text returned by GestError is kept in a local and not used further.
            Dim mErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region
    '---------------------------------------------------------------------------------------------------
#Region " GestisciEventiEntity "
    '---------------------------------------------------------------------------------------------------	
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs)
        '-----------------------------------------------------------------------	
        Dim xx As Integer = 0
        ' Events not thrown for this form are dropped before the base handler runs, so the base
        ' class only sees this form's events.
        Dim i As Integer = 0
        '-----------------------------------------------------------------------	
        If Not IsMyThrowRemoteEvent() Then Exit Sub
        '-----------------------------------------------------------------------	
        MyBase.GestisciEventiEntity(sender, e)
        '-----------------------------------------------------------------------	
        Try
            '-----------------------------------------------------------------------	
            If e.TipoEvento.Trim.Length < 10 Then Exit Sub
            ' TipoEvento may hold several segments separated by "|". For example
            ' "TABTACO..:1|OTHERTAB..:2" splits into two segments, and only the first one matches
            ' below.
            Dim sArray() As String = e.TipoEvento.Split("|"c)
            '-----------------------------------------------------------------------	
            For i = 0 To sArray.Length - 1
                ' Only the first ten characters of each segment are compared, and "TABTACO..:" is
                ' exactly ten characters long. A trimmed event shorter than ten characters has
                ' already left the method.
                Dim Tb As String = sArray(i).Substring(0, 10)
                ' Only one prefix is handled, and segments with any other prefix are ignored.
                Select Case Tb
                    ' The call runs once per matching segment, so an event with two TABTACO
                    ' segments triggers it twice.
                    Case "TABTACO..:" : edCacodtacoValidatedAndChanged()
                End Select
            Next
            '-----------------------------------------------------------------------	
        Catch ex As Exception
            '-----------------------------------------------------------------------	
            Dim mErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            '-----------------------------------------------------------------------	
        End Try
        '-----------------------------------------------------------------------	
    End Sub
#End Region
End Class
