' Shows, read-only, the detail rows that a CLECSSTAA entity loads into a grid. The caller first
' calls Init, which sets the menu, application and company and builds the controls. It then calls
' InitEntity to attach the entity. On Load the form sets up its controls and asks the entity's
' DettApri to fill dsDett, whose "TABELLA" table reaches the grid through the dcDett binding
' source. Closing the form disposes both of them. The toolbar offers zoom, help through F1, and
' exit.
Imports SytaVan.CLN__STD

Public Class FRMCSDET2
  Inherits FRM__CHIL

  ''' <summary>
  ''' Set only by InitEntity. Load calls DettApri on it, so InitEntity must run before the form is
  ''' shown; otherwise the null reference is caught in Load and reported through GestError.
  ''' </summary>
  Public oCleStaa As CLECSSTAA
  Public oCallParams As CLE__CLDP

  '-----------------------------------------------------------------
  Public Overloads Function Init( _
                                  ByRef Menu As CLE__MENU, _
                                  ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing _
                                ) As Boolean
    '-------------------------------------------------------------------
    '-- Inizializza l'oggetto
    '-------------------------------------------------------------------
    oMenu = Menu
    ' The application object comes from the menu, so Menu must not be Nothing.
    oApp = oMenu.App
    oCallParams = Param
    ' An empty or omitted Ditta falls back to the application's company. For example, Init(menu,
    ' p) takes oApp.Ditta, while Init(menu, p, "X") takes "X".
    If Ditta <> "" Then
      DittaCorrente = Ditta
    Else
      DittaCorrente = oApp.Ditta
    End If
    Me.GctlTipoDoc = ""
    Me.InitializeComponent()
    ' Read after InitializeComponent, so the designer size becomes the smallest size the user can
    ' shrink the form to.
    Me.MinimumSize = Me.Size
    Return True

  End Function

  ''' <summary>
  ''' Called from Load. The two InitControlsBeginEndInit calls bracket the setup, and the closing
  ''' call with True still runs after an error, because the outer Try catches every exception.
  ''' </summary>
  Public Overridable Sub InitControls()
    '---------------------------------------------------------------------
    'Inizializza tutti i controlli del form
    '---------------------------------------------------------------------
    InitControlsBeginEndInit(Me, False)

    Try
      ' The inner Try ignores any failure while setting the toolbar images, so setting up the grid
      ' and fields goes on without icons.
      Try
        tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
        tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
        tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
        tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
      Catch ex As System.Exception
      End Try

      Me.tlbMain.NTSSetToolTip()
      Me.grvDett.NTSSetParam(oMenu, oApp.Tr(Me, 128788386634737149, "Dettaglio"))

      Me.codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459705642414169, "codditt"), 0, True)
      Me.acd_codattc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459705642570624, "acd_codattc"), "0", 9, 0, 999999999)
      Me.acd_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459705642727079, "Riga"), "0", 4, 0, 9999)
      Me.acd_tiporiga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459705642883534, "Tipo riga"), 0, True)
      Me.acd_tipoadde.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459705643039989, "Tipo addebito"), 0, True)
      Me.acd_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459705643196444, "Quantità"), "#,##0.00", 15)
      Me.acd_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459705643352899, "Costo un."), "#,##0.00", 15)
      Me.acd_valore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459705643509354, "Valore"), "#,##0.00", 15)
      Me.acd_quantfa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459705643665809, "Qtà fatt."), "#,##0.00", 15)
      Me.acd_prezzofa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459705643822264, "Prezzo fatt."), "#,##0.00", 15)
      Me.acd_valorefa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459705643978719, "Valore fatt."), "#,##0.00", 15)
      Me.acd_contoca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459705644135174, "Conto CA"), "0", 9, 0, 999999999)
      Me.ac_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459705644291629, "Descr. conto CA"), 0, True)
      Me.acd_codlavo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459705644448084, "Lavorazione"), "0", 4, 0, 9999)
      Me.tb_deslavo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459705644604539, "Descr. lavorazione"), 0, True)
      Me.ar_unmis.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459705644760994, "U.M."), 0, True)
      Me.acd_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459705644917449, "Articolo"), 0, True)
      Me.ar_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459705645073904, "Descr. articolo"), 0, True)

      ' Inserts, updates and deletes are all refused and the grid is disabled, so the rows can
      ' only be viewed.
      Me.grvDett.NTSAllowInsert = False
      Me.grvDett.NTSAllowUpdate = False
      Me.grvDett.NTSAllowDelete = False
      Me.grvDett.Enabled = False

      ' The script hook runs last, after all the standard settings, so it can change them.
      Me.NTSScriptExec("InitControls", Me, Nothing)
    Catch ex As System.Exception

      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

    InitControlsBeginEndInit(Me, True)

  End Sub

  Public Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)
    '-------------------------------------------------------------
    '-- Inizializza l'entità
    '-------------------------------------------------------------
    oCleStaa = cleStaa
    AddHandler oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity
  End Sub

  ''' <summary>
  ''' Filled by DettApri in Load and disposed in FormClosed.
  ''' </summary>
  Public dsDett As New DataSet()
  Public dcDett As New BindingSource()
  Public dttDett As DataTable = Nothing
  Public dtrDett As DataRow() = Nothing

  Public Overridable Sub FRMCSDET2_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
  Handles MyBase.Load
    '-----------------------------------------------------------------
    '-- Carica le informazioni del form
    '-----------------------------------------------------------------
    Try

      Me.InitControls()
      ' When DettApri returns False the form closes at once and the binding below never happens.
      If Not (oCleStaa.DettApri(DittaCorrente, dsDett)) Then
        Me.Close()
        Exit Sub
      End If
      ' Tables returns Nothing when no table has this name, and the grid then shows no rows.
      dcDett.DataSource = dsDett.Tables("TABELLA")
      grDett.DataSource = dcDett
      Me.GctlSetRoules()
      ' The cursor is reset on both the normal path and the error path.
      Me.Cursor = Windows.Forms.Cursors.Default

    Catch ex As System.Exception
      Me.Cursor = Windows.Forms.Cursors.Default
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub FRMCSDET2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
  Handles MyBase.FormClosed
    '-----------------------------------------------------------------
    '-- Dealloca tutte gli oggetti usati nel form
    '-----------------------------------------------------------------
    Try
      ' Errors while disposing are swallowed so that closing never fails.
      dcDett.Dispose()
      dsDett.Dispose()
    Catch ex As System.Exception
    End Try
  End Sub

  Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbZoom.ItemClick
    '-----------------------------------------------
    Dim ctlFocussed As System.Windows.Forms.Control = Nothing
    Dim objZoom As New CLE__PATB()
    Try

      ' When no control is found for zoom, the click does nothing.
      ctlFocussed = NTSFindControlForZoom()

      'Richiamo la standard zoom chiamando il metodo NTSCallStandardZoom
      'dell'entità che è collegata al controllo.
      If ctlFocussed Is Nothing Then
        Exit Sub
      End If

      NTSCallStandardZoom()
    Catch ex As System.Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbGuida.ItemClick
    '-------------------------------------------------------------------------------
    System.Windows.Forms.SendKeys.Send("{F1}")
  End Sub

  Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
  Handles tlbEsci.ItemClick
    '-------------------------------------------------------------------------------
    Me.Close()
  End Sub

End Class
