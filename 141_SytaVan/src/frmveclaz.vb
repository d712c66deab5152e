' A child form that lists lookup rows in a zoom grid, filtered by article code, description,
' document type, year, series and number, and lets the user tick some of them. Init sets menu,
' application and company and builds the designer controls; InitEntity must then supply the
' CLEVEBOLL entity and the rows, because Load runs InitControls and then Apri, which queries that
' entity. bVisArti picks between an article query and a document query, and the document query
' drops rows already linked. Confirm sets bSeleziona and commits the pending grid edit, so after
' closing the ticked rows remain readable in dttClaz.
Partial Public Class FRMVECLAZ
      Inherits SytaVan.FRM__CHIL

      ''' <summary>
      ''' Supplies the two zoom queries used by Apri and the dttMOVCLA table that document mode
      ''' checks rows against.
      ''' </summary>
      Public oCleBoll As CLEVEBOLL
      Public oCallParams As CLE__CLDP


      ''' <summary>
      ''' Apri replaces this table on every search, so the empty instance only exists until the
      ''' first query; it is disposed when the form closes.
      ''' </summary>
      Public dttClaz As DataTable = New DataTable

      Public dcClaz As BindingSource = New BindingSource

      ''' <summary>
      ''' Body row whose ec_riga is part of the document-mode pruning filter, so it must be set
      ''' before the form loads.
      ''' </summary>
      Public dtrEc As DataRow = Nothing

      Public dtrMovCla As DataRow = Nothing

      Public dsBoll As DataSet

      ''' <summary>
      ''' Must be set before the form loads: Load reads it to hide the document columns and Apri
      ''' reads it to choose the query.
      ''' </summary>
      Public bVisArti As Boolean = False
      ''' <summary>
      ''' Set to True only by Confirm; Cancel, Exit or any other close leaves it False.
      ''' </summary>
      Public bSeleziona As Boolean = False


      ''' <summary>
      ''' An empty Ditta falls back to the application's company. The function returns True on every
      ''' path.
      ''' </summary>
      Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

          oMenu = Menu
          oApp = oMenu.App

          oCallParams = Param

          If Ditta <> "" Then
              DittaCorrente = Ditta
          Else : DittaCorrente = oApp.Ditta
          End If

          GctlTipoDoc = ""

          Call Me.InitializeComponent()

          ' Taken after InitializeComponent so the designed size becomes the smallest size the
          ' user can resize to.
          Me.MinimumSize = Me.Size

          Return True

      End Function

      ''' <summary>
      ''' Stores the references and subscribes to the entity's RemoteEvent; each call adds one more
      ''' subscription.
      ''' </summary>
      Public Overridable Sub InitEntity(ByRef cleBoll As CLEVEBOLL, ByRef dtrCorpo As DataRow, ByRef dtrMovCla As DataRow)

          oCleBoll = cleBoll
          dtrEc = dtrCorpo
          Me.dtrMovCla = dtrMovCla

          AddHandler oCleBoll.RemoteEvent, AddressOf GestisciEventiEntity

      End Sub

      Public Overridable Sub InitControls()

          Dim tb As DataTable = New DataTable


          ' Paired with the call at the end so every control setting is applied inside one
          ' begin/end init bracket.
          InitControlsBeginEndInit(Me, False)

          Try
              ' Glyph errors are swallowed so a missing image file does not stop the remaining
              ' control setup.
              Try
                  tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.png"
                  tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.png"
                  tlbDispVariante.GlyphPath = oApp.ChildImageDir & "\tc.png"

                  tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.png"

              Catch ex As Exception

              End Try

              tlbMain.NTSSetToolTip()

              ' One code/description table feeds both the filter combo and the grid's mc_intipo
              ' column, so both show the same text for a stored code.
              tb.Columns.Add("cod", GetType(String))
              tb.Columns.Add("val", GetType(String))
              tb.Rows.Add(New Object() {"A", "Fattura Imm. emessa"})
              tb.Rows.Add(New Object() {"B", "DDT emesso"})
              tb.Rows.Add(New Object() {"C", "Corrispettivo emesso"})
              tb.Rows.Add(New Object() {"E", "Nota di Addeb. emessa"})
              tb.Rows.Add(New Object() {"F", "Ric.Fiscale Emessa"})
              tb.Rows.Add(New Object() {"I", "Riemissione Ric.Fiscali"})
              tb.Rows.Add(New Object() {"J", "Nota Accr. ricevuta"})
              tb.Rows.Add(New Object() {"L", "Fattura Imm. ricevuta"})
              tb.Rows.Add(New Object() {"M", "DDT ricevuto"})
              tb.Rows.Add(New Object() {"N", "Nota Accr. emessa"})
              tb.Rows.Add(New Object() {"S", "Fatt.Ric.Fisc. Emessa"})
              tb.Rows.Add(New Object() {"T", "Carico da produzione"})
              tb.Rows.Add(New Object() {"W", "Nota di prelievo"})
              tb.Rows.Add(New Object() {")", "Nota di arrivo"})
              tb.Rows.Add(New Object() {"Z", "Bolla di mov. interna"})

              edCodArt.NTSSetParamTabe(oMenu, oApp.Tr(Me, 132067272108816600, "Articolo"), 1, True)
              edDesArt.NTSSetParam(oMenu, oApp.Tr(Me, 132067272439831970, "Descrizione"), CLN__STD.DesartMaxLen, True)

              cbTipork.DataSource = tb
              cbTipork.ValueMember = "cod"
              cbTipork.DisplayMember = "val"
              cbTipork.NTSSetParam(oApp.Tr(Me, 132067274337199166, "Tipo doc."))
              ' Load calls Apri straight after this method, so the first search runs with type
              ' "M".
              cbTipork.SelectedValue = "M"

              ' Year accepts 0 to 9999 and number 0 to 999999999.
              edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 131322522589409489, "Anno"), "0", 4, 0, 9999)
              edSerie.NTSSetParam(oMenu, oApp.Tr(Me, 131322522610692721, "Serie"), CLN__STD.SerieMaxLen, True)
              edNumDoc.NTSSetParam(oMenu, oApp.Tr(Me, 131322522639491660, "Numero"), "0", 9, 0, 999999999)


              grvZoom.NTSSetParam(oMenu, oApp.Tr(Me, 132067268504151888, "Zoom conto lavoro"))

              ' The tick stores "S" or "N"; Apri drops any row whose value is not "N".
              xx_sel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 132067268530395750, "Sel."), "S", "N")

              mc_intipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 132067268547735468, "Tipo doc."), tb, "val", "cod")
              mc_inanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132067268564606886, "Anno"), "0", 4)
              mc_inserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132067268583977582, "Serie"), CLN__STD.SerieMaxLen, True, False)
              mc_innum.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132067268598504883, "Numero"), "0", 9)
              mc_inriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132067268613033629, "Riga"), "0", 9)
              mc_indatdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 132067268627717615, "Data doc."), True)

              mc_incodart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 132067268651461545, "Codice articolo"), 1, True)
              xx_desart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 132067268670831804, "Descr. articolo"), 0, True, False)

              mc_inquant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132067268686296977, "Quantità"), oApp.FormatQta, 13)
              mc_coefcons.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132067268703949843, "Coeff. consumo"), oApp.FormatQta, 13)

              grvZoom.NTSAllowDelete = False
              grvZoom.NTSAllowInsert = False
              ' Makes xx_sel the column driven by multiselection, which the select and deselect
              ' buttons act on.
              grvZoom.NTSColonnaMultiselezione = xx_sel.Name

              Me.NTSScriptExec("InitControls", Me, Nothing)

          Catch ex As Exception
              CLN__STD.GestErr(ex, Me, "")
          End Try

          InitControlsBeginEndInit(Me, True)

      End Sub

      Public Overridable Sub FRMORCLAZ_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
          Try

              ' Controls are configured before columns are hidden and before the first query reads
              ' the filter fields.
              Call InitControls()

              If bVisArti Then
                  mc_intipo.Visible = False
                  mc_inanno.Visible = False
                  mc_inserie.Visible = False
                  mc_innum.Visible = False
                  mc_inriga.Visible = False
                  mc_indatdoc.Visible = False
                  mc_coefcons.Visible = False
              End If

              ' Apri returns False when its query throws, since the function then ends without
              ' Return; the error is reported and the form closes.
              If Not Apri() Then
                  Me.Close()
                  Exit Sub
              End If

          Catch ex As Exception
              CLN__STD.GestErr(ex, Me, "")
          End Try
      End Sub

      Public Overridable Sub FRMORCLAZ_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
          Try
              ' Disposal errors are ignored so closing never shows an error.
              dcClaz.Dispose()
              dttClaz.Dispose()

          Catch ex As Exception

          End Try
      End Sub

      Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
          Try

              Me.Close()

          Catch ex As Exception
              CLN__STD.GestErr(ex, Me, "")
          End Try
      End Sub

      Public Overridable Function Apri() As Boolean
          Try

              ' Bindings are detached first so the grid is not left pointing at the table being
              ' replaced.
              dcClaz.DataSource = Nothing
              grZoom.DataSource = Nothing


              If bVisArti Then
                  dttClaz = oCleBoll.ZoomClavArti(dtrEc, edCodArt.Text, edDesArt.Text, cbTipork.SelectedValue, CLN__STD.NTSCInt(edAnno.Text), edSerie.Text, CLN__STD.NTSCInt(edNumDoc.Text))
              Else
                  dttClaz = oCleBoll.ZoomClavDocu(dtrEc, dtrMovCla, edCodArt.Text, edDesArt.Text, cbTipork.SelectedValue, CLN__STD.NTSCInt(edAnno.Text), edSerie.Text, CLN__STD.NTSCInt(edNumDoc.Text))

                  ' The loop runs backwards because a removed row shifts later indices; with three
                  ' rows, removing index 2 leaves indices 1 and 0 still valid.
                  For i As Integer = dttClaz.Rows.Count - 1 To 0 Step -1

                      ' A row is dropped when dttMOVCLA already holds a row with the same type,
                      ' year, series, number and line and mc_ouriga equal to this body row's
                      ' ec_riga, or when the row arrives with xx_sel other than "N". String keys
                      ' are quoted with CStrSQL; numeric keys are inserted as text.
                      If oCleBoll.dttMOVCLA.Select("mc_intipo = " & CLN__STD.CStrSQL(dttClaz.Rows(i).Item("mc_intipo")) & " AND " & _
                                                   "mc_inanno = " & dttClaz.Rows(i).Item("mc_inanno").ToString & " AND " & _
                                                   "mc_inserie = " & CLN__STD.CStrSQL(dttClaz.Rows(i).Item("mc_inserie")) & " AND " & _
                                                   "mc_innum = " & dttClaz.Rows(i).Item("mc_innum").ToString & " AND " & _
                                                   "mc_inriga = " & dttClaz.Rows(i).Item("mc_inriga").ToString & " AND " & _
                                                   "mc_ouriga = " & dtrEc.Item("ec_riga").ToString).Length > 0 OrElse _
                         CLN__STD.NTSCStr(dttClaz.Rows(i).Item("xx_sel")) <> "N" Then

                          dttClaz.Rows(i).Delete()
                          ' For a row read from storage, Delete only marks it deleted;
                          ' AcceptChanges then removes it from Rows, so later reads never touch a
                          ' deleted row.
                          dttClaz.AcceptChanges()
                      End If

                  Next i
              End If

              ' The new table is bound only after pruning, so the grid never shows removed rows.
              dcClaz.DataSource = dttClaz
              grZoom.DataSource = dcClaz

              grvZoom.Focus()

              Return True

          Catch ex As Exception
              CLN__STD.GestErr(ex, Me, "")
          End Try
      End Function
      Public Overridable Sub CmdRicerca_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRicerca.Click
          Try

              ' The result is ignored, so the form stays open even if the search fails.
              Call Apri()

          Catch ex As Exception
              CLN__STD.GestErr(ex, Me, "")
          End Try
      End Sub

      Public Overridable Sub CmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
          Try

              Me.Close()

          Catch ex As Exception
              CLN__STD.GestErr(ex, Me, "")
          End Try
      End Sub

      'corpoPluginBefore

      Public Overridable Sub CmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
          Try
              ' Set before Close so the flag is already True when the caller regains control.
              bSeleziona = True
              ' The tick of the focused row is still the grid's edit: ended here, so the caller's
              ' select of xx_sel = 'S' finds it.
              grvZoom.UpdateCurrentRow()

              Me.Close()

          Catch ex As Exception
              CLN__STD.GestErr(ex, Me, "")
          End Try
      End Sub

      Public Overridable Sub CmdSeleziona_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSeleziona.Click
          Try
              ' Acts on the xx_sel column set as the multiselect column in InitControls.
              grvZoom.NTSSelezionaRigheVisibili()

          Catch ex As Exception
              CLN__STD.GestErr(ex, Me, "")
          End Try
      End Sub

      Public Overridable Sub CmdDeseleziona_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDeseleziona.Click
          Try
              grvZoom.NTSDeselezionaRigheVisibili()

          Catch ex As Exception
              CLN__STD.GestErr(ex, Me, "")
          End Try
      End Sub


      ''' <summary>
      ''' Only fills the description; the grid is refreshed only when the search button runs Apri.
      ''' </summary>
      Public Overridable Sub edCodArt_ValidatedAndChanged(ByVal sender As Object, ByVal e As EventArgs) Handles edCodArt.ValidatedAndChanged

          Dim CodRes As String = ""

          Try

              ' A blank code clears the description without querying the database.
              If edCodArt.Text.Trim = "" Then

                  edDesArt.Text = ""

              Else
                  ' Looks up the code in the current company's artico table; on success CodRes
                  ' receives the description.
                  If oMenu.ValCodiceDb(edCodArt.Text, DittaCorrente, "artico", "S", CodRes, Nothing, "", "", "") Then
                      edDesArt.Text = CodRes
                  Else
                      ' The code is left as typed; only the description is cleared.
                      oApp.MsgBoxErr(oApp.Tr(Me, 132067937489305293, "Articolo non trovato."))
                      edDesArt.Text = ""
                  End If

              End If

          Catch ex As Exception
              CLN__STD.GestErr(ex, Me, "")
          End Try

      End Sub

      'corpoPluginAfter

End Class
