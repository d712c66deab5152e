' Shows the document flow that the entity object computes, either as a diagram of node controls
' joined by coloured lines or as a read-only grid. NTSSetParam must run first. It creates and
' initialises oCleFldo, maps the grid columns and chooses the mode: grid when IsBis() or
' oMenu.bForzaFormX is true, the node panel otherwise. CalcolaFlusso writes the starting
' document's keys into oCleFldo and asks it to compute the flow. DisegnaFlusso then reads the
' nodes and links back and either fills dsFldo or places NTSXXNODO controls on pnNodi.
' RefreshLinee turns the links into coordinate strings in arLinee for pnNodi_Paint, and the node
' and button handlers open, print or recompute the flow from a chosen node.
Imports System.Data
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Imaging

Partial Public Class NTSXXFLDO
    Inherits NTSUserControl

#Region " Dic. Dati "

    ''' <summary>
    ''' Entity object returned by NTSIstanziaDll in NTSSetParam. Almost every other method reads or
    ''' sets flow keys and results through it, so it must exist before CalcolaFlusso, DisegnaFlusso
    ''' or any node handler runs.
    ''' </summary>
    Public oCleFldo As CLEXXFLDO
    ''' <summary>
    ''' Parameter object received by NTSSetParam; in this class it is only stored.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Holds the single FLDO table that DisegnaFlusso rebuilds in grid mode; its tables are removed
    ''' before each rebuild.
    ''' </summary>
    Public dsFldo As New DataSet
    ''' <summary>
    ''' Sits between the FLDO table and grFldo, so handlers can read the selected node back through
    ''' grvFldo.NTSGetCurrentDataRow.
    ''' </summary>
    Public dcFldo As New BindingSource
    ''' <summary>
    ''' Hosting child form, found with FindForm in NTSSetParam. It supplies the remoting settings,
    ''' script and current company, and it receives the entity's events; methods that use it fail
    ''' while it is Nothing.
    ''' </summary>
    Public oParent As FRM__CHIL = Nothing
    ''' <summary>
    ''' Connector segments for pnNodi_Paint, each a string "y1;x1;y2;x2;attrib". RefreshLinee
    ''' rebuilds it and PulisciFlusso empties it.
    ''' </summary>
    Public arLinee As New ArrayList
    ''' <summary>
    ''' Node links returned by GetFlusso. ttl_nodoidl is used as the source node, ttl_nodoidr as the
    ''' target, and ttl_attrib picks the line colour.
    ''' </summary>
    Public dttLink As DataTable

