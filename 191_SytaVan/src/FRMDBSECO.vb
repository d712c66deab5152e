' Shows a read-only grid of the ANAGRA rows that the entity's SecoApri loads for the current
' company, and returns the chosen account number to the caller through the entity. Init creates
' and initialises a new entity, while InitEntity attaches one the caller already holds. On Load,
' InitControls sets up the grid and then Apri fills it. OK writes the selected row's an_conto into
' the entity and clears bFRMDBSECOAnnullato, while Annulla or any other close leaves the account
' at 0 and the flag True.
Imports System.ComponentModel.Container
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views

Public Class FRMDBSECO
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' The entity is shared with the caller; the result is read back from its CLEDBAVST properties,
    ''' so it must actually be a CLEDBAVST or every CType below throws.
    ''' </summary>
    Public oCleAvex As CLEDBAVEX
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Filled by SecoApri; only its ANAGRA table is bound to the grid, through dcSeco.
    ''' </summary>
    Public dsSeco As New DataSet
    Public dcSeco As New BindingSource

    ' Funzione di inizializzazione dichiarata solo con i parametri standard, ma che deve 
    ' essere ridichiarata anche con parametri propri della maschera ('ByVal SharedEntity as ..').
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                                   Optional ByVal Ditta As String = "", _
                                   Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        ' Proprieta` ereditate dal padre
        oMenu = Menu
        ' oApp must be set before the next line, which falls back to oApp.Ditta when no company is
        ' passed.
        oApp = oMenu.App
        oCallParams = Param

        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta

        ' Tipo Documento della GESTIONE IN USO (vedi anche GESUR.VB e GESPA)
        GctlTipoDoc = ""

        ' Inizializzo la maschera
        Me.InitializeComponent()
        ' The designer size becomes the minimum, so the window cannot shrink below its layout.
        Me.MinimumSize = Me.Size

        ' ISTANZIO/INIZIALIZZO L'ENTITY (CLEDBAVEX)

        Dim strError As String
        Dim oRetEntity As Object
        strError = ""
        oRetEntity = Nothing
        ' se malauguratamente non si riesce ad ottenere un'istanza dell'ogg.ne
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, _
                              "BNDBAVEX", "BEDBAVEX", _
                              oRetEntity, strError, False, "", "") Then
            ' strError, filled by NTSIstanziaDll, is appended to the message; returning False
            ' leaves oCleAvex unassigned.
            oApp.MsgBoxErr(oApp.Tr(Me, 130086828230054425, _
                                   "ERRORE in fase di creazione Entity:" & vbCrLf & strError))
            Return False
        End If
        ' tutto ok... assegno l'ogg.ne appena istanziato
        oCleAvex = oRetEntity

        '' REMOTING
        bRemoting = Menu.Remoting("BNDBAVEX", strRemoteServer, strRemotePort)

        ' Attached before the entity's own Init, so any RemoteEvent raised from here on reaches
        ' GestisciEventiEntity.
        AddHandler oCleAvex.RemoteEvent, AddressOf GestisciEventiEntity

        ' siccome sono in stand-alone, non passo parametri all'entity (non ne ho... anzi: se avessi qualche DLL condivisa...)
        If Not oCleAvex.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, _
                             strRemoteServer, strRemotePort) Then
            Return False
        End If

        ' The result starts as cancelled, so a caller reading the flag after a close without OK
        ' sees a cancellation.
        CType(oCleAvex, CLEDBAVST).bFRMDBSECOAnnullato = True

        Return True

    End Function

    ' Funzione di impostazione parametri dei Controlli
    '----------------------------------------------------------------------------------------
    Public Overridable Sub InitControls()

        ' Called with False here and True at the end, outside the Try, so the closing call runs
        ' even when parameter setup throws.
        Me.InitControlsBeginEndInit(Me, False)

        Try
            ' Init. campi
            ' -----------------------------------------------------------------------------------------

            Me.grvSeco.NTSSetParam(oMenu, _
                oApp.Tr(Me, 128883417016704182, "Centro"))

            ' The account is numeric with 9 digits and 0 decimals, in the range 0 to 999999999.
            Me.an_conto.NTSSetParamNUM(oMenu, _
                oApp.Tr(Me, 128883417016860432, "Conto"), _
                "0", 9, 0, 999999999)

            Me.an_descr1.NTSSetParamSTR(oMenu, _
                oApp.Tr(Me, 128883417017016682, "Descrizione"), 0, True)

            Me.grvSeco.Enabled = False

            ' Script
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

        Me.InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Takes an entity supplied by the caller instead of creating one with Init, and hooks its
    ''' RemoteEvent the same way.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleAvex As CLEDBAVEX)

        oCleAvex = cleAvex

        ' attacco evento RemoteEvent dell' ogg.ne BAVEX
        AddHandler oCleAvex.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

    Public Overridable Sub FRMDBSECO_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Init. Controlli
            InitControls()

            ' Runs after InitControls, so the grid parameters are set before data is bound.
            Apri()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim strRet As String
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMDBSECO_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Disposes the local data objects and detaches the handler, so the entity stops
            ' calling into the closed form.
            dcSeco.Dispose()
            dsSeco.Dispose()
            If oCleAvex IsNot Nothing Then RemoveHandler oCleAvex.RemoteEvent, AddressOf GestisciEventiEntity
        Catch
        End Try
    End Sub

    Public Overridable Sub cmdOk_Click(sender As System.Object, e As System.EventArgs) Handles cmdOk.Click
        Try

            ' With no current row, nothing is written and the form stays open.
            If (grvSeco.NTSGetCurrentDataRow() Is Nothing) Then
                Exit Sub
            End If

            ' For example, a current row with an_conto 1234 stores 1234, converted through
            ' NTSCInt.
            CType(Me.oCleAvex, CLEDBAVST).lContoRecordVersaGetAvlavp = NTSCInt(grvSeco.NTSGetCurrentDataRow()("an_conto"))
            CType(Me.oCleAvex, CLEDBAVST).bFRMDBSECOAnnullato = False
            '---------
            Me.Close()
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(sender As System.Object, e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            ' Cancelling resets the account to 0 and marks the result as cancelled before closing.
            CType(Me.oCleAvex, CLEDBAVST).lContoRecordVersaGetAvlavp = 0
            CType(Me.oCleAvex, CLEDBAVST).bFRMDBSECOAnnullato = True
            Me.Close()

        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '---------------------------------------------------------------------

    Public Overridable Sub Apri()

        Try

            ' SecoApri fills dsSeco for DittaCorrente; if it returns False, the form closes with
            ' the result still as Init left it.
            If (CType(Me.oCleAvex, CLEDBAVST).SecoApri(DittaCorrente, dsSeco) = False) Then
                Me.Close()
                Exit Sub
            End If

            ' Clearing the source first forces the BindingSource to rebind when Apri runs again.
            dcSeco.DataSource = Nothing
            dcSeco.DataSource = dsSeco.Tables("ANAGRA")
            grSeco.DataSource = dcSeco

            ' The grid is only for choosing, so inserts, updates and deletes are all turned off.
            grvSeco.NTSAllowInsert = False
            grvSeco.NTSAllowUpdate = False
            grvSeco.NTSAllowDelete = False

            ' Resets the result, so closing by any path other than OK reports cancelled with
            ' account 0.
            CType(Me.oCleAvex, CLEDBAVST).bFRMDBSECOAnnullato = True
            CType(Me.oCleAvex, CLEDBAVST).lContoRecordVersaGetAvlavp = 0

            GctlSetRoules()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

End Class
