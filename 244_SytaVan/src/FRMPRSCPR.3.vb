' Maintains the records of table TABSCPR in a child form: each record has a numeric code, a
' description, a list number, a choice between list and last purchase cost, and twelve rows of
' four percentage or discount fields. On Load the form first configures its controls, then fills
' dsScpr through oCleScpr.Apri, points dcScpr at the table and binds the controls to it, so
' InitControls and Bindcontrols must run before any record is shown. dsScpr and dcScpr are shared
' by every handler here and are disposed once the form has closed. Closing saves pending edits
' when saving is possible and restores them otherwise, and New saves before it adds a row.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_F__STD
Imports SytaVan.CLN_FS__STD
Imports SytaVan.CLN_STR__STD
Imports SytaVan.CLNFRW__STD

Imports SytaVan.CLN__CFG
Imports SytaVan.CLNFRW__CFG

Imports SytaVan.CLE__CLASS
Imports SytaVan.CLNSRV__CLASS
Imports SytaVan.CLE__APP
Imports SytaVan.CLE_COM__APP
Imports SytaVan.CLN_SQL__STD
Imports SytaVan.CLN_DB__STD

Partial Public Class FRMPRSCPR
  Inherits FRM__CHIL

#Region " Inizializzazione Controlli "

  ''' <summary>
  ''' <para>Routine di inizializzazione dei controlli senza valori di default.</para>
  ''' </summary>
  Public Overridable Sub InitControls()

    ' These hold the article class setting read below and the code width and upper bound derived
    ' from it; they are used only to configure the code editor.
    Dim STIPOCLASSEART As String = ""
    Dim LUNGHEZZACLASSE As Integer = 0
    Dim LUNGHEZZACTOT As Integer = 0
    Dim sLastErr As String

    ' Opened here and closed at the end of the method, outside the Try, so the begin/end pair
    ' stays balanced even when a control setup throws.
    InitControlsBeginEndInit(Me, False)

    Try

      ' Glyph setup has its own empty Catch, so a failure while assigning the icons does not stop
      ' the rest of the setup.
      Try
        tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
        tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
        tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
        tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
        tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
        tlbPrimo.GlyphPath = oApp.ChildImageDir & "\movefirst.gif"
        tlbPrecedente.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"
        tlbSuccessivo.GlyphPath = oApp.ChildImageDir & "\movenext.gif"
        tlbUltimo.GlyphPath = oApp.ChildImageDir & "\movelast.gif"
        tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
        tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
      Catch
      End Try

      ' Each of the 48 numeric fields (four groups with indexes 1 to 12) gets a caption translated
      ' through oApp.Tr, the format "0.00", a length of 7 and the range -999 to 999.
      edTb_pripa_6.NTSSetParam(oMenu, oApp.Tr(Me, 128589367488750000, "% riparita (6)"), "0.00", 7, -999, 999)
      edTb_pripa_5.NTSSetParam(oMenu, oApp.Tr(Me, 128589367488906250, "% riparita (5)"), "0.00", 7, -999, 999)
      edTb_pripa_4.NTSSetParam(oMenu, oApp.Tr(Me, 128589367489062500, "% riparita (4)"), "0.00", 7, -999, 999)
      edTb_pripa_3.NTSSetParam(oMenu, oApp.Tr(Me, 128589367489218750, "% riparita (3)"), "0.00", 7, -999, 999)
      edTb_pripa_2.NTSSetParam(oMenu, oApp.Tr(Me, 128589367489375000, "% riparita (2)"), "0.00", 7, -999, 999)
      edTb_pripa_1.NTSSetParam(oMenu, oApp.Tr(Me, 128589367489531250, "% riparita (1)"), "0.00", 7, -999, 999)

      edTb_pprov_6.NTSSetParam(oMenu, oApp.Tr(Me, 128589367490625000, "% provvigione (6)"), "0.00", 7, -999, 999)
      edTb_pprov_5.NTSSetParam(oMenu, oApp.Tr(Me, 128589367490781250, "% provvigione (5)"), "0.00", 7, -999, 999)
      edTb_pprov_4.NTSSetParam(oMenu, oApp.Tr(Me, 128589367490937500, "% provvigione (4)"), "0.00", 7, -999, 999)
      edTb_pprov_3.NTSSetParam(oMenu, oApp.Tr(Me, 128589367491093750, "% provvigione (3)"), "0.00", 7, -999, 999)
      edTb_pprov_2.NTSSetParam(oMenu, oApp.Tr(Me, 128589367491250000, "% provvigione (2)"), "0.00", 7, -999, 999)
      edTb_pprov_1.NTSSetParam(oMenu, oApp.Tr(Me, 128589367491406250, "% provvigione (1)"), "0.00", 7, -999, 999)

      edTb_asco_6.NTSSetParam(oMenu, oApp.Tr(Me, 128589367492500000, "a sconto (6)"), "0.00", 7, -999, 999)
      edTb_asco_5.NTSSetParam(oMenu, oApp.Tr(Me, 128589367492656250, "a sconto (5)"), "0.00", 7, -999, 999)
      edTb_asco_4.NTSSetParam(oMenu, oApp.Tr(Me, 128589367492812500, "a sconto (4)"), "0.00", 7, -999, 999)
      edTb_asco_3.NTSSetParam(oMenu, oApp.Tr(Me, 128589367492968750, "a sconto (3)"), "0.00", 7, -999, 999)
      edTb_asco_2.NTSSetParam(oMenu, oApp.Tr(Me, 128589367493125000, "a sconto (2)"), "0.00", 7, -999, 999)
      edTb_asco_1.NTSSetParam(oMenu, oApp.Tr(Me, 128589367493281250, "a sconto (1)"), "0.00", 7, -999, 999)

      edTb_dasco_6.NTSSetParam(oMenu, oApp.Tr(Me, 128589367494375000, "da sconto (6)"), "0.00", 7, -999, 999)
      edTb_dasco_5.NTSSetParam(oMenu, oApp.Tr(Me, 128589367494531250, "da sconto (5)"), "0.00", 7, -999, 999)
      edTb_dasco_4.NTSSetParam(oMenu, oApp.Tr(Me, 128589367494687500, "da sconto (4)"), "0.00", 7, -999, 999)
      edTb_dasco_3.NTSSetParam(oMenu, oApp.Tr(Me, 128589367494843750, "da sconto (3)"), "0.00", 7, -999, 999)
      edTb_dasco_2.NTSSetParam(oMenu, oApp.Tr(Me, 128589367495000000, "da sconto (2)"), "0.00", 7, -999, 999)
      edTb_dasco_1.NTSSetParam(oMenu, oApp.Tr(Me, 128589367495156250, "da sconto (1)"), "0.00", 7, -999, 999)

      edTb_pripa_12.NTSSetParam(oMenu, oApp.Tr(Me, 128589367496093750, "% riparita (12)"), "0.00", 7, -999, 999)
      edTb_pripa_11.NTSSetParam(oMenu, oApp.Tr(Me, 128589367496250000, "% riparita (11)"), "0.00", 7, -999, 999)
      edTb_pripa_10.NTSSetParam(oMenu, oApp.Tr(Me, 128589367496406250, "% riparita (10)"), "0.00", 7, -999, 999)
      edTb_pripa_9.NTSSetParam(oMenu, oApp.Tr(Me, 128589367496562500, "% riparita (9)"), "0.00", 7, -999, 999)
      edTb_pripa_8.NTSSetParam(oMenu, oApp.Tr(Me, 128589367496718750, "% riparita (8)"), "0.00", 7, -999, 999)
      edTb_pripa_7.NTSSetParam(oMenu, oApp.Tr(Me, 128589367496875000, "% riparita (7)"), "0.00", 7, -999, 999)

      edTb_pprov_12.NTSSetParam(oMenu, oApp.Tr(Me, 128589367497968750, "% provvigione (12)"), "0.00", 7, -999, 999)
      edTb_pprov_11.NTSSetParam(oMenu, oApp.Tr(Me, 128589367498125000, "% provvigione (11)"), "0.00", 7, -999, 999)
      edTb_pprov_10.NTSSetParam(oMenu, oApp.Tr(Me, 128589367498281250, "% provvigione (10)"), "0.00", 7, -999, 999)
      edTb_pprov_9.NTSSetParam(oMenu, oApp.Tr(Me, 128589367498437500, "% provvigione (9)"), "0.00", 7, -999, 999)
      edTb_pprov_8.NTSSetParam(oMenu, oApp.Tr(Me, 128589367498593750, "% provvigione (8)"), "0.00", 7, -999, 999)
      edTb_pprov_7.NTSSetParam(oMenu, oApp.Tr(Me, 128589367498750000, "% provvigione (7)"), "0.00", 7, -999, 999)

      edTb_asco_12.NTSSetParam(oMenu, oApp.Tr(Me, 128589367499843750, "a sconto (12)"), "0.00", 7, -999, 999)
      edTb_asco_11.NTSSetParam(oMenu, oApp.Tr(Me, 128589367500000000, "a sconto (11)"), "0.00", 7, -999, 999)
      edTb_asco_10.NTSSetParam(oMenu, oApp.Tr(Me, 128589367500156250, "a sconto (10)"), "0.00", 7, -999, 999)
      edTb_asco_9.NTSSetParam(oMenu, oApp.Tr(Me, 128589367500312500, "a sconto (9)"), "0.00", 7, -999, 999)
      edTb_asco_8.NTSSetParam(oMenu, oApp.Tr(Me, 128589367500468750, "a sconto (8)"), "0.00", 7, -999, 999)
      edTb_asco_7.NTSSetParam(oMenu, oApp.Tr(Me, 128589367500625000, "a sconto (7)"), "0.00", 7, -999, 999)

      edTb_dasco_12.NTSSetParam(oMenu, oApp.Tr(Me, 128589367501718750, "da sconto (12)"), "0.00", 7, -999, 999)
      edTb_dasco_11.NTSSetParam(oMenu, oApp.Tr(Me, 128589367501875000, "da sconto (11)"), "0.00", 7, -999, 999)
      edTb_dasco_10.NTSSetParam(oMenu, oApp.Tr(Me, 128589367502031250, "da sconto (10)"), "0.00", 7, -999, 999)
      edTb_dasco_9.NTSSetParam(oMenu, oApp.Tr(Me, 128589367502187500, "da sconto (9)"), "0.00", 7, -999, 999)
      edTb_dasco_8.NTSSetParam(oMenu, oApp.Tr(Me, 128589367502343750, "da sconto (8)"), "0.00", 7, -999, 999)
      edTb_dasco_7.NTSSetParam(oMenu, oApp.Tr(Me, 128589367502500000, "da sconto (7)"), "0.00", 7, -999, 999)

      ' The list number is checked against table 193 and marked required; tlbNuovo disables it on
      ' new records while the last-cost option is selected.
      edTb_lisscpr.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128589367503437500, "Numero Listino"), 193)
      edTb_lisscpr.NTSSetRichiesto()
      ' "N" and "S" are the values of the two option buttons, which Bindcontrols ties to the same
      ' column.
      opXx_listino.NTSSetParam(oMenu, oApp.Tr(Me, 128589367503593750, "Listino"), "N")
      opXx_ultcos.NTSSetParam(oMenu, oApp.Tr(Me, 128589367503750000, "Ultimo Costo d'Acquisto"), "S")

      edTb_desscpr.NTSSetParam(oMenu, oApp.Tr(Me, 128589367504218750, "Descrizione"), 20)

      edTb_desscpr.NTSForzaVisZoom = True

      ' The article class setting decides how many digits the record code may have.
      STIPOCLASSEART = oMenu.GetSettingBus("Bsveboll", "Opzioni", ".", "Opzscpr", "ClasseArticolo", " ", "ClasseArticolo")

      ' The width sets the largest code as all nines, e.g. "AgenteClasseArticoloAAAACC" gives 6
      ' digits and a maximum of 999999; any value not listed gives 4 digits and 9999.
      Select Case STIPOCLASSEART
        Case "AgenteClasseArticoloAAAAC"
          LUNGHEZZACLASSE = 5
          LUNGHEZZACTOT = 99999
        Case "AgenteClasseArticoloAAAACC"
          LUNGHEZZACLASSE = 6
          LUNGHEZZACTOT = 999999
        Case "AgenteClasseArticoloAAAACCC", "AgentePromozioneAAAAPPP"
          LUNGHEZZACLASSE = 7
          LUNGHEZZACTOT = 9999999
        Case "AgenteClassePromozioneAAACCCPPP"
          LUNGHEZZACLASSE = 9
          LUNGHEZZACTOT = 999999999
        Case Else
          LUNGHEZZACLASSE = 4
          LUNGHEZZACTOT = 9999
      End Select

      ' The code is an integer from 0 up to the bound chosen above.
      edTb_codscpr.NTSSetParam(oMenu, oApp.Tr(Me, 128589367504062500, "Codice"), "0", LUNGHEZZACLASSE, 0, LUNGHEZZACTOT)

      ' Because it runs after every setting above, a script hooked to InitControls sees the
      ' configured controls and can change them.
      NTSScriptExec("InitControls", Me, Nothing)

    Catch Err As Exception
      ' The error is logged and shown, and execution still reaches the closing
      ' InitControlsBeginEndInit call.
      sLastErr = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

    InitControlsBeginEndInit(Me, True)

  End Sub

#End Region

#Region " Eventi Funzionali "

  ''' <summary>
  ''' Startup order matters: controls are configured, the data is loaded and bound, and only then
  ''' can a record be selected from the form parameter.
  ''' </summary>
  Public Overridable Sub FRMPRSCPR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim nPosRec As Integer
    Dim nSuperOpt As Integer
    Dim sLastErr As String

    Try

      InitControls()

      ' If the table cannot be opened the form closes at once and no binding is done.
      If Not oCleScpr.Apri(DittaCorrente, dsScpr) Then
        Me.Close()
        Exit Sub
      End If

      dcScpr.DataSource = dsScpr.Tables("TABSCPR")

      ' Marks the freshly loaded rows as unchanged, so only the user's later edits count as
      ' pending changes.
      dsScpr.AcceptChanges()

      Bindcontrols()

      GctlSetRoules()

      ' A parameter such as "APRI;15" selects the record whose code is 15; the number is taken
      ' from the token after the first semicolon, and an empty parameter or one without "APRI;"
      ' leaves the first record selected.
      If Not oPar Is Nothing Then
        If oPar.strParam.Trim() = "" Then
        Else
          If Not oPar.strParam.IndexOf("APRI;") = -1 Then
            nSuperOpt = NTSCInt(oPar.strParam.Split(";"c)(1))
            ' The loop stops at the first match; if no row has that code, the position stays where
            ' loading left it.
            For nPosRec = 0 To dcScpr.Count - 1
              If NTSCInt(dsScpr.Tables("TABSCPR").Rows(nPosRec)("tb_codscpr")) = nSuperOpt Then
                dcScpr.Position = nPosRec
                Exit For
              End If
            Next
          End If
        End If
      End If

      ' Codes of existing records cannot be edited; tlbNuovo enables the field only for a new row.
      edTb_codscpr.Enabled = False

      ModificaOpt()

    Catch Err As Exception
      sLastErr = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

  End Sub

  ''' <summary>
  ''' Pending changes are saved only while the save button is enabled and visible; if Salva returns
  ''' False the close is cancelled so the user can correct the record.
  ''' </summary>
  Public Overridable Sub FRMPRSCPR_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Dim sLastErr As String
    Try

      If tlbSalva.Enabled And tlbSalva.Visible Then
        If Not Salva() Then e.Cancel = True
      Else
        ' Otherwise the restore handler runs directly with Nothing for sender and e, so that
        ' handler must work without them.
        tlbRipristina_ItemClick(Nothing, Nothing)
      End If

    Catch Err As Exception
      sLastErr = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

  End Sub

  ''' <summary>
  ''' Disposal errors are ignored because the form is already closed.
  ''' </summary>
  Public Overridable Sub FRMPRSCPR_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    Try

      dcScpr.Dispose()
      dsScpr.Dispose()

    Catch
    End Try

  End Sub