#End Region 'Dic. Dati

    ''' <summary>
    ''' Forwards every RemoteEvent raised by oCleFldo to the hosting form's own handler. An
    ''' exception there is logged through GestError instead of going back to the entity that raised
    ''' the event.
    ''' </summary>
    Public Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim ctrScn As Control = Nothing
        Try
            oParent.GestisciEventiEntity(sender, e)
        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the designer setup, then makes the designed size the minimum so the layout cannot
    ''' shrink below it.
    ''' </summary>
    Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MinimumSize = Me.Size
    End Sub

    ''' <summary>
    ''' Must be called once after the control is placed on an FRM__CHIL form, because oParent comes
    ''' from FindForm and most later methods use it. The order matters. oMenu and oApp are set first
    ''' because entity creation and the messages use them. The entity is created and initialised
    ''' before its strChildParent and company are set. PulisciFlusso runs only after the grid and
    ''' panels are configured. A failure in creation or Init returns early, leaving the grid
    ''' unmapped and the closing hook unregistered.
    ''' </summary>
    Sub NTSSetParam(ByRef Menu As CLE__MENU, ByVal NomeCampo As String, ByVal ChildChiamante As String, ByRef Param As CLE__CLDP)
        Try

            'colleghiamo le variabili di menu
            oMenu = Menu
            oApp = oMenu.oApp
            strNomeCampo = NomeCampo
            oCallParams = Param
            ' If the hosting form is not an FRM__CHIL, the cast throws. The Catch below logs it
            ' and the rest of the setup is skipped.
            oParent = CType(Me.FindForm, FRM__CHIL)

            Dim ErrStr As String = ""
            Dim oChild As Object = Nothing

            'creiamo il cle (che a sua volta crea il dm)
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNXXFLDO", "BEXXFLDO", oChild, ErrStr) Then
                ' On creation failure the text returned in ErrStr is shown and oCleFldo stays
                ' Nothing.
                oApp.MsgBoxErr(oApp.Tr(Me, 128271029889882656, "ERRORE in fase di creazione Entity:" & vbCrLf & ErrStr))
                Exit Sub
            End If
            'Mi salvo il puntatore al cle
            oCleFldo = oChild

            'Inizializzo e leggo le proprietà dell'entity
            oParent.bRemoting = Menu.Remoting("BNXXFLDO", oParent.strRemoteServer, oParent.strRemotePort)
            ' The handler is attached before Init is called, so any event the entity raises from
            ' then on reaches the hosting form.
            AddHandler oCleFldo.RemoteEvent, AddressOf GestisciEventiEntity

            ' If Init returns False, setup stops here: grid columns, mode selection and the
            ' FormClosing handler are not set up.
            If Not oCleFldo.Init(oApp, oParent.NTSScript, oMenu.oCleComm, "", oParent.bRemoting, oParent.strRemoteServer, oParent.strRemotePort) Then
                Exit Sub
            End If

            oCleFldo.strChildParent = ChildChiamante
            oCleFldo.strDittaCorrente = oParent.DittaCorrente


            'mappamento campi maschera e griglia

            grvFldo.NTSSetParam(oMenu, "")
            ' Binds the four columns that DisegnaFlusso creates in the FLDO table: xx_id as a
            ' number, and the predecessor list, successor list and description as strings.
            xx_id.NTSSetParamNUM(oMenu, "", "0", 9)
            xx_idprec.NTSSetParamSTR(oMenu, "", 0, True)
            xx_idsuc.NTSSetParamSTR(oMenu, "", 0, True)
            xx_descr.NTSSetParamSTR(oMenu, "", 0, True, True)

            ' The grid only displays the flow: inserting, updating and deleting rows is turned
            ' off.
            grvFldo.NTSAllowInsert = False
            grvFldo.NTSAllowUpdate = False
            grvFldo.NTSAllowDelete = False
            grvFldo.Enabled = False

            ' Rows are at least 50 pixels high because each grid description has a second line
            ' holding the node notes.
            If grvFldo.RowHeight < 50 Then grvFldo.RowHeight = 50

            ' Starts from an empty 2000-pixel canvas with scroll ranges set before any flow is
            ' drawn.
            PulisciFlusso()

            ' Grid mode hides the node canvas and both scroll bars, and pnSBS fills the whole
            ' control. The same IsBis() Or oMenu.bForzaFormX test recurs in the drawing, painting
            ' and click code to keep the two modes apart.
            If IsBis() Or oMenu.bForzaFormX Then
                pnNodi.Visible = False
                VScrool.Visible = False
                HScrool.Visible = False
                pnSBS.Visible = True
                pnSBS.Dock = DockStyle.Fill
                pnSBS.Visible = True
                cmdSbsApriDocNoMod.Visible = False

            Else
                pnSBS.Visible = False
            End If

            ' Help text listing the mouse gestures that the node and canvas handlers below
            ' implement. The label sits at the top of pnNodi, and its height sets where
            ' DisegnaFlusso places the first node of each column.
            lbMemo.Text = oApp.Tr(Me, 130858270917623716, "Doppio click sull'immagine per aprire il documento, CTRL+Doppio click per aprire il documento non modale" & vbCrLf & _
                                                          "Ctrl+click sull'immagine stampa il documento" & vbCrLf & _
                                                          "Click singolo sulla descrizione per aprire/chiudere informazioni aggiuntive sul nodo" & vbCrLf & _
                                                          "Alt+click sull'immagine  di un nodo per rieseguire il disegno del flusso partendo dal nodo su cui si è premuto" & vbCrLf & _
                                                          "Alt+click sullo sfondo stampa il flusso a video" & vbCrLf & _
                                                          "Click e tenere premuto sull'immagine per spostare un nodo")

            'handler per gestione chiusura form per datablocking gestito sull'entity, a cui ha accesso anche il dm
            AddHandler Me.pnNodi.FindForm.FormClosing, AddressOf FormParent_FormClosing

        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    ''' <summary>
    ''' Hooked to the hosting form's FormClosing in NTSSetParam. For each of the two work tables
    ''' whose instance id the entity holds, it asks the menu to reset that id. An unset id skips the
    ''' reset for that table. Errors are logged so they do not interrupt the form closing.
    ''' </summary>
    Overridable Sub FormParent_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        Try
            ' devo effettuare il reset del numero instance della tabella se si è effettuato lo svuotamento sul chiude form
            If oCleFldo.lIITTFldonod <> Nothing Then
                oMenu.ResetTblInstId("TTFLDONOD", False, oCleFldo.lIITTFldonod)
            End If

            If oCleFldo.lIITTFldolin <> Nothing Then
                oMenu.ResetTblInstId("TTFLDOLIN", False, oCleFldo.lIITTFldolin)
            End If

        Catch ex As Exception
            Dim ErrStr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub


    Public ReadOnly Property NTSVisibleToUser() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Computes and shows the flow for one starting document. The caller fills only the key group
    ''' of its document and passes zeros and empty strings for the rest, as Nodo_pcImage_Click does.
    ''' The groups are: document type, year, series, number, version and account; or a journal
    ''' entry's date, number and row; or an instalment's year, letter, number and rata. It returns
    ''' False when drawing fails or on an exception. It returns True when the entity finds no flow,
    ''' and the panel is then left empty.
    ''' </summary>
    Overridable Function CalcolaFlusso(ByVal strTipork As String, _
                            ByVal nAnno As Integer, _
                            ByVal strSerie As String, _
                            ByVal lNumero As Integer, _
                            ByVal nVers As Integer, _
                            ByVal lConto As Integer, _
                            ByVal strDatreg As String, _
                            ByVal lNumreg As Integer, _
                            ByVal nRigareg As Integer, _
                            ByVal nAnnpar As Integer, _
                            ByVal strAlfpar As String, _
                            ByVal lNumpar As Integer, _
                            ByVal nNumrata As Integer) As Boolean
        Try
            ' Wait cursor during the whole computation; the Finally block restores the default
            ' cursor on every exit path.
            Me.FindForm.Cursor = Cursors.WaitCursor

            ' Old nodes and lines are removed first, so a failed or empty computation leaves a
            ' blank canvas rather than the previous diagram.
            PulisciFlusso()

            ' Keys are written into the entity's fields before its CalcolaFlusso is called,
            ' because that call takes no arguments.
            oCleFldo.strTipork = strTipork
            oCleFldo.nAnno = nAnno
            oCleFldo.strSerie = strSerie
            oCleFldo.lNumero = lNumero
            oCleFldo.nVers = nVers
            oCleFldo.lConto = lConto

            oCleFldo.strDatreg = strDatreg
            oCleFldo.lNumreg = lNumreg
            oCleFldo.nRigareg = nRigareg

            oCleFldo.nAnnpar = nAnnpar
            oCleFldo.strAlfpar = strAlfpar
            oCleFldo.lNumpar = lNumpar
            oCleFldo.nNumrata = nNumrata

            ' The entity's result is read back by DisegnaFlusso through GetFlusso. When the entity
            ' returns False, nothing is drawn.
            If oCleFldo.CalcolaFlusso() Then
                If Not DisegnaFlusso() Then Return False
            End If
            Return True

        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Me.FindForm.Cursor = Cursors.Default
        End Try

    End Function


    ''' <summary>
    ''' Removes all node controls and connectors, then resets pnNodi to a 2000 by 2000 canvas at the
    ''' origin and recomputes the scroll ranges. During the clearing lbMemo is moved onto pnFldo, so
    ''' the dispose loop below, which always takes child 0, does not destroy it. The label is moved
    ''' back afterwards. The function returns True, or False after a logged exception.
    ''' </summary>
    Overridable Function PulisciFlusso() As Boolean

        Try

            ' Metto la label sul panel esterno cosi i nodi possono sparire senza toccare la label
            lbMemo.Parent = pnFldo

            ' Svuoto il Panel
            While pnNodi.Controls.Count > 0
                ' Disposing a child removes it from Controls, so the count drops and index 0
                ' becomes the next child. The loop ends when the panel is empty.
                pnNodi.Controls(0).Dispose()
            End While

            ' Without this, the next paint would draw lines for nodes that no longer exist.
            arLinee.Clear()

            ' Rifaccio il refresh (per pulirlo dalle vecchie linee)
            pnNodi.Refresh()

            ' rimetto la label al suo posto originale
            lbMemo.Parent = pnNodi

            ' Keeps the canvas behind the scroll bars, which are brought to the front below.
            pnNodi.SendToBack()

            ' Stato iniziale (max e min)

            pnNodi.Left = 0
            ' The canvas starts at the top-left with a fixed 2000 by 2000 size. DisegnaFlusso
            ' later changes only its height.
            pnNodi.Top = 0
            pnNodi.Height = 2000
            pnNodi.Width = 2000

            If pnNodi.Height - Me.Height < 0 Then
                pnNodi.Height = pnNodi.Width - (pnNodi.Height - Me.Height)
            End If

            ' A control wider than the canvas widens the canvas to the control's width: with
            ' Me.Width 2500, the width becomes 2000 - (2000 - 2500) = 2500.
            If pnNodi.Width - Me.Width < 0 Then
                pnNodi.Width = pnNodi.Width - (pnNodi.Width - Me.Width)
            End If


            VScrool.Minimum = 0
            HScrool.Minimum = 0
            ' The scroll range is the part of the canvas that the control hides. For example, a
            ' 2000-high canvas in a 600-high control gives 0 to 1400, which VScrool_Scroll turns
            ' into pnNodi.Top values from 0 down to -1400.
            VScrool.Maximum = pnNodi.Height - Me.Height
            HScrool.Maximum = pnNodi.Width - Me.Width
            HScrool.Value = 0
            VScrool.Value = VScrool.Minimum
            HScrool.BringToFront()
            VScrool.BringToFront()
            Return True

        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Function


    ''' <summary>
    ''' Reads the computed nodes (DttTop) and links (dttLink) from the entity and shows them. In
    ''' grid mode it builds the FLDO table, listing each node's predecessors and successors, and
    ''' binds it. Otherwise it lays the nodes out in table order. A change of ttn_livello starts a
    ''' new column to the right, and each new column starts 10 pixels lower than the previous one.
    ''' RefreshLinee then computes the connectors, and the canvas height is fitted to the lowest
    ''' node. It returns False when GetFlusso fails or on an exception.
    ''' </summary>
    Overridable Function DisegnaFlusso() As Boolean
        Dim DttTop As New DataTable
        Dim nIDNodoCorr As Integer
        Dim i As Integer
        Dim dtrT As DataRow = Nothing
        Dim Nodo As NTSXXNODO = Nothing
        Dim YOffset As Integer = 0
        ' Width of the last node created (170 until one exists); used as the horizontal step to
        ' the next column.
        Dim MaxWidth As Integer = 170
        Dim NodiPrecedenti As String = ""
        Dim NodiSuccessivi As String = ""

        Try

            ' Recupera il Flusso
            If Not oCleFldo.GetFlusso(DttTop, dttLink) Then
                ' The panel has already been cleared by the caller, so a failed read leaves it
                ' empty.
                Return False
            End If

            ' se siamo in bis, modifichiamo il caricamento della griglia relativa al flusso
            If IsBis() Or oMenu.bForzaFormX Then

                grFldo.DataSource = Nothing
                ' The old FLDO table is removed first, because adding a second table with the same
                ' name to a DataSet throws.
                If dsFldo.Tables.Count > 0 Then dsFldo.Tables.Clear()

                Dim dttFLDO As DataTable

                dttFLDO = dsFldo.Tables.Add("FLDO")

                dttFLDO.Columns.Add("xx_id", GetType(Integer))
                dttFLDO.Columns.Add("xx_idprec", GetType(String))
                dttFLDO.Columns.Add("xx_idsuc", GetType(String))
                dttFLDO.Columns.Add("xx_descr", GetType(String))

                ' Grid rows are sorted by level, then by node id, whatever order GetFlusso
                ' returned them in.
                Dim dtrTemp() As DataRow = DttTop.Select("", "ttn_livello ASC, ttn_nodoid ASC")
                For Each dtrT In dtrTemp

                    NodiPrecedenti = ""
                    ' Predecessors are the links whose target is this node, and their sources are
                    ' joined with ", ". For example, links 2->5 and 3->5 give "2, 3" for node 5.
                    Dim DrLinee() As DataRow = dttLink.Select("ttl_nodoidr = " & dtrT("ttn_nodoid").ToString)
                    For Each DrLinea As DataRow In DrLinee
                        NodiPrecedenti &= CLN__STD.NTSCStr(DrLinea("ttl_nodoidl")) & ", "
                    Next DrLinea
                    ' Drops the trailing ", " separator; a node with no incoming link keeps an
                    ' empty string.
                    If NodiPrecedenti <> "" Then NodiPrecedenti = NodiPrecedenti.Substring(0, NodiPrecedenti.Length - 2)

                    NodiSuccessivi = ""
                    ' Successors use the opposite direction: links that start at this node,
                    ' listing their targets.
                    Dim DrLineeSucc() As DataRow = dttLink.Select("ttl_nodoidl = " & dtrT("ttn_nodoid").ToString)
                    For Each DrLineaSucc As DataRow In DrLineeSucc
                        NodiSuccessivi &= CLN__STD.NTSCStr(DrLineaSucc("ttl_nodoidr")) & ", "
                    Next DrLineaSucc
                    If NodiSuccessivi <> "" Then NodiSuccessivi = NodiSuccessivi.Substring(0, NodiSuccessivi.Length - 2)

                    ' Values follow the column order: id, predecessors, successors, then the
                    ' caption with the node notes on a second line.
                    dsFldo.Tables("FLDO").Rows.Add(dtrT("ttn_nodoid"), NodiPrecedenti, NodiSuccessivi, DeterminaDescrizione(dtrT) & vbCrLf & CLN__STD.NTSCStr(dtrT("ttn_note")))
                Next
                ' Added rows are marked unchanged before the table is bound to the grid.
                dsFldo.AcceptChanges()

                dcFldo.DataSource = dsFldo.Tables("FLDO")

                grFldo.DataSource = dcFldo

                ' Grid mode ends here: no node controls, connectors or canvas resizing are done.
                Return True

            End If

            ' Definisco la distanza tra un panel e l'altro
            Dim XInizio As Integer = 10
            ' The first node of the first column goes 5 pixels below the help label at the top of
            ' the canvas.
            Dim YInizio As Integer = lbMemo.Height + 5
            Dim YMax As Integer = YInizio
            ' Placeholder until the first row, where it takes that row's level.
            Dim _nLivello As Integer = -3
            ' Set at the end of an iteration when the next row's level differs. It is cleared
            ' after each column shift.
            Dim StaNascendoUnNuovoLivello As Boolean = True

            ' Controllo singolo nodo 
            For i = 0 To DttTop.Rows.Count - 1

                dtrT = DttTop.Rows(i)

                If i = 0 Then _nLivello = CLN__STD.NTSCInt(dtrT("ttn_livello"))

                nIDNodoCorr = CLN__STD.NTSCInt(dtrT("ttn_nodoid"))

                ' _nLivello holds the previous row's level here, so a different value means this
                ' row opens a new column.
                If _nLivello = CLN__STD.NTSCInt(dtrT("ttn_livello")) Then
                    ' stesso livello: il nodo va sotto al precedente
                Else
                    If StaNascendoUnNuovoLivello Then

                        ' Nuova colonna: riparto dall'alto, leggermente spostato
                        YOffset = YOffset + 10
                        ' Worked example with a 20-pixel label: column 1 starts at Y 25, column 2
                        ' at 35 and column 3 at 45. X goes from 10 to 10 + width + 30, so with
                        ' 170-wide nodes the columns sit at 10, 210 and 410.
                        YInizio = lbMemo.Height + 5 + YOffset
                        If YMax < YInizio Then YMax = YInizio

                        XInizio = XInizio + (MaxWidth + 30)
                        StaNascendoUnNuovoLivello = False

                    End If
                End If

                ' Il nuovo Nodo

                If nIDNodoCorr <= 500 Then

                    ' Only node ids up to 500 get a control. At the first id above 500, DttTop is
                    ' cleared and True is returned, so that row and all later rows are not drawn,
                    ' and RefreshLinee and the height fitting below are not reached.
                    Nodo = New NTSXXNODO
                    ' The name ceNodo_<id> is the key that RefreshLinee uses to look a node's
                    ' control up from the ids in dttLink.
                    Nodo.Name = "ceNodo_" & CLN__STD.NTSCInt(dtrT("ttn_nodoid")).ToString

                    Nodo.NTSSetParam(oMenu, "Nodo_" & CLN__STD.NTSCInt(dtrT("ttn_nodoid")).ToString, oCleFldo.strChildParent, Nothing)
                    Nodo.VisNote = False

                    ' aggiunge il Nodo sul Panel
                    Nodo.Parent = pnNodi
                    ' The width is read after the node is placed on the panel, and it sets the
                    ' step for the next column.
                    MaxWidth = Nodo.Width
                    Nodo.BorderStyle = BorderStyle.FixedSingle
                    ' Image gestures cover click (restart or print), double click (open the
                    ' document) and the MouseDown/MouseMove/MouseUp drag. Clicking either label
                    ' toggles the notes.
                    AddHandler Nodo.pcImage.Click, AddressOf Nodo_pcImage_Click

                    AddHandler Nodo.pcImage.DoubleClick, AddressOf Nodo_pcImage_DoubleClick

                    ' Drag 'n' drop dell'immagine sul panel
                    AddHandler Nodo.pcImage.MouseMove, AddressOf Nodo_PcImage_MouseMove
                    AddHandler Nodo.pcImage.MouseDown, AddressOf Nodo_PcImage_MouseDown
                    AddHandler Nodo.pcImage.MouseUp, AddressOf Nodo_PcImage_MouseUp
                    ' Click sul testo per aprire/chiudere le note
                    AddHandler Nodo.lbTesto.Click, AddressOf Nodo_lbTesto_Click
                    AddHandler Nodo.lbNote.Click, AddressOf Nodo_lbTesto_Click

                Else
                    ' smetto di elaborare oltre il nodo 500 (per evitare intasamenti)
                    DttTop.Clear()
                    Return True

                End If

                ' Posiziono il Nodo

                Nodo.Top = YInizio
                ' YMax tracks the lowest Y any node reaches, so the canvas height can be fitted
                ' after the loop.
                If YMax < YInizio Then YMax = YInizio
                Nodo.Left = XInizio

                ' Riempio il nodo

                ' nodoid
                Nodo.IDNodo = nIDNodoCorr
                ' tipoogg
                Nodo.Picture = CLN__STD.NTSCInt(dtrT("ttn_tipoogg")).ToString
                ' note
                Nodo.Note = CLN__STD.NTSCStr(dtrT("ttn_note"))

                ' Determino la descrizione
                Nodo.Caption = DeterminaDescrizione(dtrT)

                ' Nuova Y per il prossimo nodo
                YInizio = YInizio + (Nodo.Height + 10)
                ' The next node in the same column goes 10 pixels below the bottom of this one.
                If YMax < YInizio Then YMax = YInizio

                ' Verifico se il prossimo nodo è un nuovo livello
                _nLivello = CLN__STD.NTSCInt(dtrT("ttn_livello"))
                ' Looks one row ahead: if the next row has a different level, the flag asks for a
                ' column shift on the next iteration.
                If i + 1 < DttTop.Rows.Count Then
                    If _nLivello <> CLN__STD.NTSCInt(DttTop.Rows(i + 1)("ttn_livello")) Then StaNascendoUnNuovoLivello = True
                End If

            Next

            ' Disegno le linee

            RefreshLinee()

            ' Adds a 200-pixel margin below the lowest node and never makes the canvas shorter
            ' than the control. For example, YMax 900 becomes 1100, while a 1200-high control
            ' raises it to 1200 with a vertical scroll range of 0.
            YMax = YMax + 200
            If YMax < Me.Height Then YMax = Me.Height

            pnNodi.Height = YMax
            VScrool.Maximum = pnNodi.Height - Me.Height
            Return True

        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' The node table is emptied on every exit, including the grid-mode return; dttLink
            ' stays filled for RefreshLinee and the click handlers.
            DttTop.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Builds a node caption from its row. A translated label is chosen by ttn_tipoogg and then
    ''' ttn_tipork, followed by number, series and date, or the journal or instalment data. In
    ''' diagram mode the parts are split over lines to fit the node box; in grid mode they stay on
    ''' one line. An unlisted object type yields an empty string, and an unlisted document type
    ''' keeps only the number and date part. An exception returns an empty string.
    ''' </summary>
    Overridable Function DeterminaDescrizione(ByRef dtrT As DataRow) As String
        Dim Valore As String = ""
        Dim tipoOp As String
        Dim Tipo As String

        Try

            ' Determina la descrizione del tipo di nodo

            Tipo = dtrT("ttn_tipoogg").ToString

            ' Object types handled: 1 orders and commitments, 2 delivery notes and production
            ' loads, 3 and 4 invoices, receipts and notes, 5 journal entries, 6 instalments, 7
            ' offers, and 8 "Nota Prel." documents.
            Select Case Tipo
                ' "Ordini/Imp	00000000000	Tipo Ord 0000 Nr. DPDNRT/00 Rev. 00"	String
                Case "1"

                    ' Tipo op.
                    '1 Ordine Fornitore
                    '2 Ordine Interno
                    '3 Impegno di Ricezione
                    '4 Impegno Cliente
                    tipoOp = dtrT("ttn_tipork").ToString
                    Select Case tipoOp
                        Case "O"
                            Valore = oApp.Tr(Me, 128789954412089000, "Ord.Forn.")
                        Case "H"
                            Valore = oApp.Tr(Me, 128789954833913000, "Ord.Prod.")
                        Case "R"
                            Valore = oApp.Tr(Me, 128789954844209000, "Imp.Cli.")
                        Case "V"  'impegno cliente in attesa di ordine o ordine fornitore in attesa di fattura
                            Valore = oApp.Tr(Me, 130056476569170614, "I.C. aperto")
                        Case "$"
                            Valore = oApp.Tr(Me, 130056550464623151, "O.F. aperto")
                    End Select

                    ' The series is appended only when it is not a single space. For example,
                    ' number 15 with series "A" gives " n. 15/A", and with series " " it gives "
                    ' n. 15".
                    Valore &= " n. " & dtrT("ttn_numero").ToString & _
                            IIf(dtrT("ttn_serie").ToString <> " ", "/" & dtrT("ttn_serie").ToString, "").ToString

                    ' The line break is added only in diagram mode, so the caption wraps inside
                    ' the node box.
                    If Not (IsBis() Or oMenu.bForzaFormX) Then Valore &= vbCrLf

                    Valore &= " del " & CLN__STD.NTSCDate(dtrT("ttn_datreg")).ToShortDateString


                Case "2"

                    ' Tipo op.
                    '1 DDT Emesso
                    '2 DDT Ricezione
                    '3 DDT Carico di Produzione
                    tipoOp = dtrT("ttn_tipork").ToString
                    Select Case tipoOp
                        Case "B"
                            Valore = oApp.Tr(Me, 128789954871353000, "DDT Em.")
                        Case "M"
                            Valore = oApp.Tr(Me, 128789954879153000, "DDT Ric.")
                        Case "T"
                            Valore = oApp.Tr(Me, 128789954890073000, "Car.Prod.")
                    End Select

                    Valore &= " n. " & dtrT("ttn_numero").ToString & _
                            IIf(dtrT("ttn_serie").ToString <> " ", "/" & dtrT("ttn_serie").ToString, "").ToString

                    If Not (IsBis() Or oMenu.bForzaFormX) Then Valore &= vbCrLf

                    Valore &= " del " & CLN__STD.NTSCDate(dtrT("ttn_datreg")).ToShortDateString

                Case "3", "4"

                    ' Tipo op.
                    '1 Fattura Immediata Emessa
                    '2 Corrispettivo Emesso
                    '3 Fattura Differita Emessa
                    '4 Nota Addebito Emessa
                    '5 Ricevuta Fiscale Emessa
                    '6 Nota Accredito Ricevuta
                    '7 Nota Accredito Differita Ricevuta
                    '8 Fattura Differita Ricevuta
                    '9 Fattura Immediata Ricevuta
                    '@ Nota Accredito Emessa
                    '# Nota Accredito Differita Emessa

                    '^ Fattura/Ricevuta Fiscale Emessa
                    '* Bolla di movimentazione interna

                    tipoOp = dtrT("ttn_tipork").ToString
                    Select Case tipoOp
                        ' A,N = fattura immediata
                        ' B,M = ddt omaggio o ricezione

                        Case "A"
                            Valore = oApp.Tr(Me, 128789954899589000, "Fatt.Imm.Em.")
                        Case "C"
                            Valore = oApp.Tr(Me, 128789954918309000, "Corrisp.Em.")
                        Case "D"
                            Valore = oApp.Tr(Me, 128789954929385000, "Fatt.Diff.Em.")
                        Case "E"
                            Valore = oApp.Tr(Me, 128789954937809000, "Nota Add.Em.")
                        Case "F"
                            Valore = oApp.Tr(Me, 128789954955125000, "Ric.Fisc.Em.")
                        Case "J"
                            Valore = oApp.Tr(Me, 128789954968073000, "Nota Accr.Ric.")
                        Case "("
                            Valore = oApp.Tr(Me, 129243519262216797, "Nota Accr.Diff.Ric.")
                        Case "K"
                            Valore = oApp.Tr(Me, 128789954976029000, "Fatt.Diff.Ric.")
                        Case "L"
                            Valore = oApp.Tr(Me, 128789954983361000, "Fatt.Imm.Ric.")
                        Case "N"
                            Valore = oApp.Tr(Me, 128789955019709000, "Nota Accr.Em.")
                        Case "£"
                            Valore = oApp.Tr(Me, 129243519393496094, "Nota Accr.Diff.Em.")
                        Case "S"
                            Valore = oApp.Tr(Me, 128789955026885000, "Fatt/Ric.fisc.Em.")
                        Case "Z"
                            Valore = oApp.Tr(Me, 130626167983344605, "Bolla di Mov. Int.")

                    End Select

                    Valore &= " n. " & dtrT("ttn_numero").ToString & _
                            IIf(dtrT("ttn_serie").ToString <> " ", "/" & dtrT("ttn_serie").ToString, "").ToString

                    If Not (IsBis() Or oMenu.bForzaFormX) Then Valore &= vbCrLf

                    Valore &= " del " & CLN__STD.NTSCDate(dtrT("ttn_datreg")).ToShortDateString

                Case "5"


                    Valore &= oApp.Tr(Me, 128789955035465000, "Reg. PN") & " n." & dtrT("ttn_numreg").ToString

                    If Not (IsBis() Or oMenu.bForzaFormX) Then Valore &= vbCrLf

                    Valore &= " del " & CLN__STD.NTSCDate(dtrT("ttn_datreg")).ToShortDateString


                    ' The suffix comes from the node notes, searched without regard to case. Notes
                    ' containing "fat" add " (FT)", notes containing "not" add " (NA)", and notes
                    ' containing both get both suffixes.
                    If InStr(1, CLN__STD.NTSCStr(dtrT("ttn_note")), "fat", CompareMethod.Text) > 0 Then Valore &= " (FT)"
                    If InStr(1, CLN__STD.NTSCStr(dtrT("ttn_note")), "not", CompareMethod.Text) > 0 Then Valore &= " (NA)"

                Case "6"
                    ' "Scadenza n° N/R V del 0000 Rata 00 scad. 00/00/0000"

                    Valore &= oApp.Tr(Me, 128789955045605000, "Scadenza") & " n. " & dtrT("ttn_numpar").ToString & _
                            IIf(dtrT("ttn_alfpar").ToString <> " ", "/" & dtrT("ttn_alfpar").ToString, "").ToString

                    If Not (IsBis() Or oMenu.bForzaFormX) Then Valore &= vbCrLf

                    ' The instalment year and rata number come from ttn_annpar and ttn_numrata.
                    ' The date printed after "scad." is ttn_datreg.
                    Valore &= " del " & dtrT("ttn_annpar").ToString & _
                              " Rata " & dtrT("ttn_numrata").ToString

                    If Not (IsBis() Or oMenu.bForzaFormX) Then Valore &= vbCrLf

                    Valore &= " scad. " & CLN__STD.NTSCDate(dtrT("ttn_datreg")).ToShortDateString

                Case "7"

                    ' "Offerta 0000/00 rev. 00"

                    Valore = oApp.Tr(Me, 128789955064793000, "Off. N° ") & dtrT("ttn_numero").ToString & _
                            IIf(dtrT("ttn_serie").ToString <> " ", "/" & dtrT("ttn_serie").ToString, "").ToString & _
                            " rev. " & dtrT("ttn_numreg").ToString

                    If Not (IsBis() Or oMenu.bForzaFormX) Then Valore &= vbCrLf
                    ' Offers show the year from ttn_anno rather than a date, and the revision
                    ' shown above is ttn_numreg.
                    Valore &= "del " & dtrT("ttn_anno").ToString

                Case "8"

                    Valore &= oApp.Tr(Me, 128789955083201000, "Nota Prel.") & " n. " & dtrT("ttn_numero").ToString & _
                           IIf(dtrT("ttn_serie").ToString <> " ", "/" & dtrT("ttn_serie").ToString, "").ToString

                    If Not (IsBis() Or oMenu.bForzaFormX) Then Valore &= vbCrLf

                    Valore &= " del " & CLN__STD.NTSCDate(dtrT("ttn_datreg")).ToShortDateString

            End Select

            ' Shortens four-digit years that follow a slash, so "05/03/2014" becomes "05/03/14".
            ' Every "/20" in the caption is replaced, wherever it appears.
            Valore = Valore.Replace("/20", "/")

            Return Valore

        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Scrolls by moving the canvas instead of the view. A Value of 300 sets pnNodi.Top to -300,
    ''' pushing its top 300 pixels above the control's edge.
    ''' </summary>
    Overridable Sub VScrool_Scroll(ByVal sender As System.Object, _
                                   ByVal e As System.Windows.Forms.ScrollEventArgs) _
                                   Handles VScrool.Scroll

        Try

            pnNodi.Top = VScrool.Value * -1
            ' Keeps the canvas behind the scroll bars after the move.
            pnNodi.SendToBack()

        Catch ex As Exception
            Dim ErrStr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Same technique along X: pnNodi.Left becomes minus the scroll value.
    ''' </summary>
    Overridable Sub HScrool_Scroll(ByVal sender As System.Object, _
                                   ByVal e As System.Windows.Forms.ScrollEventArgs) _
                                   Handles HScrool.Scroll

        Try

            pnNodi.Left = HScrool.Value * -1
            pnNodi.SendToBack()

        Catch ex As Exception
            Dim ErrStr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes both scroll ranges for the new size, then places the canvas from the current
    ''' scroll values, so offsets and scroll bars stay in step.
    ''' </summary>
    Overridable Sub NTSXXFLDO_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Try

            VScrool.Maximum = pnNodi.Height - Me.Height
            HScrool.Maximum = pnNodi.Width - Me.Width

            pnNodi.Top = VScrool.Value * -1
            pnNodi.Left = HScrool.Value * -1
            pnNodi.SendToBack()

        Catch ex As Exception
            Dim ErrStr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Redraws every connector stored in arLinee each time the canvas paints; grid mode draws
    ''' nothing. Stored coordinates are scaled by CLN__STD.dMoltiplicatoreInterfaccia. The fifth
    ''' field picks the colour: -1 red, 0 green, 1 black, 2 violet, 3 brown, and -3, -2 and 4 blue.
    ''' </summary>
    Overridable Sub pnNodi_Paint(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.PaintEventArgs) _
                                 Handles pnNodi.Paint

        Dim Colore As Color
        Dim StrPoint As String()
        Dim nX1 As Integer
        Dim nX2 As Integer
        Dim nY1 As Integer
        Dim nY2 As Integer
        Dim i As Integer

        If IsBis() Or oMenu.bForzaFormX Then Exit Sub

        ' The white fill erases the previous lines before the current ones are drawn.
        e.Graphics.Clear(Color.White)

        ' An attribute outside the listed cases keeps the previous line's colour; blue is the
        ' starting value.
        Colore = Color.Blue

        For i = 0 To arLinee.Count - 1
            ' Calcolo le coordinate in pixel

            StrPoint = arLinee(i).ToString.Split(CChar(";"))

            ' Fields are read in the order y1;x1;y2;x2 that RefreshLinee writes. With a multiplier
            ' of 1, "40;180;60;210;0" draws a green line from (180,40) to (210,60).
            nY1 = CLN__STD.NTSCInt(CLN__STD.NTSCInt(StrPoint(0)) * CLN__STD.dMoltiplicatoreInterfaccia)
            nX1 = CLN__STD.NTSCInt(CLN__STD.NTSCInt(StrPoint(1)) * CLN__STD.dMoltiplicatoreInterfaccia)
            nY2 = CLN__STD.NTSCInt(CLN__STD.NTSCInt(StrPoint(2)) * CLN__STD.dMoltiplicatoreInterfaccia)
            nX2 = CLN__STD.NTSCInt(CLN__STD.NTSCInt(StrPoint(3)) * CLN__STD.dMoltiplicatoreInterfaccia)

            Select Case CLN__STD.NTSCInt(StrPoint(4))
                Case -3
                    Colore = Color.Blue
                Case -2
                    Colore = Color.Blue
                Case -1
                    Colore = Color.Red
                Case 0
                    Colore = Color.Green
                Case 1
                    Colore = Color.Black
                Case 2
                    Colore = Color.Violet
                Case 3
                    Colore = Color.Brown
                Case 4
                    Colore = Color.Blue
            End Select

            ' Disegno le Linee
            Using penLinea As New Pen(Colore)
                ' One pen per line, disposed as soon as the line is drawn.
                e.Graphics.DrawLine(penLinea, nX1, nY1, nX2, nY2)
            End Using
        Next

    End Sub

    ''' <summary>
    ''' Opens a node's document in its own program through oMenu.RunChild. The node is the grid's
    ''' current row in grid mode, or the NTSXXNODO holding the clicked image otherwise, and its full
    ''' row comes from GetRigaFlusso. The Chiamato key starts with APRI, followed by fields each
    ''' ended by ';'. Holding Ctrl, or using the non-modal button, sets RicForzata, which is passed
    ''' negated as RunChild's last two arguments.
    ''' </summary>
    Overridable Sub Nodo_pcImage_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dttTemp As New DataTable
        Dim oDR As DataRow
        Dim lConto As Integer
        Dim lNumero As Integer
        Dim lAnnoReg As Integer
        Dim lNumreg As Integer
        Dim lNumeroRigare As Integer
        Dim lAnnpar As Integer
        Dim nNumrata As Integer
        Dim strDatreg As String
        Dim strTipork As String
        Dim strTipoogg As String
        Dim strAlfpar As String
        Dim strSerie As String
        Dim lNumpar As Integer
        Dim Chiamato As String = ""
        Dim RicForzata As Boolean = False

        Try

            ' Con CTRL premuto apro il documento non modale
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then RicForzata = True

            If IsBis() Or oMenu.bForzaFormX Then
                If grvFldo.NTSGetCurrentDataRow Is Nothing Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130360890856771278, "Posizionarsi su una riga di griglia"))
                    Exit Sub
                End If

                ' Both grid open buttons call this handler, so the sender tells the non-modal one
                ' apart.
                If sender.Equals(cmdSbsApriDocNoMod) Then
                    RicForzata = True
                End If

                If Not oCleFldo.GetRigaFlusso(CLN__STD.NTSCInt(grvFldo.NTSGetCurrentDataRow("xx_id")), dttTemp) Then
                    Exit Sub
                End If
            Else
                ' The image sits two levels inside the node control, so Parent.Parent reaches the
                ' NTSXXNODO that carries IDNodo.
                If Not oCleFldo.GetRigaFlusso(CType(CType(sender, NTSPictureBox).Parent.Parent, NTSXXNODO).IDNodo, dttTemp) Then Exit Sub
            End If

            ' An id with no matching row has nothing to open.
            If dttTemp.Rows.Count = 0 Then Exit Sub

            Me.FindForm.Cursor = Cursors.WaitCursor

            oDR = dttTemp.Rows(0)

            strTipork = CLN__STD.NTSCStr(oDR("ttn_tipork"))
            strSerie = CLN__STD.NTSCStr(oDR("ttn_serie"))
            ' The date is kept as its short date string because it goes directly into the journal
            ' entry key.
            strDatreg = CLN__STD.NTSCDate(oDR("ttn_datreg")).ToShortDateString
            strAlfpar = CLN__STD.NTSCStr(oDR("ttn_alfpar"))

            ' Tipo di Riga
            strTipoogg = CLN__STD.NTSCStr(oDR("ttn_tipoogg"))

            lAnnoReg = CLN__STD.NTSCInt(oDR("ttn_anno"))
            lNumeroRigare = CLN__STD.NTSCInt(oDR("ttn_rigareg"))

            lAnnpar = CLN__STD.NTSCInt(oDR("ttn_annpar"))
            nNumrata = CLN__STD.NTSCInt(oDR("ttn_numrata"))

            lNumero = CLN__STD.NTSCInt(oDR("ttn_numero"))
            lConto = CLN__STD.NTSCInt(oDR("ttn_conto"))

            lNumreg = CLN__STD.NTSCInt(oDR("ttn_numreg"))
            lNumpar = CLN__STD.NTSCInt(oDR("ttn_numpar"))

            oDR = Nothing

            ' The object type is checked first: 5 opens the journal entry program, 6 only shows a
            ' message, and every other type is routed by document type.
            Select Case strTipoogg
                Case "5"
                    ' Prima Nota

                    Chiamato = "APRI" & ";" & strDatreg & ";" & CLN__STD.NTSCInt(lNumreg).ToString("000000")

                    ' The key is the date followed by the entry number padded to six digits, so
                    ' entry 42 is sent as 000042.
                    oMenu.RunChild("BSCGPRIN", _
                                    "CLSCGPRIN", _
                                    oApp.Tr(Me, 128789319270472797, "Gestione prima nota"), _
                                    CType(Me.FindForm, FRM__CHIL).DittaCorrente, _
                                    "", _
                                    "BNCGPRIN", _
                                    Nothing, _
                                    Chiamato, _
                                    Not RicForzata, _
                                    Not RicForzata)

                Case "6"
                    oApp.MsgBoxErr(oApp.Tr(Me, 128789318754268797, "Funzione attualmente non disponibile"))


                Case Else

                    Select Case strTipork

                        Case "!"

                            ' Offer key: year padded to 4, then series, number, and version taken
                            ' from ttn_numreg, both padded to 9. Year 2014, series A, number 7 and
                            ' version 1 give "APRI;2014;A;000000007;000000001;".
                            Chiamato = "APRI" & ";" & lAnnoReg.ToString.PadLeft(4, "0"c) & ";" & _
                                       strSerie & ";" & _
                                       lNumero.ToString.PadLeft(9, "0"c) & ";" & _
                                       lNumreg.ToString.PadLeft(9, "0"c) & ";"

                            oMenu.RunChild("BSCRGSOF", _
                                            "CLSCRGSOF", _
                                            oApp.Tr(Me, 128784095957782000, "Gestione offerte"), _
                                            CType(Me.FindForm, FRM__CHIL).DittaCorrente, _
                                            "", _
                                            "", _
                                            Nothing, _
                                            Chiamato, _
                                            Not RicForzata, _
                                            Not RicForzata)

                        Case "$", "H", "O", "Q", "R", "V", "X", "Y"
                            ' These types all open the order program, and type Y is sent as H. For
                            ' example, Y 2014/A/12 gives "APRI;H;2014;A;000000012;".
                            Chiamato = "APRI" & ";" & IIf(strTipork = "Y", "H", strTipork).ToString & ";" & _
                                       lAnnoReg.ToString.PadLeft(4, "0"c) & ";" & _
                                       strSerie & ";" & _
                                       lNumero.ToString.PadLeft(9, "0"c) & ";"

                            oMenu.RunChild("BSORGSOR", _
                                            "CLSORGSOR", _
                                            oApp.Tr(Me, 128784095937970000, "Gestione ordini/impegno"), _
                                            CType(Me.FindForm, FRM__CHIL).DittaCorrente, _
                                            "", _
                                            "", _
                                            Nothing, _
                                            Chiamato, _
                                            Not RicForzata, _
                                            Not RicForzata)

                        Case "D", "K", "P", "£", "("
                            ' Deferred invoice types keep their own type letter in the key and
                            ' open the interactive deferred invoicing program.
                            Chiamato = "APRI" & ";" & strTipork & ";" & _
                                       lAnnoReg.ToString.PadLeft(4, "0"c) & ";" & _
                                       strSerie & ";" & _
                                       lNumero.ToString.PadLeft(9, "0"c) & ";"

                            oMenu.RunChild("BSVEFDIN", _
                                            "CLSVEFDIN", _
                                            oApp.Tr(Me, 128784095921434000, "Fatturazione differita interattiva"), _
                                           CType(Me.FindForm, FRM__CHIL).DittaCorrente, _
                                            "", _
                                            "", _
                                            Nothing, _
                                            Chiamato, _
                                            Not RicForzata, _
                                            Not RicForzata)

                        Case Else

                            ' Caso dei documenti retail e di magazzino

                            Chiamato = "APRI" & ";" & _
                                       IIf(strTipork = "U", "T", strTipork).ToString & ";" & _
                                       lAnnoReg.ToString.PadLeft(4, "0"c) & ";" & _
                                       strSerie & ";" & _
                                       lNumero.ToString.PadLeft(9, "0"c) & ";"

                            ' The retail check comes first, then the newer retail check. Each
                            ' match opens its program and leaves the Select, so the general stock
                            ' document program below opens only when neither matches. Type U is
                            ' sent as T in the key.
                            If oCleFldo.IsDocRetail(strTipork, lAnnoReg, strSerie, lNumero) Then
                                oMenu.RunChild("BSVEBOLL", _
                                       "CLSVEBOLL", _
                                       oApp.Tr(Me, 130021109295484106, "Gestione documenti di magazzino"), _
                                       CType(Me.FindForm, FRM__CHIL).DittaCorrente, _
                                       "", _
                                       "", _
                                       Nothing, _
                                       Chiamato, _
                                       Not RicForzata, _
                                       Not RicForzata)
                                ' Exit Select leaves the inner Select Case, skipping the fallback
                                ' RunChild.
                                Exit Select
                            ElseIf oCleFldo.IsDocRetailNew(strTipork, lAnnoReg, strSerie, lNumero) Then
                                oMenu.RunChild("BSREGSRE", _
                                       "CLSREGSRE", _
                                       oApp.Tr(Me, 129588203437744141, "Gestione retail"), _
                                       CType(Me.FindForm, FRM__CHIL).DittaCorrente, _
                                       "", _
                                       "", _
                                       Nothing, _
                                       Chiamato, _
                                       Not RicForzata, _
                                       Not RicForzata)
                                Exit Select

                            End If

                            oMenu.RunChild("BSVEBOLL", _
                                           "CLSVEBOLL", _
                                           oApp.Tr(Me, 128726153464687500, "Gestione documenti di magazzino"), _
                                           CType(Me.FindForm, FRM__CHIL).DittaCorrente, _
                                           "", _
                                           "", _
                                           Nothing, _
                                           Chiamato, _
                                           Not RicForzata, _
                                           Not RicForzata)

                    End Select

            End Select

        Catch ex As Exception
            Dim ErrStr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally

            Me.FindForm.Cursor = Cursors.Default

            ' The temporary row table is emptied whether or not a program was opened.
            dttTemp.Clear()

        End Try

    End Sub

    ''' <summary>
    ''' Performs two actions on a node. In diagram mode the modifier keys choose; in grid mode the
    ''' sender does. Restart (Alt without Ctrl, or the Riparti button) recomputes the flow from the
    ''' node. Print (Ctrl without Alt, or the Stampa button) sends the node's document to the report
    ''' engine. And binds tighter than Or, so each test reads (keys) Or IsBis() Or
    ''' oMenu.bForzaFormX. In grid mode, any call not coming from cmdSbsStampa therefore restarts,
    ''' while cmdSbsStampa skips the restart branch and prints.
    ''' </summary>
    Overridable Sub Nodo_pcImage_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dttTemp As New DataTable
        Dim i As Integer
        Dim x As Integer
        Dim conto As Integer
        Dim lNumero As Integer
        Dim numpar As Integer
        Dim lNumreg As Integer
        Dim lAnnoReg As Integer
        Dim lAnnpar As Integer
        Dim nNumrata As Integer
        Dim lNumeroRigare As Integer
        Dim lIdNodo As Integer = 0
        Dim Report As Object
        Dim nRisultato As Integer = 0
        Dim ValutaScorpo As Integer = 0
        Dim Strsql As String = ""
        Dim strAlfpar As String
        Dim strDatreg As String
        Dim strSerie As String
        Dim strTipoogg As String
        Dim strTipork As String
        Dim selform As String = ""
        Dim strValScorpo As String = ""
        Dim reportname As String = ""
        Dim Zoom As Boolean = False

        Try

            ' Alt+Click (in modalità griglia il pulsante "Riparti da nodo") ridisegna il flusso partendo dal nodo
            If sender.Equals(cmdSbsStampa) Then
                ' il pulsante di stampa va direttamente alla stampa
            Else
                ' In diagram mode a click with no modifier, or with both Alt and Ctrl, matches
                ' neither test and does nothing.
                If (Control.ModifierKeys And Keys.Alt) = Keys.Alt And Not ((Control.ModifierKeys And Keys.Control) = Keys.Control) Or IsBis() Or oMenu.bForzaFormX Then

                    If IsBis() Or oMenu.bForzaFormX Then
                        If grvFldo.NTSGetCurrentDataRow Is Nothing Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 130360894701683960, "Posizionarsi su una riga di griglia"))
                            Exit Sub
                        End If
                        lIdNodo = CLN__STD.NTSCInt(grvFldo.NTSGetCurrentDataRow.Item("xx_id"))
                    Else
                        lIdNodo = CType(CType(sender, NTSPictureBox).Parent.Parent, NTSXXNODO).IDNodo
                    End If

                    ' Choosing node 1 does not recompute anything; the branch still ends the
                    ' handler below.
                    If lIdNodo <> 1 Then

                        If Not oCleFldo.GetRigaFlusso(lIdNodo, dttTemp) Then Exit Sub

                        If dttTemp.Rows.Count = 0 Then Exit Sub

                        Me.FindForm.Cursor = Cursors.WaitCursor

                        With dttTemp.Rows(0)

                            strTipork = CLN__STD.NTSCStr(.Item("ttn_tipork"))
                            strSerie = CLN__STD.NTSCStr(.Item("ttn_serie"))
                            strDatreg = CLN__STD.NTSCDate(.Item("ttn_datreg")).ToShortDateString
                            strAlfpar = CLN__STD.NTSCStr(.Item("ttn_alfpar"))

                            strTipoogg = CLN__STD.NTSCStr(.Item("ttn_tipoogg"))

                            lAnnoReg = CLN__STD.NTSCInt(.Item("ttn_anno"))
                            lNumeroRigare = CLN__STD.NTSCInt(.Item("ttn_rigareg"))

                            lAnnpar = CLN__STD.NTSCInt(.Item("ttn_annpar"))
                            nNumrata = CLN__STD.NTSCInt(.Item("ttn_numrata"))
                            lNumero = CLN__STD.NTSCInt(.Item("ttn_numero"))
                            conto = CLN__STD.NTSCInt(.Item("ttn_conto"))
                            lNumreg = CLN__STD.NTSCInt(.Item("ttn_numreg"))
                            numpar = CLN__STD.NTSCInt(.Item("ttn_numpar"))

                        End With

                        ' The restart keys depend on the object type. Journal entries pass type
                        ' "1" with account, date, entry number and row. Instalments pass type "2"
                        ' with account, year, letter, number and rata. Other documents pass their
                        ' own type, year, series and number, with ttn_numreg in the version slot.
                        Select Case strTipoogg

                            ' prima nota
                            Case "5"
                                strTipork = "1"

                                If Not CalcolaFlusso(strTipork, _
                                                     0, "", 0, 0, conto, _
                                                     CLN__STD.NTSCDate(strDatreg).ToShortDateString, lNumreg, _
                                                     lNumeroRigare, 0, "", 0, 0) Then Exit Sub

                            ' scadenze
                            Case "6"
                                strTipork = "2"
                                If Not CalcolaFlusso(strTipork, 0, _
                                                     "", 0, 0, conto, _
                                                     "", 0, 0, _
                                                     lAnnpar, strAlfpar, numpar, nNumrata) Then Exit Sub

                            Case Else

                                If Not CalcolaFlusso(strTipork, _
                                                     lAnnoReg, _
                                                     strSerie, _
                                                     lNumero, lNumreg, _
                                                     0, _
                                                     "", _
                                                     0, 0, 0, "", 0, 0) Then Exit Sub
                        End Select

                    End If

                    ' The restart branch always ends the handler here, so a restart is never
                    ' followed by printing.
                    Exit Sub

                End If
            End If

            ' Ctrl+Click (in modalità griglia il pulsante "Stampa documento") stampa il documento
            If Not ((Control.ModifierKeys And Keys.Alt) = Keys.Alt) And (Control.ModifierKeys And Keys.Control) = Keys.Control Or IsBis() Or oMenu.bForzaFormX Then

                ' In grid mode the document to print is the grid's current row; otherwise it is
                ' the node that owns the clicked image.
                If IsBis() Or oMenu.bForzaFormX Then
                    If grvFldo.NTSGetCurrentDataRow Is Nothing Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 130360902642821804, "Posizionarsi su una riga di griglia"))
                        Exit Sub
                    End If

                    If Not oCleFldo.GetRigaFlusso(CLN__STD.NTSCInt(grvFldo.NTSGetCurrentDataRow.Item("xx_id")), dttTemp) Then Exit Sub
                Else
                    If Not oCleFldo.GetRigaFlusso(CType(CType(sender, NTSPictureBox).Parent.Parent, NTSXXNODO).IDNodo, dttTemp) Then Exit Sub
                End If

                If dttTemp.Rows.Count = 0 Then Exit Sub

                Me.FindForm.Cursor = Cursors.WaitCursor

                With dttTemp.Rows(0)

                    strTipork = CLN__STD.NTSCStr(.Item("ttn_tipork"))
                    strSerie = CLN__STD.NTSCStr(.Item("ttn_serie"))
                    strDatreg = CLN__STD.NTSCDate(.Item("ttn_datreg")).ToShortDateString
                    strAlfpar = CLN__STD.NTSCStr(.Item("ttn_alfpar"))

                    strTipoogg = CLN__STD.NTSCStr(.Item("ttn_tipoogg"))

                    lAnnoReg = CLN__STD.NTSCInt(.Item("ttn_anno"))
                    lNumeroRigare = CLN__STD.NTSCInt(.Item("ttn_rigareg"))

                    lAnnpar = CLN__STD.NTSCInt(.Item("ttn_annpar"))
                    nNumrata = CLN__STD.NTSCInt(.Item("ttn_numrata"))
                    lNumero = CLN__STD.NTSCInt(.Item("ttn_numero"))
                    conto = CLN__STD.NTSCInt(.Item("ttn_conto"))
                    lNumreg = CLN__STD.NTSCInt(.Item("ttn_numreg"))
                    numpar = CLN__STD.NTSCInt(.Item("ttn_numpar"))

                End With

                ' Determino valuta di scorporo e tipo di stampa
                If Not (strTipoogg = "5") And Not (strTipoogg = "6") Then
                    ' For types other than journal entries and instalments, the entity supplies
                    ' ValutaScorpo, Zoom and strValScorpo, and a failed lookup ends the handler.
                    ' These choose the report variant: a non-zero ValutaScorpo gives Reports3;
                    ' otherwise Zoom gives Reports2 and plain gives Reports1. The same three-way
                    ' choice selects the .RPT file names below.
                    If Not oCleFldo.GetValutaScorpo(oCleFldo.strDittaCorrente, _
                                                    strTipork, _
                                                    lAnnoReg, _
                                                    strSerie, _
                                                    lNumero, _
                                                    0, _
                                                    ValutaScorpo, _
                                                    Zoom, _
                                                    strValScorpo) Then Exit Sub
                End If

                ' Recupero del Report
                Select Case strTipoogg

                    ' Offers use the offer report, filtered on company, type '!', year, series,
                    ' number and version, excluding rows with mo_stasino 'N'.
                    Case "7"
                        If ValutaScorpo <> 0 Then
                            selform = "Reports3"
                        Else
                            If Zoom Then
                                selform = "Reports2"
                            Else
                                selform = "Reports1"
                            End If
                        End If

                        reportname = "Bscrgsof.rpt"

                        ' Inizializza la struttura del report 
                        Strsql = "{movoff.codditt} = '" & oCleFldo.strDittaCorrente & _
                                 "' And {movoff.mo_tipork} = '!'" & _
                                 " And {movoff.mo_anno} = " & lAnnoReg & _
                                 " AND {movoff.mo_serie} = '" & strSerie & _
                                 "' AND {movoff.mo_numord} = " & lNumero & _
                                 " AND {movoff.mo_vers} = " & lNumreg & _
                                 " AND {movoff.mo_stasino} <> 'N'"

                        ' A Nothing result means nothing can be printed, and the handler ends.
                        Report = oMenu.ReportPEInit(oCleFldo.strDittaCorrente, CType(Me.FindForm, FRM__CHIL), "Bscrgsof", selform, strTipork, 0, 0, reportname, False, "Stampa offerte")

                        If (Report Is Nothing) Then
                            Exit Sub
                        End If

                        ' Report is used as a 2D array with one column per report, from index 1.
                        ' Row 0 holds the report identifier, row 2 the selection formula template,
                        ' rows 3 to 12 formula names and rows 13 to 22 their values.
                        For i = 1 To UBound(Report, 2)
                            nRisultato = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(Report(0, i)), CType(Me.FindForm, FRM__CHIL).CrpeResolveFormula(Me, CStr(Report(2, i)), Strsql))
                            For x = 3 To 12
                                ' Blank formula names are skipped. A name in row 5 takes its value
                                ' from row 15 (x + 10), resolved through the form's
                                ' CrpeResolveFormula.
                                If Trim(CStr(Report(x, i))) <> "" Then
                                    nRisultato = oMenu.PESetFormula(CLN__STD.NTSCInt(Report(0, i)), CStr(Report(x, i)), CType(Me.FindForm, FRM__CHIL).CrpeResolveFormula(Me, CStr(Report(x + 10, i)), ""))
                                End If
                            Next x
                            ' Each report is run once its selection and formulas are set.
                            nRisultato = oMenu.ReportPEVai(CLN__STD.NTSCInt(Report(0, i)))
                        Next i

                    Case "1"

                        ' Type Y orders are refused, with a message listing the order types that
                        ' can be printed.
                        If strTipork = "Y" Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 127791222114843750, "Si possono stampare solo documenti :" & vbCrLf & _
                                                                            " - Ordini di produzione;" & vbCrLf & _
                                                                            " - Ordini fornitori;" & vbCrLf & _
                                                                            " - Preventivi;" & vbCrLf & _
                                                                            " - Impegni clienti;" & vbCrLf & _
                                                                            " - Impegni di trasferimento;"))
                            Exit Sub
                        End If

                        If ValutaScorpo <> 0 Then
                            selform = "Reports3"
                        Else
                            If Zoom Then
                                selform = "Reports2"
                            Else
                                selform = "Reports1"
                            End If
                        End If

                        reportname = "Bsorgsor.rpt"

                        ' Inizializza la struttura del report 
                        Strsql = "{MOVORD.codditt} = '" & oCleFldo.strDittaCorrente & _
                                 "' And {MOVORD.mo_anno} = " & lAnnoReg & _
                                 " AND {MOVORD.mo_numord} = " & lNumero & _
                                 " AND {MOVORD.mo_serie} = '" & strSerie & _
                                 "' AND {MOVORD.mo_tipork} = '" & strTipork & _
                                 "' AND {MOVORD.mo_stasino} <> 'N' AND {TESTORD.td_magaz2} <> {KEYORD.ko_magaz}"

                        ' The order filter adds the type and a warehouse condition between TESTORD
                        ' and KEYORD, on top of company, year, number and series.
                        Report = oMenu.ReportPEInit(oCleFldo.strDittaCorrente, CType(Me.FindForm, FRM__CHIL), "Bsorgsor", selform, strTipork, 0, 0, reportname, False, "Stampa Ordine")

                        If (Report Is Nothing) Then
                            Exit Sub
                        End If


                        For i = 1 To UBound(Report, 2)
                            nRisultato = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(Report(0, i)), CType(Me.FindForm, FRM__CHIL).CrpeResolveFormula(Me, CStr(Report(2, i)), Strsql))
                            For x = 3 To 12
                                If Trim(CStr(Report(x, i))) <> "" Then
                                    nRisultato = oMenu.PESetFormula(CLN__STD.NTSCInt(Report(0, i)), CStr(Report(x, i)), CType(Me.FindForm, FRM__CHIL).CrpeResolveFormula(Me, CStr(Report(x + 10, i)), ""))
                                End If
                            Next x
                            nRisultato = oMenu.ReportPEVai(CLN__STD.NTSCInt(Report(0, i)))
                        Next i

                    Case "2", "3", "8"
                        ' Documents of type U are refused before any report is chosen.
                        If strTipork = "U" Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128659597701562500, "Non si possono stampare documenti di tipo 'Scarichi a produzione'"))
                            Exit Sub
                        End If

                        If ValutaScorpo <> 0 Then
                            selform = "Reports3"
                        Else
                            If Zoom Then
                                selform = "Reports2"
                            Else
                                selform = "Reports1"
                            End If
                        End If

                        ' The report file depends on the document type, each with a currency, zoom
                        ' or plain variant. A type not listed here leaves reportname empty.
                        Select Case strTipork
                            ' Vendita immediata
                            Case "A", "N", "E", "C", "J", "L"
                                If ValutaScorpo <> 0 Then
                                    reportname = "BSVEFATV.RPT"
                                Else
                                    If Zoom Then
                                        reportname = "BSVEFATC.RPT"
                                    Else
                                        reportname = "BSVEFATI.RPT"
                                    End If
                                End If
                            ' Vendita Differita
                            Case "B", "M", "Z", "T"
                                If ValutaScorpo <> 0 Then
                                    reportname = "BSVEBOLV.RPT"
                                Else
                                    If Zoom Then
                                        reportname = "BSVEBOLC.RPT"
                                    Else
                                        reportname = "BSVEBOLL.RPT"
                                    End If
                                End If
                            ' Richiesta Articoli
                            Case "W"
                                If ValutaScorpo <> 0 Then
                                    reportname = "BSVEPRBV.RPT"
                                Else
                                    If Zoom Then
                                        reportname = "BSVEPRBC.RPT"
                                    Else
                                        reportname = "BSVEPRBN.RPT"
                                    End If
                                End If
                            Case "F", "I"
                                If ValutaScorpo <> 0 Then
                                    reportname = "BSVERIFV.RPT"
                                Else
                                    If Zoom Then
                                        reportname = "BSVERIFC.RPT"
                                    Else
                                        reportname = "BSVERIFI.RPT"
                                    End If
                                End If

                            Case "S"
                                If ValutaScorpo <> 0 Then
                                    reportname = "BSVEFRFV.RPT"
                                Else
                                    If Zoom Then
                                        reportname = "BSVEFRFC.RPT"
                                    Else
                                        reportname = "BSVEFRFI.RPT"
                                    End If
                                End If
                        End Select

                        ' Inizializza la struttura del report 
                        Strsql = "{testmag.codditt} = '" & oCleFldo.strDittaCorrente & _
                                 "' And {testmag.tm_anno} = " & lAnnoReg & _
                                 " AND {testmag.tm_numdoc} = " & lNumero & _
                                 " AND {testmag.tm_serie} = '" & strSerie & _
                                 "' AND {testmag.tm_tipork} = '" & strTipork & _
                                 "' AND {movmag.mm_stasino} <> 'N'"

                        ' The warehouse key condition is added only when the Bsveboll UsaKeymag
                        ' setting is non-zero; its default is "0".
                        If Val(oMenu.GetSettingBus("Bsveboll", "Opzioni", ".", "UsaKeymag", "0", " ", "0")) <> 0 Then
                            Strsql = Strsql & " AND {KEYMAG.km_magaz} = {MOVMAG.mm_magaz}"
                        End If

                        ' For type B, movement rows with mm_stasino 'D' are also excluded.
                        If strTipork = "B" Then Strsql = Strsql & " AND {MOVMAG.mm_stasino}<>'D'"

                        Report = oMenu.ReportPEInit(oCleFldo.strDittaCorrente, CType(Me.FindForm, FRM__CHIL), "BSVEBOLL", selform, strTipork, 0, 0, reportname, False, "Stampa documento")

                        If (Report Is Nothing) Then
                            Exit Sub
                        End If

                        For i = 1 To UBound(Report, 2)
                            ' Per i DDT emessi passo il prezzo in bolla
                            If strTipork = "B" Then nRisultato = oMenu.PESetFormula(CLN__STD.NTSCInt(Report(0, i)), "PREZZOINBOLLA", "'" & strValScorpo & "'")
                            nRisultato = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(Report(0, i)), CType(Me.FindForm, FRM__CHIL).CrpeResolveFormula(Me, CStr(Report(2, i)), Strsql))
                            For x = 3 To 12
                                If Trim(CStr(Report(x, i))) <> "" Then
                                    nRisultato = oMenu.PESetFormula(CLN__STD.NTSCInt(Report(0, i)), CStr(Report(x, i)), CType(Me.FindForm, FRM__CHIL).CrpeResolveFormula(Me, CStr(Report(x + 10, i)), ""))
                                End If
                            Next x
                            nRisultato = oMenu.ReportPEVai(CLN__STD.NTSCInt(Report(0, i)))
                        Next i

                    ' Object type 4 uses the deferred invoice reports. Types other than D, K, £, (
                    ' and P are refused with a message that names the type.
                    Case "4"
                        ' Determina il tipo di stampa
                        selform = "Reports1"
                        ' These defaults are replaced right away by the usual variant choice and
                        ' by the type-specific file name.
                        reportname = "BSVEFATD.rpt"

                        If ValutaScorpo <> 0 Then
                            selform = "Reports3"
                        Else
                            If Zoom Then
                                selform = "Reports2"
                            Else
                                selform = "Reports1"
                            End If
                        End If

                        Select Case strTipork
                            ' Fatture Differite
                            Case "D", "K", "£", "("
                                If ValutaScorpo <> 0 Then
                                    reportname = "BSVEFADV.RPT"
                                Else
                                    If Zoom Then
                                        reportname = "BSVEFADC.RPT"
                                    Else
                                        reportname = "BSVEFATD.RPT"
                                    End If
                                End If

                            Case "P"
                                If ValutaScorpo <> 0 Then
                                    reportname = "BSVEFRDV.RPT"
                                Else
                                    If Zoom Then
                                        reportname = "BSVEFRDC.RPT"
                                    Else
                                        reportname = "BSVEFRFD.RPT"
                                    End If
                                End If

                            Case Else
                                oApp.MsgBoxErr(oApp.Tr(Me, 128727080808437500, "Tipo documento |" & strTipork & "| non consentito."))
                                Exit Sub
                        End Select

                        ' Inizializza la struttura del report 
                        Strsql = "{testmag.codditt} = '" & oCleFldo.strDittaCorrente & _
                                 "' And {testmag.tm_anno} = " & lAnnoReg & _
                                 " AND {testmag.tm_numdoc} = " & lNumero & _
                                 " AND {testmag.tm_serie} = '" & strSerie & _
                                 "' AND {testmag.tm_tipork} = '" & strTipork & _
                                 "' AND {movmag.mm_stasino} <> 'N' AND {movmag.mm_stasino} <> 'B'"

                        ' Same optional warehouse condition, but read from the Bsvefdin settings.
                        If Val(oMenu.GetSettingBus("Bsvefdin", "Opzioni", ".", "UsaKeymag", "0", " ", "0")) <> 0 Then
                            Strsql = Strsql & " AND {KEYMAG.km_magaz} = {MOVMAG.mm_magaz}"
                        End If

                        Report = oMenu.ReportPEInit(oCleFldo.strDittaCorrente, CType(Me.FindForm, FRM__CHIL), "BSVEFDIN", selform, strTipork, 0, 0, reportname, False, "Stampa documento")

                        If (Report Is Nothing) Then
                            Exit Sub
                        End If

                        For i = 1 To UBound(Report, 2)
                            nRisultato = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(Report(0, i)), CType(Me.FindForm, FRM__CHIL).CrpeResolveFormula(Me, CStr(Report(2, i)), Strsql))
                            For x = 3 To 12
                                If Trim(CStr(Report(x, i))) <> "" Then
                                    nRisultato = oMenu.PESetFormula(CLN__STD.NTSCInt(Report(0, i)), CStr(Report(x, i)), CType(Me.FindForm, FRM__CHIL).CrpeResolveFormula(Me, CStr(Report(x + 10, i)), ""))
                                End If
                            Next x
                            nRisultato = oMenu.ReportPEVai(CLN__STD.NTSCInt(Report(0, i)))
                        Next i

                    ' Journal entries and instalments skip the currency lookup and end here with a
                    ' message, since they have no report.
                    Case "5"
                        oApp.MsgBoxErr(oApp.Tr(Me, 129826886940192325, "Non è possibile stampare dei movimenti di prima nota"))
                        Exit Sub

                    Case "6"
                        oApp.MsgBoxErr(oApp.Tr(Me, 129826886778020032, "Non è possibile stampare delle scadenze"))
                        Exit Sub

                End Select

            End If

        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally

            ' Restores the cursor on every path, including the early exits after the wait cursor
            ' was set.
            Me.FindForm.Cursor = Cursors.Default

            dttTemp.Clear()

        End Try

    End Sub

    ''' <summary>
    ''' Toggles the notes of the node whose text or notes label was clicked. The node is brought in
    ''' front of its neighbours so its expanded area stays visible. The lines are then recomputed,
    ''' because they attach to the vertical middle of each node.
    ''' </summary>
    Overridable Sub Nodo_lbTesto_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dttTemp As New DataTable

        Try

            Me.FindForm.Cursor = Cursors.WaitCursor

            With CType(CType(sender, NTSLabel).Parent.Parent, NTSXXNODO)

                .VisNote = Not .VisNote
                .BringToFront()

            End With

            RefreshLinee()

        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Me.FindForm.Cursor = Cursors.Default
            dttTemp.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Alt+click on the canvas background saves pnFldo to tmp.bmp in oApp.AscDir, using pnNodi's
    ''' size, and overwrites the file each time. When IsBis() is true the path is reported in a
    ''' message; otherwise the form's NTSProcessStart opens the file.
    ''' </summary>
    Overridable Sub pnNodi_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                Handles pnNodi.MouseDown

        Try


            If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
                Dim bmp As New Bitmap(pnNodi.Width, pnNodi.Height)

                Try
                    pnFldo.DrawToBitmap(bmp, New Rectangle(0, 0, pnNodi.Width, pnNodi.Height))

                    bmp.Save(oApp.AscDir & "\tmp.bmp", ImageFormat.Bmp)

                    If IsBis() Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 130316543493825460, "Immagine |" & oApp.AscDir & "\tmp.bmp| creata correttamente"))
                    Else
                        CType(Me.FindForm, FRM__CHIL).NTSProcessStart(oApp.AscDir & "\tmp.bmp", "")
                    End If


                Finally
                    ' The bitmap is disposed even when saving fails, and the exception still
                    ' reaches the outer Catch.
                    bmp.Dispose()
                End Try

            End If

        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Point within the image where a drag started; MouseMove measures the node's shift from it.
    ''' </summary>
    Public ptOrigin As Point

    ''' <summary>
    ''' While the left button is held, moves the node by the mouse's offset from ptOrigin. The
    ''' coordinates are relative to the image, which moves with the node, so the pointer stays on
    ''' the same spot. For example, ptOrigin (10,10) with the mouse at (15,12) moves the node 5
    ''' right and 2 down.
    ''' </summary>
    Overridable Sub Nodo_PcImage_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim Nodo As NTSXXNODO

        Try

            If e.Button = Windows.Forms.MouseButtons.Left Then

                Nodo = CType(CType(sender, NTSPictureBox).Parent.Parent, NTSXXNODO)

                Nodo.Top = Nodo.Top + (e.Y - ptOrigin.Y)
                Nodo.Left = Nodo.Left + (e.X - ptOrigin.X)

            End If

        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' The connectors are rebuilt only when the left button is released; during the drag the old
    ''' lines stay where they were.
    ''' </summary>
    Overridable Sub Nodo_PcImage_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try

            If e.Button = Windows.Forms.MouseButtons.Left Then

                RefreshLinee()

            End If

        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds arLinee from dttLink using the current node positions, then repaints; grid mode
    ''' skips it. Each link runs from the middle of the source node's right edge to the middle of
    ''' the target node's left edge. A source at Left 10, Width 170, Top 25 and Height 60 starts at
    ''' (180, 55).
    ''' </summary>
    Overridable Sub RefreshLinee()
        Dim Nodo1 As NTSXXNODO
        Dim Nodo2 As NTSXXNODO
        Dim dr As DataRow
        Dim x1, y1, x2, y2 As Integer

        Try

            If IsBis() Or oMenu.bForzaFormX Then Exit Sub
            Nodo1 = Nothing
            Nodo2 = Nothing
            arLinee.Clear()

            ' The canvas repaints while arLinee is empty, which erases the old lines before the
            ' new ones are stored.
            pnNodi.Refresh()

            ' Disegno le linee
            For Each dr In dttLink.Rows

                Nodo1 = CType(pnNodi.Controls("ceNodo_" & dr("ttl_nodoidl").ToString), NTSXXNODO)
                Nodo2 = CType(pnNodi.Controls("ceNodo_" & dr("ttl_nodoidr").ToString), NTSXXNODO)

                ' Nodes are found by their ceNodo_<id> names, so the positions are the current
                ' ones, including nodes the user has dragged.
                x1 = Nodo1.Left + Nodo1.Width
                y1 = Nodo1.Top + CLN__STD.NTSCInt(Nodo1.Height / 2)
                x2 = Nodo2.Left
                y2 = Nodo2.Top + CLN__STD.NTSCInt(Nodo2.Height / 2)

                ' Written as y1;x1;y2;x2;attrib, the order in which pnNodi_Paint splits and reads
                ' it back.
                arLinee.Add(y1.ToString & ";" & _
                            x1.ToString & ";" & _
                            y2.ToString & ";" & _
                            x2.ToString & ";" & _
                            dr("ttl_attrib").ToString)

            Next

            ' The outer panel is repainted so the lines just stored are drawn.
            pnFldo.Refresh()

        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Grid-mode Riparti button. It calls the node click handler with the button as sender, which
    ''' in grid mode takes the restart branch for the current row.
    ''' </summary>
    Overridable Sub cmdSbsRiparti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSbsRiparti.Click
        Try
            Nodo_pcImage_Click(Me.cmdSbsRiparti, Nothing)
        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Grid-mode Stampa button. With this sender the click handler skips the restart branch and
    ''' prints the current row's document.
    ''' </summary>
    Overridable Sub cmdSbsStampa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSbsStampa.Click
        Try
            Nodo_pcImage_Click(Me.cmdSbsStampa, Nothing)
        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the current row's document. The non-modal button below passes itself, so the
    ''' double-click handler sets RicForzata.
    ''' </summary>
    Overridable Sub cmdSbsApriDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSbsApriDoc.Click
        Try
            Nodo_pcImage_DoubleClick(Me.cmdSbsApriDoc, Nothing)
        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Overridable Sub cmdSbsApriDocNoMod_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSbsApriDocNoMod.Click
        Try
            Nodo_pcImage_DoubleClick(Me.cmdSbsApriDocNoMod, Nothing)
        Catch ex As Exception
            Dim ErrTks As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

End Class
