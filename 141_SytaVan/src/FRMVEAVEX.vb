' Shows, as a read-only grid, the rows of the "AVLAVP" table from a dataset that the caller hands
' over. The caller runs Init first, which stores the menu, application and company and builds the
' components. InitEntity then stores the entity and the dataset and subscribes to the entity's
' RemoteEvent. On Load the form sets up the grid columns, binds the table through dcAvex, and
' hides the man/machine time columns when that setting is off. On close it disposes the binding
' source, drops the subscription and disposes the entity's dsImpe.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns

Partial Public Class FRMVEAVEX
  Inherits FRM__CHIL
  
  ''' <summary>
  ''' Sits between the AVLAVP table and grRighe, so the grid never binds to the table directly; it
  ''' is disposed in FormClosed.
  ''' </summary>
  Public dcAvex As New BindingSource()
  Public oCallParams As CLE__CLDP
  ''' <summary>
  ''' Stays Nothing until InitEntity runs; Load reads Tables("AVLAVP") from it, so InitEntity must
  ''' come before the form is shown, or the exception goes to GestErr and the grid stays unbound.
  ''' </summary>
  Public dsAvex As DataSet = Nothing
  Public frmParent As FRMVEBOLL
  ''' <summary>
  ''' Set by InitEntity; FormClosed uses it to unsubscribe and to dispose its dsImpe.
  ''' </summary>
  Public oCleBoll As CLEVEBOLL
  Public dtrLavcent As DataRow 
  
  'BOLLETTA ESECUZIONE
  
  
  '*******************************************************************************
  'Init: funzione iniziale caricamento
  '*******************************************************************************
  Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    'variabili locali e globali
    oMenu = Menu
    oApp = oMenu.App

    'inizializzazione classe figlia
    oCallParams = Param
    ' An empty company code falls back to the application's current company.
    If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta

    'inializzazione controlli
    GctlTipoDoc = ""
    InitializeComponent()
    ' Runs after InitializeComponent, so the designer size becomes the smallest size the user can
    ' shrink the form to.
    MyBase.MinimumSize = Me.Size

    ' Always returns True; any failure above surfaces as an exception rather than as False.
    Return True
  End Function

  '********************************************************************************************
  'InitEntity: Itit Entità del figlio
  '********************************************************************************************
  Public Overridable Sub InitEntity(ByRef cleBoll As CLEVEBOLL, ByRef ds As DataSet)
    'salvo gli oggetti
    oCleBoll = cleBoll
    dsAvex = ds
    ' FormClosed removes this handler using the same delegate, so the entity stops calling into a
    ' closed form.
    AddHandler oCleBoll.RemoteEvent, AddressOf GestisciEventiEntity     '#9504
  End Sub

  '********************************************************************************************
  'InitControls: Inizializza i controlli da visualizzare
  '********************************************************************************************
  Public Overridable Sub InitControls()
    ' Paired with the True call after the Try block, so the end-of-init call still runs when setup
    ' fails and GestErr handles the error.
    InitControlsBeginEndInit(Me, False)
    Try
      'caricamento icone e messaggi di help sui bottoni
      Try
        ' The empty Catch lets a missing image folder or file leave the buttons without icons
        ' instead of stopping column setup.
        tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.png"
        tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.png"
      Catch ex As Exception

      End Try

      tlbMain.NTSSetToolTip()

      'impostazione della grglia di stato avanzamento                                                                      #3646
      grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 128230023247061922, "Griglia righe Avex"))

      ' Each numeric column receives a caption, a display format and numeric limits; for example
      ' progr uses format "0" with bounds 0 and 999999999.
      progr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757508410649205, "Progr."), "0", 9, 0, 999999999)
      centro.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 132757508967374437, "Centro"), DMTAB.CENTRO)
      fase.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757509326098195, "lce_orfase"), "0", 4, 0, 9999)
      ope.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 132757509575722730, "Cod. operatore"), DMTAB.OPERAI)
      ' Check columns receive "S" and "N" as the values for their two states, as does every
      ' NTSSetParamCHK call here.
      nopresidio.NTSSetParamCHK(oMenu, oApp.Tr(Me, 132381573716178047, "Non presidiata"), "S", "N")
      attrezz.NTSSetParamCHK(oMenu, oApp.Tr(Me, 132757511164360170, "Attrezzaggio"), "S", "N")
      xx_tempoattu.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757573532182055, "T.Attrezz. uomo"), "#,##0.0000", 7, 0, 9999999)
      tempo100attu.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757573505148609, "T.Attrezz. uomo (base 100)"), "#,##0.0000", 7, 0, 9999999)
      xx_tempoatt.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757573478174070, "T.Attrezz."), "#,##0.0000", 7, 0, 9999999)
      tempo100att.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757573448181065, "T.Attrezz. (base 100)"), "#,##0.0000", 7, 0, 9999999)
      operatt.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132417167651849586, "N° Op. Attrezz."), "0", 9, 0, 999999999)
      xx_tempou.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757573276413313, "T.Esec. uomo"), "#,##0.0000", 7, 0, 9999999)
      tempo100u.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757573323386728, "T.Esec. uomo (base 100)"), "#,##0.0000", 7, 0, 9999999)
      xx_tempo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757573380578634, "T.Esec."), "#,##0.0000", 7, 0, 9999999)
      tempo100.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757573415214307, "T.Esec. (base 100)"), "#,##0.0000", 7, 0, 9999999)
      oper.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757514294610757, "N° Op. Esec."), "0", 9, 0, 999999999)
      ' Unlike the time columns, the hourly cost uses the application's amount format instead of a
      ' fixed pattern.
      opepagaora.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757514191973841, "Costo orario Op."), oApp.FormatImporti, 11, 0, 99999999)
      prcu.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757514226451481, "% ripartiz. uomo"), "#,##0.00", 15, 0, 100)
      prc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757514260846371, "% ripartiz."), "#,##0.00", 15, 0, 100)
      ripartita.NTSSetParamCHK(oMenu, oApp.Tr(Me, 132356518020553088, "Tempi ripartiti"), "S", "N")
      ' With update, insert and delete all off, the grid only displays the rows.
      grvRighe.NTSAllowUpdate = False
      grvRighe.NTSAllowInsert = False
      grvRighe.NTSAllowDelete = False
      ' Runs after all columns are configured, so a script sees them in their final state and can
      ' change them.
      NTSScriptExec("InitControls", Me, Nothing)
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
    InitControlsBeginEndInit(Me, True)
  End Sub

  '********************************************************************************************
  'FRMVEAVEX_Load: funzione di caricamento form
  '********************************************************************************************
  Public Overridable Sub FRMVEAVEX_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      'inizializzazione controlli
      InitControls()

      ' The dataset must contain a table named AVLAVP; otherwise the grid gets no rows.
      dcAvex.DataSource = dsAvex.Tables("AVLAVP")
      grRighe.DataSource = dcAvex

      ' Runs after the grid is bound; the column hiding for time management follows it.
      GctlSetRoules()

      'IMPOSTA L'ASSEMBLAGGIO IN BASE ALLA GESTIONE TEMPI                                                            #7176
      CheckGestioneTempiUM()

    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' The Try block is empty, so closing is never cancelled here; the method exists as an
  ''' overridable hook.
  ''' </summary>
  Public Overridable Sub FRMVEAVEX_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    Try
      
    Catch ex As Exception
      GestErr(ex, Me, "")
      Exit Sub
    End Try
  End Sub

  '********************************************************************************************
  'FRMVEAVEX_FormClosed: Libera tutte le variabili
  '********************************************************************************************
  Public Overridable Sub FRMVEAVEX_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    Try
      ' The empty Catch means a failed step silently skips the later ones; for example, if
      ' InitEntity never ran, oCleBoll is Nothing and neither the unsubscribe nor the dispose
      ' happens.
      dcAvex.Dispose()
      RemoveHandler oCleBoll.RemoteEvent, AddressOf GestisciEventiEntity
      ' This disposes the entity's dsImpe, not dsAvex, which this form never disposes.
      oCleBoll.dsImpe.Dispose()
    Catch
    End Try
  End Sub

  '*******************************************************************************
  'tlbZoom_ItemClick: funzione di zoom
  '*******************************************************************************
  Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
    Dim ctlFocused As Control = Nothing
    Dim ctlZoom As New CLE__CLDP
    Dim tabPrevForm As New DataTable
    Try

      ' Zoom applies only to a control that supports it; with none found the click does nothing.
      ctlFocused = NTSFindControlForZoom()
      If ctlFocused Is Nothing Then Exit Sub
      'recupera lo zoom contestuale
      If ctlFocused.GetType().ToString.IndexOf("NTSGrid") > -1 Then
        ' Reached only when the focused control's type name contains "NTSGrid"; the cell being
        ' edited is passed as text to SetFastZoom with a fresh, empty parameter object before the
        ' standard zoom opens.
        SetFastZoom(NTSCStr(grvRighe.EditingValue), ctlZoom)
        NTSCallStandardZoom()
      End If

    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      ' tabPrevForm is never filled here; Finally still clears and disposes it on every exit path,
      ' including the early Exit Sub.
      tabPrevForm.Clear()
      tabPrevForm.Dispose()
    End Try
  End Sub

  '*******************************************************************************
  'tlbEsci_ItemClick: funzione di uscita dall'applicazione
  '*******************************************************************************
  Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
    Try
      ' Close raises FormClosing and then FormClosed, where the binding source and the entity
      ' subscription are released.
      Me.Close()
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

  '*******************************************************************************
  'CheckGestioneTempiUM: funzione che il check sulla gestione tempi per l'assemblaggio delle colonne                                                #7176
  '*******************************************************************************
  Public Overridable Sub CheckGestioneTempiUM()
    Try

      ' With man/machine time management off, ten columns are hidden: the man times, the split
      ' percentages, the split and unattended flags and the operator counts. The machine time
      ' columns xx_tempoatt, tempo100att, xx_tempo and tempo100 stay visible. When the setting is
      ' on, nothing is changed, so the columns keep their designer visibility.
      If Not oApp.oGvar.GestioneTempiUomoMacchina Then
        xx_tempoattu.Visible = False                    'T.Attrezz. uomo	                                          
        tempo100attu.Visible = False                    'T.Attrezz. uomo (base 100)
        xx_tempou.Visible = False                       'T.Esec. uomo                                                     
        tempo100u.Visible = False                       'T.Esec. uomo (base 100)
        prcu.Visible = False                            '% Rip. Uomo		
        prc.Visible = False                             '% Rip. Macchina		
        ripartita.Visible = False                       'Ripartita                    		
        nopresidio.Visible = False                      'non presidiata
        oper.Visible = False                            'N.Op.Esec.
        operatt.Visible = False                         'N.Op. Attrez.
      End If


    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

End Class
