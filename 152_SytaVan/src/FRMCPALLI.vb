' A child window that shows the rows of the CASELLX table from the entity's dsAlli2 data set in a
' grid, where each row can be marked as selected and then saved. Init must run first: it stores
' the menu, application and call parameters and builds the controls. InitEntity then ties the form
' to the entity and its remote events. On Load the grid is bound through dcAlli. Every toolbar
' action and every row change first goes through Salva, which saves or restores the current row on
' the entity, and closing asks the user to confirm the choices.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars

Partial Public Class FRMCPALLI : Inherits FRM__CHIL

    ''' <summary>
    ''' Entity that supplies the caption text and data set and does the saving, restoring and bulk
    ''' selection; InitEntity must set it before Load reads it.
    ''' </summary>
    Public oCleAlli As CLECPIMCO  ' entity principale
    Public oCallParams As CLE__CLDP 'Parametri di CALL/Return
    Public dsAlli As DataSet
    ''' <summary>
    ''' Sits between the CASELLX table and the grid; its Position and Filter tell the entity which
    ''' row to restore.
    ''' </summary>
    Public dcAlli As BindingSource = New BindingSource

    Public Sub New()
        AddHandler Me.Load, AddressOf FRMCPALLI_Load
    End Sub

    ''' <summary>
    ''' Always returns True. When Ditta is empty, the company falls back to the application's own,
    ''' and the designed size becomes the minimum size, so the window cannot shrink below its
    ''' layout.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        'corpo della funzione di init() copiata di accodae alla fine del file NomeForm.Designer.VB
        oMenu = Menu : oApp = oMenu.App
        oCallParams = Param

        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        Me.GctlTipoDoc = "" 'inizializzo il tipo documento per i Click sui legami campo
        InitializeComponent()
        Me.MinimumSize = Me.Size
        Return True
    End Function
    Public Overridable Sub InitEntity(ByRef cleAlli As CLECPIMCO)
        oCleAlli = cleAlli
        ' Remote events raised by the entity go to GestisciEventiEntity for as long as the handler
        ' stays attached.
        AddHandler oCleAlli.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    ' The window's Load (added by New): the caselle that Allinea put in dsAlli2, to choose from.
    Public Overridable Sub FRMCPALLI_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            InitControls()
            lbTesto.Text = oCleAlli.strAlliTesto
            dsAlli = oCleAlli.dsAlli2
            dcAlli.DataSource = dsAlli.Tables("CASELLX")
            grAlli.DataSource = dcAlli
            ' Called only after the grid has its data source.
            GctlSetRoules()
        Catch ex As Exception
            ' A failure during loading is reported through GestError, and the form stays open.
            Dim GestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub InitControls()
        ' Layout work is suspended here and resumed by the call outside the Try at the end, so it
        ' resumes even when setup throws.
        Me.InitControlsBeginEndInit(Me, False)
        Try
            'inizializzazioni
            Try
                ' A bad image path is ignored by the empty Catch, so the toolbar still works
                ' without icons.
                Me.tlbSalva.GlyphPath = oApp.ChildImageDir + "\save.gif"
                Me.tlbRipristina.GlyphPath = oApp.ChildImageDir + "\restore.gif"
                Me.tlbEsci.GlyphPath = oApp.ChildImageDir + "\exit.gif"
            Catch ex As Exception
                'parte tollerante e compatibilizzabile
            End Try

            Me.tlbMain.NTSSetToolTip()

            ' Each Tr call takes a numeric key and the default caption shown when no translation
            ' exists.
            Me.grvAlli.NTSSetParam(oMenu, oApp.Tr(Me, 128230023871441576, "GESTIONE ALLINEAMENTI FRA CONFIGURATORI"))
            ' The selection column is a checkbox stored as "S" when ticked and "N" when not.
            Me.ca_default.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129966031711605298, "Selezionata"), "S", "N")
            Me.ca_codconf.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128230023253933534, "Codice configuratore"), 1, True)
            Me.xx_codconf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129845869250208856, "Descrizione configuratore"), 40, False)
            Me.ca_codins.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129979803233553993, "Codice casella padre"), 18, True)
            Me.ca_codcas.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129966031358656183, "Codice casella"), 18, True)
            Me.ca_descase.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129845869233940159, "Descrizione casella"), 40, False)
            ' Rows can be edited here but never added or removed.
            Me.grvAlli.NTSAllowDelete = False
            Me.grvAlli.NTSAllowInsert = False

            ' Any script hooked to InitControls runs after the standard setup, so it sees the
            ' configured controls.
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim GestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub
    Public Overridable Sub FRMCPALLI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A failed save sets Cancel, and the question below can only add to it: answering Yes
            ' does not clear it, so the form stays open until the row saves.
            If Salva() = False Then
                e.Cancel = True
            End If
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129845869537674585, "Si confermano le scelte effettuate?")) = DialogResult.No Then
                e.Cancel = True
            End If
        Catch ex As Exception
            Dim GestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub FRMCPALLI_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Errors while disposing are swallowed, so closing always completes.
            Me.dcAlli.Dispose()
            Me.dsAlli.Dispose()
        Catch
        End Try
    End Sub
    Public Overridable Sub tlbSeleziona_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSeleziona.ItemClick
        Try
            ' The pending row is saved before the bulk change; if that fails, nothing is selected.
            ' Seleziona(True) marks rows and Seleziona(False) clears them.
            If Salva() = False Then Return
            oCleAlli.Seleziona(True)
        Catch ex As Exception
            Dim GestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbDeseleziona_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDeseleziona.ItemClick
        Try
            If Salva() = False Then Return
            oCleAlli.Seleziona(False)
        Catch ex As Exception
            Dim GestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            Dim GestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' When the grid's pre-check returns False, the restore is skipped and the row keeps
            ' its edits.
            If grvAlli.NTSRipristinaRigaCorrenteBefore(Me.dcAlli, True) = False Then Return
            oCleAlli.AlliRipristina(Me.dcAlli.Position, Me.dcAlli.Filter)
            grvAlli.NTSRipristinaRigaCorrenteAfter()
        Catch ex As Exception
            Dim GestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            Dim GestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    Public Overridable Sub grvAlli_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvAlli.NTSBeforeRowUpdate
        Try
            ' A failed save refuses the row update, so the grid stays on the edited row; Finally
            ' resets the cursor in every case.
            If Salva() = False Then e.Allow = False
        Catch ex As Exception
            Dim GestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Returns False when the row check fails, the entity save fails, validation is cancelled or an
    ''' exception occurs; otherwise it returns True, including after a restore.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim u As System.Windows.Forms.DialogResult
        Try
            ValidaLastControl()
            u = grvAlli.NTSSalvaRigaCorrente(Me.dcAlli, oCleAlli.RecordIsChanged, False)
            Select Case u
                Case Windows.Forms.DialogResult.Yes
                    If GctlControllaOutNotEqual() = False Then Return False
                    'carica i dati su entity e effettua il salvataggio dell'entity
                    If oCleAlli.AlliSalva(False) = False Then Return False
                Case Windows.Forms.DialogResult.No
                    'annulla le modifiche sull'entity (omette il salvataggio)
                    oCleAlli.AlliRipristina(Me.dcAlli.Position, Me.dcAlli.Filter)
                Case Windows.Forms.DialogResult.Cancel 'vuol dire che c<e' un errore di validazione
                    Return False
                ' Abort, and any result not listed, falls through to Return True, so callers carry
                ' on.
                Case Windows.Forms.DialogResult.Abort
            End Select
            Return True
        Catch ex As Exception
            ' No value is returned after an exception, so the function yields the Boolean default,
            ' False, and callers treat it as a failed save.
            Dim GestErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
End Class
