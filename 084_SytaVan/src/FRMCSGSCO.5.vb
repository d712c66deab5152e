' Prepares the contract maintenance window and fills its fixed choice lists. Init links the form
' to the menu, application and call parameters and picks the working company. It then builds the
' designer controls, loads the business-logic entity by library name and attaches its event
' handler before initializing it. CaricaCombo binds six combo boxes to in-memory code/description
' tables for contract and row fields. It depends on Init having run, because the combo boxes come
' from InitializeComponent and its error path uses oApp.
Imports SytaVan.CLN__STD

Partial Public Class FRMCSGSCO
    Inherits SytaVan.FRM__CHIL

    'ASSEGNATE DALLA FUNZIONE CHIAMANTE
    Public oCleGsco As CLECSGSCO    'entity principale utilizzata dalla maschera
    ''' <summary>
    ''' Init stores this exactly as received; nothing else in this file reads it.
    ''' </summary>
    Public oCallParams As CLE__CLDP   'parametri assegnati dalla funzione chiamante
    '---------------------------

#Region " Codice generato da Progettazione Windows Form "

#End Region

    ''' <summary>
    ''' Returns False at the first step that fails (library load or the entity's own Init) and True
    ''' only when both succeed.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty company falls back to the application's one, so Init(menu, p) works on
        ' oApp.Ditta, while Init(menu, p, "X") works on "X".
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        InitializeComponent()

        ' Read after InitializeComponent, so the designed size becomes the smallest size the user
        ' can resize to.
        Me.MinimumSize = Me.Size

        ' Istanzio componente BusinessLogic
        Dim strErrore As String = ""
        Dim oTmpObject As Object = Nothing

        ' On failure strErrore holds the reason, which is appended to the translated message
        ' before returning.
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCSGSCO", "BECSGSCO", oTmpObject, strErrore, False, "", "") = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128550728307822408, "ERRORE in fase di creazione Entity:" & vbCrLf) & strErrore)
            Return False
        End If

        ' Late-bound assignment from Object, so the loaded object must actually be a CLECSGSCO.
        oCleGsco = oTmpObject

        ' The remoting flag and the server and port fields used here are handed on to the entity's
        ' Init below.
        bRemoting = Menu.Remoting("BNCSGSCO", strRemoteServer, strRemotePort)

        ' Attached before the entity's Init, so any event raised during that call already reaches
        ' GestisciEventiEntity.
        AddHandler oCleGsco.RemoteEvent, AddressOf GestisciEventiEntity

        If oCleGsco.Init(oApp, oScript, oMenu.oCleComm, "NNCONTRAS", bRemoting, strRemoteServer, strRemotePort) = False Then Return False
        ' The entity works on the window's company from the start (its settings, new contracts).
        oCleGsco.strDittaCorrente = DittaCorrente

        Return True

    End Function


    ''' <summary>
    ''' In each table "cod" is the value the combo stores through ValueMember and "val" is the text
    ''' shown through DisplayMember.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim dtnnc_durata As System.Data.DataTable
        Dim dtnnc_status As New System.Data.DataTable
        Dim dtnnc_tpdetcan As New System.Data.DataTable
        dtnnc_durata = New System.Data.DataTable
        Dim dtnnr_periodfc As New System.Data.DataTable
        Dim dtnnr_statusp As New System.Data.DataTable
        Dim dtnnr_tpdetcan As New System.Data.DataTable

        Dim currerr As Exception
        Dim CurrErrLocMarker As String

        Try

            dtnnc_status.Columns.Add("cod", GetType(String))
            dtnnc_status.Columns.Add("val", GetType(String))
            dtnnc_status.Rows.Add(New Object() {"C", "In corso"})
            dtnnc_status.Rows.Add(New Object() {"A", "In corso di attivazione"})
            dtnnc_status.Rows.Add(New Object() {"S", "Sospeso"})
            dtnnc_status.Rows.Add(New Object() {"D", "Disdettato"})
            dtnnc_status.Rows.Add(New Object() {"Z", "Scaduto"})
            dtnnc_status.Rows.Add(New Object() {"X", "Sostituito"})
            ' Marks the rows as unchanged, so the list starts with no pending row states.
            dtnnc_status.AcceptChanges()

            cbNnc_status.DataSource = dtnnc_status
            cbNnc_status.ValueMember = "cod"
            cbNnc_status.DisplayMember = "val"

            dtnnc_tpdetcan.Columns.Add("cod", GetType(String))
            dtnnc_tpdetcan.Columns.Add("val", GetType(String))
            dtnnc_tpdetcan.Rows.Add(New Object() {"S", "Sintetico, sulla testata"})
            dtnnc_tpdetcan.Rows.Add(New Object() {"A", "Sulle righe"})
            dtnnc_tpdetcan.Rows.Add(New Object() {"M", "Analitico con fatturazione sintetica"})
            dtnnc_tpdetcan.AcceptChanges()

            cbNnc_tpdetcan.DataSource = dtnnc_tpdetcan
            cbNnc_tpdetcan.ValueMember = "cod"
            cbNnc_tpdetcan.DisplayMember = "val"

            dtnnc_durata.Columns.Add("cod", GetType(String))
            dtnnc_durata.Columns.Add("val", GetType(String))
            dtnnc_durata.Rows.Add(New Object() {"A", "Anno"})
            dtnnc_durata.Rows.Add(New Object() {"S", "Semestre"})
            dtnnc_durata.Rows.Add(New Object() {"Q", "Quadrimestre"})
            dtnnc_durata.Rows.Add(New Object() {"T", "Trimestre"})
            dtnnc_durata.Rows.Add(New Object() {"B", "Bimestre"})
            dtnnc_durata.Rows.Add(New Object() {"M", "Mese"})
            dtnnc_durata.AcceptChanges()

            cbNnc_durata.DataSource = dtnnc_durata
            cbNnc_durata.ValueMember = "cod"
            cbNnc_durata.DisplayMember = "val"

            ' These period codes differ from the duration list above: semester is "U" rather than
            ' "S", quadrimester is "R" rather than "Q", and "X" adds a single instalment.
            dtnnr_periodfc.Columns.Add("cod", GetType(String))
            dtnnr_periodfc.Columns.Add("val", GetType(String))
            dtnnr_periodfc.Rows.Add(New Object() {"A", "Anno"})
            dtnnr_periodfc.Rows.Add(New Object() {"U", "Semestre"})
            dtnnr_periodfc.Rows.Add(New Object() {"R", "Quadrimestre"})
            dtnnr_periodfc.Rows.Add(New Object() {"T", "Trimestre"})
            dtnnr_periodfc.Rows.Add(New Object() {"B", "Bimestre"})
            dtnnr_periodfc.Rows.Add(New Object() {"M", "Mese"})
            dtnnr_periodfc.Rows.Add(New Object() {"X", "Unica rata"})
            dtnnr_periodfc.AcceptChanges()

            cbNnr_periodfc.DataSource = dtnnr_periodfc
            cbNnr_periodfc.ValueMember = "cod"
            cbNnr_periodfc.DisplayMember = "val"

            dtnnr_statusp.Columns.Add("cod", GetType(String))
            dtnnr_statusp.Columns.Add("val", GetType(String))
            dtnnr_statusp.Rows.Add(New Object() {"C", "In corso"})
            dtnnr_statusp.Rows.Add(New Object() {"S", "Rata futura"})
            dtnnr_statusp.Rows.Add(New Object() {"Z", "Chiuso"})
            dtnnr_statusp.AcceptChanges()

            cbNnr_statusp.DataSource = dtnnr_statusp
            cbNnr_statusp.ValueMember = "cod"
            cbNnr_statusp.DisplayMember = "val"

            ' Same entries as the header list, but in its own DataTable, so the two combos get
            ' separate binding positions and do not move each other's selection.
            dtnnr_tpdetcan.Columns.Add("cod", GetType(String))
            dtnnr_tpdetcan.Columns.Add("val", GetType(String))
            dtnnr_tpdetcan.Rows.Add(New Object() {"S", "Sintetico, sulla testata"})
            dtnnr_tpdetcan.Rows.Add(New Object() {"A", "Sulle righe"})
            dtnnr_tpdetcan.Rows.Add(New Object() {"M", "Analitico con fatturazione sintetica"})
            dtnnr_tpdetcan.AcceptChanges()

            cbNnr_tpdetcan.DataSource = dtnnr_tpdetcan
            cbNnr_tpdetcan.ValueMember = "cod"
            cbNnr_tpdetcan.DisplayMember = "val"


        Catch ex As Exception
            ' Any exception goes to GestError with the application's error settings; combos filled
            ' before the failure keep their lists.
            currerr = ex
            CurrErrLocMarker = GestError(currerr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
