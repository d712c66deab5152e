' A form for blocking and unblocking access to menu entries. It shows the entries as a tree that
' is filtered either by operator or by operator group/role. Init must run first: it creates the
' oCleGacc entity, which every later step uses. When the form loads, InitControls fills the mode
' combo and image list, and CreaTreeview builds the tree from the entity's GetMenupop table. A
' node's colours and its "!" / "?" text prefixes record whether it is blocked. The SbloccaBlocca*
' and BloccaSbloccaTutto* methods read that state from the colours, call the entity's
' BloccaSblocca, and then repaint the node.
Imports SytaVan.CLN__STD

Public Class FRM__GACC
    Inherits FRM__CHIL

    ''' <summary>
    ''' Sets the shared context (menu, app, launch parameters, current company), builds the
    ''' controls, and creates and initialises the entity. It returns False if the entity cannot be
    ''' created or its Init fails, and in that case the form must not be used. The entity has to
    ''' exist before Load, because CreaTreeview calls it.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        ' --------------------------------------------------
        ' dati generali del programma
        ' ereditato COMUNE da FORM

        oMenu = Menu
        oApp = oMenu.App

        ' variabile pubblica struttura contenente i parametri di lancio
        oCallParams = Param

        ' An empty Ditta argument falls back to the application's current company.
        If Ditta <> "" Then
            'la ditta corrente viene passata come parametro di lancio
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""


        ' inizializzazione dei controlli visuali
        InitializeComponent()

        ' setta le dimensioni minime per il form 
        Me.MinimumSize = Me.Size

        ' --------------------------------------------------
        ' creazione oggetto Entity e init della standard
        ' ( deve essere visibile a tutti i metodi del form )
        Dim oTmp As Object = Nothing

        Dim cErrMsg As String = ""
        ' Creates the entity dynamically from the BN__GACC/BE__GACC names into oTmp. On failure
        ' the error text comes back through cErrMsg and is shown below.
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BN__GACC", "BE__GACC", oTmp, cErrMsg, False, "", "") = False Then

            oApp.MsgBoxErr(oApp.Tr(Me, 128265803653608595, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & cErrMsg & "|"))

            Return False

        End If
        oCleGacc = CType(oTmp, CLE__GACC)

        ' Remoting settings are read before the entity's Init, which receives bRemoting and the
        ' server/port filled in here.
        bRemoting = Menu.Remoting("BN__GACC", strRemoteServer, strRemotePort)

        ' gestione eventi
        AddHandler oCleGacc.RemoteEvent, AddressOf GestisciEventiEntity

        ' init del componente principale
        If oCleGacc.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) = False Then
            Return False
        End If

        Return True

    End Function

#Region "Routines generali"

    ''' <summary>
    ''' InitControlsBeginEndInit brackets the whole body, once with False before and once with True
    ''' after. It sits outside the Try, so the closing call runs even if an exception is caught.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim oerr As Exception
        Dim sMsg As String
        'solo per dimensioni base
        InitControlsBeginEndInit(Me, False)

        Try
            ' A failure to set the toolbar glyphs is caught here and kept in oerr, so the rest of
            ' the setup still runs.
            Try
                'try catch che aggiunge solo l'icona all'icona degli oggetti in modo da avere una sicurezza in piu 
                'senza bloccare il resto dell'esecuzione se dovesse mancare una immagine
                'normalmente andrebbe messo nel codice specifico di ogni form ma dato l'uso "standardizzato" lo metto qua   
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch oerrga As Exception
                oerr = oerrga
            End Try

            ' inizializzazione barra degli strumenti
            tlbMain.NTSSetToolTip()

            ' The "cod" values 1 and 2 are the mode codes tested throughout the form. Mode 1
            ' filters by operator and mode 2 by operator group/role, through
            ' NTSCInt(cbModo.SelectedValue).
            Dim myTable As System.Data.DataTable = New System.Data.DataTable
            myTable.Columns.Add("cod", GetType(System.Int32))
            myTable.Columns.Add("val", GetType(System.String))
            myTable.Rows.Add(1, "Analizza per operatore")
            myTable.Rows.Add(2, "Analizza per gruppo operatore/ruolo")

            myTable.AcceptChanges()
            cbModo.DataSource = myTable
            cbModo.ValueMember = "cod"
            cbModo.DisplayMember = "val"
            cbModo.NTSSetParam(oApp.Tr(Me, 129545902561289062, "Modalità operativa"))

            edFiltro.NTSSetParam(oMenu, oApp.Tr(Me, 129546018874150390, "Filtro"), 0, True)
            ' Sets a neutral zoom parameter; Zoom replaces it with the mode-specific one just
            ' before each call.
            edFiltro.NTSSetParamZoom("...")

            ' Image order matters: index 0 (open_treeview) and index 1 (materia_prima) are the
            ' ImageIndex values used in CreaTreeview and trGacc_AfterSelect. Image.FromFile throws
            ' if a file is missing, which skips the rest of this Try, including the script.
            ImageList1.Images.Add("", System.Drawing.Image.FromFile(IO.Path.GetFullPath(oApp.ChildImageDir & "\open_treeview.gif")))
            ImageList1.Images.Add("", System.Drawing.Image.FromFile(IO.Path.GetFullPath(oApp.ChildImageDir & "\materia_prima.gif")))
            trGacc.ImageList = ImageList1
            ' With -1 as the tree default, each node's own ImageIndex decides its icon.
            trGacc.ImageIndex = -1
            trGacc.SelectedImageIndex = -1

            ' eventuale script
            NTSScriptExec("InitControls", Me, Nothing)

        Catch Err As Exception
            sMsg = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Load order is controls, then rights, then mode, then tree, then the admin check. The form
    ''' closes if the tree cannot be built or if the user's group is not an administrator.
    ''' </summary>
    Public Overridable Sub FRM__GACC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sMsg As String
        Try
            ' --------------------------------------------------
            ' inizializzazione controlli

            InitControls()

            ' --------------------------------------------------
            ' settaggio privilegi / diritti sui controlli / azioni

            GctlSetRoules()

            cbModo.SelectedValue = "1"


            ' CreaTreeview returns False when GetMenupop fails or an exception is logged; the form
            ' then closes without showing.
            If Not CreaTreeview() Then
                MyBase.Close()
                Exit Sub
            End If

            If CLN__STD.UserIsAdmin(oApp.User.Gruppo) = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130054114967608748, "L'utente non è abilitato all'utilizzo di questro programma non essendo un amministratore"))
                MyBase.Close()
                Exit Sub
            End If
        Catch Err As Exception
            sMsg = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRM__GACC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim oControl As Control = Nothing
        Try
            ' Plain F5 only; any Ctrl, Alt or Shift combination is ignored.
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then
                ' F5 => zoom sul controllo che ha il focus 
                Zoom()
                e.Handled = True
            End If

        Catch err As Exception
            Dim sMsg As String = GestError(err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Re-sends F1 so the help toolbar button behaves like pressing the help key.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Switches the tree-wide selected image so the highlighted node keeps its kind's icon. A tag
    ''' containing "subm", in any case, gets image 0 and anything else gets image 1, the same rule
    ''' CreaTreeview applies.
    ''' </summary>
    Public Overridable Sub trGacc_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trGacc.AfterSelect
        Try
            If e.Node.Tag.ToString.ToLower.IndexOf("subm") > -1 Then
                trGacc.SelectedImageIndex = 0
            Else
                trGacc.SelectedImageIndex = 1
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edFiltro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edFiltro.TextChanged
        Try
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edFiltro_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edFiltro.ValidatedAndChanged
        Try
            ' Changes are ignored until the NTSActiveFirstOccured flag is set; after that every
            ' validated filter change rebuilds the tree.
            If Not Me.NTSActiveFirstOccured Then Exit Sub
            CreaTreeview()
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' F5 handler. When the filter box has the focus, the zoom type is chosen by mode before the
    ''' standard zoom opens, and with any other mode value nothing opens. Any other focused control
    ''' gets the standard zoom as is. The focus is then given back to the control that had it.
    ''' </summary>
    Public Overridable Sub Zoom()
        Dim oControl As Control = Nothing
        Dim ClasseParent As New CLE__PATB
        Try
            ' --------------------------------------------------
            ' routine standard

            ' Cerco il controllo che ha il focus
            oControl = NTSFindControlFocused(Me)
            If oControl Is Nothing Then
                Exit Sub
            End If

            ' --------------------------------------------------
            ' standard
            If edFiltro.Focused Then
                If NTSCInt(cbModo.SelectedValue) = 1 Then
                    edFiltro.NTSSetParamZoom("ZOOMOPERAT")
                    Me.NTSCallStandardZoom()
                End If

                If NTSCInt(cbModo.SelectedValue) = 2 Then
                    edFiltro.NTSSetParamZoom("ZOOMORUOLIPERAT")
                    Me.NTSCallStandardZoom()
                End If

            Else
                Me.NTSCallStandardZoom()
            End If

            oControl.Focus()
        Catch Err As Exception
            Dim sMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Changing mode resets the filter to "*" (everything), shows only the block/unblock button for
    ''' the new mode, and rebuilds the tree.
    ''' </summary>
    Public Overridable Sub cbModo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbModo.SelectedValueChanged
        Try
            edFiltro.Text = "*"
            If NTSCInt(cbModo.SelectedValue) = 1 Then
                GctlSetVisible(cmdBloccaSbloccaOperat)
                cmdBloccaSbloccaRuolo.Visible = False
            Else
                cmdBloccaSbloccaOperat.Visible = False
                GctlSetVisible(cmdBloccaSbloccaRuolo)
            End If
            CreaTreeview()
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdProcedi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcedi.Click
        Try
            CreaTreeview()
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch. It returns False if GetMenupop fails or an exception is
    ''' logged, and True otherwise. A mode value other than 1 or 2 leaves the table empty and the
    ''' tree blank. The Finally block clears the table and restores the cursor on every path,
    ''' including the early returns.
    ''' </summary>
    Public Overridable Function CreaTreeview() As Boolean
        Dim dtTree As New DataTable
        Dim oTreeNode As TreeNode = Nothing
        Dim oRow As DataRow = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor
            trGacc.Nodes.Clear()
            ' An empty filter is treated as "*".
            If edFiltro.Text = "" Then edFiltro.Text = "*"

            Select Case (NTSCInt(cbModo.SelectedValue))
                Case 1
                    If oCleGacc.GetMenupop(edFiltro.Text, False, dtTree) = False Then Return False
                Case 2
                    If oCleGacc.GetMenupop(edFiltro.Text, True, dtTree) = False Then Return False
            End Select
            ' Sorting by level first puts every level-1 row before any level-2 row, and every
            ' level-2 row before any level-3 row. This is what lets the lookups below find a
            ' parent node that was already added.
            Dim ar As DataRow() = dtTree.Select("", "mnlivello, mnliv1, mnliv2, mnliv3")
            For i As Integer = 0 To ar.Length - 1
                oRow = ar(i)
                oTreeNode = New TreeNode
                oTreeNode.Text = NTSCStr(oRow("mndescr"))
                oTreeNode.Tag = NTSCStr(oRow("mnprogr"))
                ' Blocked state is encoded visually and read back later from the colours. An
                ' operator block sets the back colour and a "!" prefix, and a group block sets the
                ' fore colour and a "?" prefix. A node with both flags shows "?!" before its
                ' description, because "?" is prepended last.
                If NTSCStr(oRow("xx_operat")) = "N" Then
                    oTreeNode.BackColor = oColoreBloccoOperat
                    oTreeNode.Text = "!" + oTreeNode.Text
                End If
                If NTSCStr(oRow("xx_gruppo")) = "N" Then
                    oTreeNode.ForeColor = oColoreBloccoRuoli
                    oTreeNode.Text = "?" + oTreeNode.Text
                End If
                If oTreeNode.Tag.ToString.ToLower.IndexOf("subm") > -1 Then
                    oTreeNode.ImageIndex = 0
                Else
                    oTreeNode.ImageIndex = 1
                End If
                ' Node keys build the path, for example mnliv1 "A", mnliv2 "B", mnliv3 "C" gives
                ' "A", "A_B" and "A_B_C". A level-3 row is then found under
                ' Nodes("A").Nodes("A_B"). If the parent key is absent, the lookup yields Nothing,
                ' the Add throws, and the Catch drops that row without stopping the loop. Rows
                ' whose level is not 1, 2 or 3 are skipped.
                If NTSCInt(oRow("mnlivello")) = 1 Then
                    Try
                        oTreeNode.Name = NTSCStr(oRow("mnliv1"))
                        trGacc.Nodes.Add(oTreeNode)
                    Catch
                        oTreeNode = Nothing
                    End Try
                ElseIf NTSCInt(oRow("mnlivello")) = 2 Then
                    Try
                        oTreeNode.Name = NTSCStr(oRow("mnliv1")) & "_" & NTSCStr(oRow("mnliv2"))
                        trGacc.Nodes(NTSCStr(oRow("mnliv1"))).Nodes.Add(oTreeNode)
                    Catch
                        oTreeNode = Nothing
                    End Try
                ElseIf NTSCInt(oRow("mnlivello")) = 3 Then
                    Try
                        oTreeNode.Name = NTSCStr(oRow("mnliv1")) & "_" & NTSCStr(oRow("mnliv2")) & "_" & NTSCStr(oRow("mnliv3"))
                        trGacc.Nodes(NTSCStr(oRow("mnliv1"))).Nodes(NTSCStr(oRow("mnliv1")) & "_" & NTSCStr(oRow("mnliv2"))).Nodes.Add(oTreeNode)
                    Catch
                        oTreeNode = Nothing
                    End Try
                End If
            Next
            Me.trGacc.Focus()
            Return True

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            dtTree.Clear()
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Public Overridable Sub cmdOperatore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOperatore.Click
        Dim FrmChild As FRM__GMEM = Nothing
        Try
            ' The child form is created before the selection check. The Exit Sub still runs the
            ' Finally block, which disposes it.
            FrmChild = CType(NTSNewFormModal("FRM__GMEM"), FRM__GMEM)
            If trGacc.SelectedNode Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129546131352607422, "Selezionare prima un menu o un programma"))
                Exit Sub
            End If
            FrmChild.Init(oMenu, oCallParams, DittaCorrente, Nothing)
            ' The selected node's Tag (the mnprogr value) and the "ACCOPEU" code are passed with
            ' the shared entity. The group button below differs only in passing "ACCOPER".
            FrmChild.InitEntity(oCleGacc, NTSCStr(trGacc.SelectedNode.Tag.ToString), "ACCOPEU")
            FrmChild.ShowDialog()

        Catch Err As Exception
            Dim sMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not FrmChild Is Nothing Then FrmChild.Dispose()
            FrmChild = Nothing
        End Try
    End Sub

    Public Overridable Sub cmdGruppoOperatori_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGruppoOperatori.Click
        Dim FrmChild As FRM__GMEM = Nothing
        Try
            FrmChild = CType(NTSNewFormModal("FRM__GMEM"), FRM__GMEM)
            If trGacc.SelectedNode Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129546137894658203, "Selezionare prima un menu o un programma"))
                Exit Sub
            End If
            FrmChild.Init(oMenu, oCallParams, DittaCorrente, Nothing)
            FrmChild.InitEntity(oCleGacc, NTSCStr(trGacc.SelectedNode.Tag.ToString), "ACCOPER")
            FrmChild.ShowDialog()

        Catch Err As Exception
            Dim sMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not FrmChild Is Nothing Then FrmChild.Dispose()
            FrmChild = Nothing
        End Try
    End Sub

    Public Overridable Sub cmdBloccaSbloccaOperat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBloccaSbloccaOperat.Click
        Try
            ' Blocking needs one specific operator in the filter, so an empty filter or "*" is
            ' rejected.
            If edFiltro.Text = "" Or edFiltro.Text = "*" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129546145537089843, "Impostare prima un operatore nel filtro"))
                Exit Sub
            End If
            If Me.trGacc.SelectedNode Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129546145992285156, "Selezionare prima un menu o un programma"))
                Exit Sub
            End If
            ' Toggles the state: a node without the operator-block back colour gets blocked, and a
            ' node with it gets unblocked.
            SbloccaBloccaOperat(trGacc.SelectedNode, trGacc.SelectedNode.BackColor <> oColoreBloccoOperat)
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdBloccaSbloccaRuolo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBloccaSbloccaRuolo.Click
        Try
            If edFiltro.Text = "" Or edFiltro.Text = "*" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129546145825488281, "Impostare prima un gruppo operatori/ruolo nel filtro"))
                Exit Sub
            End If
            If Me.trGacc.SelectedNode Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129546146043486328, "Selezionare prima un menu o un programma"))
                Exit Sub
            End If
            ' Same toggle as for operators, but the state is read from the node's fore colour.
            SbloccaBloccaRuolo(trGacc.SelectedNode, trGacc.SelectedNode.ForeColor <> oColoreBloccoRuoli)
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The node's back colour is the only record of its current state. The entity is called only
    ''' when the request changes that state: the third argument False selects operator mode and the
    ''' fourth is the block flag. Unblocking then recurses up through every parent, so an entry is
    ''' never left unblocked under a blocked menu, while blocking touches only this node. The result
    ''' reflects only whether an exception occurred (False by default after the Catch), not the
    ''' value of bRes.
    ''' </summary>
    Public Overridable Function SbloccaBloccaOperat(ByVal oNode As TreeNode, ByVal bBlocca As Boolean) As Boolean
        Dim bRes As Boolean
        Try
            If oNode.BackColor = oColoreBloccoOperat And bBlocca = False Then
                bRes = oCleGacc.BloccaSblocca(NTSCStr(oNode.Tag), edFiltro.Text, False, False)
                If bRes Then
                    oNode.BackColor = Color.White
                    ' Removes every "!" in the text, including any inside the description itself.
                    oNode.Text = oNode.Text.Replace("!", "")
                End If
            ElseIf oNode.BackColor <> oColoreBloccoOperat And bBlocca = True Then
                bRes = oCleGacc.BloccaSblocca(NTSCStr(oNode.Tag), edFiltro.Text, False, True)
                If bRes Then
                    oNode.BackColor = oColoreBloccoOperat
                    oNode.Text = "!" & oNode.Text
                End If
            End If
            If oNode.Parent IsNot Nothing And bBlocca = False Then
                Return SbloccaBloccaOperat(oNode.Parent, bBlocca)
            End If
            Return True
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' The role version of SbloccaBloccaOperat. It passes True as the third BloccaSblocca argument,
    ''' reads and writes the fore colour, uses the "?" prefix, and also unblocks upwards through the
    ''' parents.
    ''' </summary>
    Public Overridable Function SbloccaBloccaRuolo(ByVal oNode As TreeNode, ByVal bBlocca As Boolean) As Boolean
        Dim bRes As Boolean
        Try
            If oNode.ForeColor = oColoreBloccoRuoli And bBlocca = False Then
                bRes = oCleGacc.BloccaSblocca(NTSCStr(oNode.Tag), edFiltro.Text, True, False)
                If bRes Then
                    oNode.ForeColor = Color.Black
                    oNode.Text = oNode.Text.Replace("?", "")
                End If
            ElseIf oNode.ForeColor <> oColoreBloccoRuoli And bBlocca = True Then
                bRes = oCleGacc.BloccaSblocca(NTSCStr(oNode.Tag), edFiltro.Text, True, True)
                If bRes Then
                    oNode.ForeColor = oColoreBloccoRuoli
                    oNode.Text = "?" & oNode.Text
                End If
            End If
            If oNode.Parent IsNot Nothing And bBlocca = False Then
                Return SbloccaBloccaRuolo(oNode.Parent, bBlocca)
            End If
            Return True
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub cmdGron_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGron.Click
        Try
            ' Opens the FRM__GRON child through the menu with the current company; the paired
            ' button below does the same for FRM__ACCC.
            oMenu.RunChild("SytaVan", "FRM__GRON", "", DittaCorrente, "", "BN__GRON", Nothing, "", True, True)
        Catch Err As Exception
            Dim sMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAccc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccc.Click
        Try
            oMenu.RunChild("SytaVan", "FRM__ACCC", "", DittaCorrente, "", "BN__ACCC", Nothing, "", True, True)
        Catch Err As Exception
            Dim sMsg As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdBloccaTutto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBloccaTutto.Click
        Try
            BloccaSbloccaTutto(True)
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdSbloccaTutto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSbloccaTutto.Click
        Try
            BloccaSbloccaTutto(False)
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Applies one block or unblock to every node. It requires a specific filter value and a
    ''' confirmation whose default answer is No. Root nodes are processed in order, and the loop
    ''' stops at the first one whose subtree returns False.
    ''' </summary>
    Public Overridable Sub BloccaSbloccaTutto(ByVal bBlocca As Boolean)
        Dim sInfo As String = "bloccare"
        Try
            If edFiltro.Text = "" OrElse edFiltro.Text = "*" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130800457973351417, "Impostare prima un operatore nel filtro"))
                Exit Sub
            End If
            If bBlocca = False Then sInfo = "sbloccare"
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130800458767568370, "Sei davvero sicuro di voler |" & sInfo & "| TUTTE le voci di menù?")) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            For Each oNode As TreeNode In trGacc.Nodes
                If BloccaSbloccaTuttoMenu(oNode, bBlocca) = False Then
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Walks the tree depth-first, handling each node before its children, with mode 2 selecting
    ''' the role variant. When unblocking, the parent is already unblocked by the time a child is
    ''' reached. The child's upward recursion therefore finds no state change on the ancestors and
    ''' makes no further entity calls for them. The results of the SbloccaBlocca* calls are ignored,
    ''' so False comes only from a logged exception.
    ''' </summary>
    Public Overridable Function BloccaSbloccaTuttoMenu(ByVal oNode As TreeNode, ByVal bBlocca As Boolean) As Boolean
        Try
            If NTSCStr(cbModo.SelectedValue) = "2" Then
                SbloccaBloccaRuolo(oNode, bBlocca)
            Else
                SbloccaBloccaOperat(oNode, bBlocca)
            End If
            For Each sNode As TreeNode In oNode.Nodes
                If BloccaSbloccaTuttoMenu(sNode, bBlocca) = False Then
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' These Shadows properties expose the fixed private values below in place of the base class's
    ''' versions.
    ''' </summary>
    Public Shadows ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public Shadows ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public Shadows ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public Shadows ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public Shadows ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public Shadows ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property


    Private Moduli_P As Integer = 1073741823
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public oCleGacc As CLE__GACC

    Public oCallParams As CLE__CLDP                     ' struttura globale di scambio parametri
    ''' <summary>
    ''' These colours double as the blocked-state markers that the toggle logic compares against.
    ''' Changing them after the tree is built would make the existing nodes read as unblocked.
    ''' </summary>
    Public oColoreBloccoOperat As Color = Color.Red
    Public oColoreBloccoRuoli As Color = Color.Blue
End Class