#End Region

#Region " Gestione Dati "

  ''' <summary>
  ''' Tells each control which TABSCPR column it shows, then binds them all to dcScpr; the column
  ''' names must match those loaded by oCleScpr.Apri.
  ''' </summary>
  Public Overridable Sub Bindcontrols()
    Dim sLastErr As String
    Try

      ' Existing bindings are cleared first, so calling this again does not bind a control twice.
      NTSFormClearDataBinding(Me)

      edTb_pripa_6.NTSDbField = "tabscpr.tb_pripa_6"
      edTb_pripa_5.NTSDbField = "tabscpr.tb_pripa_5"
      edTb_pripa_4.NTSDbField = "tabscpr.tb_pripa_4"
      edTb_pripa_3.NTSDbField = "tabscpr.tb_pripa_3"
      edTb_pripa_2.NTSDbField = "tabscpr.tb_pripa_2"
      edTb_pripa_1.NTSDbField = "tabscpr.tb_pripa_1"

      edTb_pprov_6.NTSDbField = "tabscpr.tb_pprov_6"
      edTb_pprov_5.NTSDbField = "tabscpr.tb_pprov_5"
      edTb_pprov_4.NTSDbField = "tabscpr.tb_pprov_4"
      edTb_pprov_3.NTSDbField = "tabscpr.tb_pprov_3"
      edTb_pprov_2.NTSDbField = "tabscpr.tb_pprov_2"
      edTb_pprov_1.NTSDbField = "tabscpr.tb_pprov_1"

      edTb_asco_6.NTSDbField = "tabscpr.tb_asco_6"
      edTb_asco_5.NTSDbField = "tabscpr.tb_asco_5"
      edTb_asco_4.NTSDbField = "tabscpr.tb_asco_4"
      edTb_asco_3.NTSDbField = "tabscpr.tb_asco_3"
      edTb_asco_2.NTSDbField = "tabscpr.tb_asco_2"
      edTb_asco_1.NTSDbField = "tabscpr.tb_asco_1"

      edTb_dasco_6.NTSDbField = "tabscpr.tb_dasco_6"
      edTb_dasco_5.NTSDbField = "tabscpr.tb_dasco_5"
      edTb_dasco_4.NTSDbField = "tabscpr.tb_dasco_4"
      edTb_dasco_3.NTSDbField = "tabscpr.tb_dasco_3"
      edTb_dasco_2.NTSDbField = "tabscpr.tb_dasco_2"
      edTb_dasco_1.NTSDbField = "tabscpr.tb_dasco_1"

      edTb_pripa_12.NTSDbField = "tabscpr.tb_pripa_12"
      edTb_pripa_11.NTSDbField = "tabscpr.tb_pripa_11"
      edTb_pripa_10.NTSDbField = "tabscpr.tb_pripa_10"
      edTb_pripa_9.NTSDbField = "tabscpr.tb_pripa_9"
      edTb_pripa_8.NTSDbField = "tabscpr.tb_pripa_8"
      edTb_pripa_7.NTSDbField = "tabscpr.tb_pripa_7"

      edTb_pprov_12.NTSDbField = "tabscpr.tb_pprov_12"
      edTb_pprov_11.NTSDbField = "tabscpr.tb_pprov_11"
      edTb_pprov_10.NTSDbField = "tabscpr.tb_pprov_10"
      edTb_pprov_9.NTSDbField = "tabscpr.tb_pprov_9"
      edTb_pprov_8.NTSDbField = "tabscpr.tb_pprov_8"
      edTb_pprov_7.NTSDbField = "tabscpr.tb_pprov_7"

      edTb_asco_12.NTSDbField = "tabscpr.tb_asco_12"
      edTb_asco_11.NTSDbField = "tabscpr.tb_asco_11"
      edTb_asco_10.NTSDbField = "tabscpr.tb_asco_10"
      edTb_asco_9.NTSDbField = "tabscpr.tb_asco_9"
      edTb_asco_8.NTSDbField = "tabscpr.tb_asco_8"
      edTb_asco_7.NTSDbField = "tabscpr.tb_asco_7"

      edTb_dasco_12.NTSDbField = "tabscpr.tb_dasco_12"
      edTb_dasco_11.NTSDbField = "tabscpr.tb_dasco_11"
      edTb_dasco_10.NTSDbField = "tabscpr.tb_dasco_10"
      edTb_dasco_9.NTSDbField = "tabscpr.tb_dasco_9"
      edTb_dasco_8.NTSDbField = "tabscpr.tb_dasco_8"
      edTb_dasco_7.NTSDbField = "tabscpr.tb_dasco_7"

      edTb_lisscpr.NTSDbField = "tabscpr.tb_lisscpr"
      edTb_codscpr.NTSDbField = "tabscpr.tb_codscpr"
      edTb_desscpr.NTSDbField = "tabscpr.tb_desscpr"

      ' Both option buttons are bound to xx_ultcos through their inner text box, and InitControls
      ' gives them the values "S" and "N", so the column records which of the two is selected.
      CType(opXx_ultcos.NTSText, NTSTextBox).NTSDbField = "tabscpr.xx_ultcos"
      CType(opXx_listino.NTSText, NTSTextBox).NTSDbField = "tabscpr.xx_ultcos"

      ' Binding is attached only after every NTSDbField is set, since it reads those names.
      NTSFormAddDataBinding(dcScpr, Me)

    Catch Err As Exception
      sLastErr = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

  End Sub

#End Region

#Region " Gestione Toolbar "

  ''' <summary>
  ''' Adds a TABSCPR record after saving the current one and prepares the form for entering its
  ''' code.
  ''' </summary>
  Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
    Dim sLastErr As String
    Try

      ' If the current record cannot be saved, no row is added.
      If Not Salva() Then Exit Sub

      oCleScpr.Nuovo()

      ' The new row is reached with MoveLast, which expects oCleScpr.Nuovo to append it at the end
      ' of the table.
      dcScpr.MoveLast()

      edTb_codscpr.Enabled = True

      edTb_codscpr.Focus()

      ' New records start with the last-cost option, so the list number is disabled to match.
      opXx_ultcos.Checked = True
      edTb_lisscpr.Enabled = False

      ' Default values are applied last, after the row exists and the controls point at it.
      GctlApplicaDefaultValue(False)

    Catch Err As Exception
      sLastErr = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

  End Sub

#End Region

End Class
