' Maintains a product configurator shown as a tree, in which each node is a row of the CASELLX
' table in dsImco, and keeps the detail fields, the sub-box grid and the oCleImco entity in step
' with the selected node. RiempiTreeView builds the tree, SetDatiPadre copies the selected row
' into the edit controls and into oCleImco, and RefreshTreeview combines the two after any
' structural change. Importa and TagliaLivello change the structure through oCleImco and then
' rebuild the tree around a chosen key. FileAggiorna, FileRipristina and FileCancella save,
' discard or delete the whole configurator. Every operation that changes data calls Salva first
' and stops if it fails, and every error goes through GestError.
Imports SytaVan.CLN__STD

Partial Public Class FRMCPIMCO
    Inherits SytaVan.FRM__CHIL

#Region " Declarations "

    ''' <summary>
    ''' Hidden when the root is selected and shown once SetDatiPadre has loaded a box row into the
    ''' detail fields.
    ''' </summary>
    Public WithEvents fmDomanda As SytaVan.NTSGroupBox
#End Region

#Region "RiempiTreeView"

    ''' <summary>
    ''' Builds the whole tree from scratch and leaves the root selected, which RefreshTreeview
    ''' relies on. The rows are sorted by ca_livello first, so ancestors with a lower level are
    ''' added before the rows that hang under them.
    ''' </summary>
    Public Overridable Sub RiempiTreeView()
        Dim str0 As String = "", str1 As String = "", str2 As String = ""
        Dim str3 As String = "", str4 As String = "", str5 As String = ""
        Dim strLiv As String
        Dim str As String
        Dim strKey As String
        Dim NodoPadre As TreeNode
        Dim Nodo As TreeNode
        Dim aDatiRam() As DataRow
        Dim n As Integer
        Try
            ' The root has no row of its own; its text comes from the configurator code and
            ' description held in oCleImco.
            strLiv = oCleImco.strSe2pCodconf & " - " & oCleImco.strSe2pDescr
            strKey = "Root"
            nodoRadice = New TreeNode
            nodoRadice.Name = strKey
            nodoRadice.Text = strLiv
            ' The same two image keys are given to a former leaf in Importa when it becomes a
            ' branch.
            nodoRadice.ImageKey = "Ramo Chiuso"
            nodoRadice.SelectedImageKey = "Ramo Aperto"
            trImco.Nodes.Add(nodoRadice)

            'carico i levels
            aDatiRam = dsImco.Tables("CASELLX").Select("", "ca_livello, ca_posiz, ca_casid")
            For n = 0 To aDatiRam.Length - 1
                ' After this call, str0–str5 hold the keys along the path to this row's parent,
                ' and the Select below reads them as its lookup path.
                oCleImco.TrovaChiaveAntenati(NTSCInt(aDatiRam(n).Item("xx_livellonodo")), NTSCInt(aDatiRam(n).Item("xx_idcasella1")), NTSCInt(aDatiRam(n).Item("xx_idcasella2")), NTSCInt(aDatiRam(n).Item("xx_idcasella3")), NTSCInt(aDatiRam(n).Item("xx_idcasella4")), NTSCInt(aDatiRam(n).Item("xx_idcasella5")), NTSCInt(aDatiRam(n).Item("xx_idcasella6")), NTSCStr(aDatiRam(n).Item("xx_chiave")), str0, str1, str2, str3, str4, str5)
                strLiv = NTSCStr(aDatiRam(n).Item("xx_descrizione"))
                strKey = NTSCStr(aDatiRam(n).Item("xx_chiave"))
                Nodo = New TreeNode
                Nodo.Name = strKey
                Nodo.Text = strLiv
                Nodo.ImageKey = NTSCStr(aDatiRam(n).Item("xx_tiponodo"))
                Nodo.SelectedImageKey = NTSCStr(aDatiRam(n).Item("xx_tiponodoaperto"))
                ' The level decides how deep the parent path goes. For a level 2 row the parent is
                ' trImco.Nodes(str2).Nodes(str1).Nodes(str0), so the highest-numbered key is the
                ' outermost node and str0 is always the direct parent.
                Select Case NTSCInt(aDatiRam(n).Item("xx_livellonodo"))
                    Case 0
                        NodoPadre = trImco.Nodes.Item(str0)
                    Case 1
                        NodoPadre = trImco.Nodes.Item(str1).Nodes.Item(str0)
                    Case 2
                        NodoPadre = trImco.Nodes.Item(str2).Nodes.Item(str1).Nodes.Item(str0)
                    Case 3
                        NodoPadre = trImco.Nodes.Item(str3).Nodes.Item(str2).Nodes.Item(str1).Nodes.Item(str0)
                    Case 4
                        NodoPadre = trImco.Nodes.Item(str4).Nodes.Item(str3).Nodes.Item(str2).Nodes.Item(str1).Nodes.Item(str0)
                    Case 5
                        NodoPadre = trImco.Nodes.Item(str5).Nodes.Item(str4).Nodes.Item(str3).Nodes.Item(str2).Nodes.Item(str1).Nodes.Item(str0)
                End Select
                ' A key lookup on a TreeNodeCollection returns Nothing when the key is absent, so
                ' a missing ancestor makes this Add throw and ends the load with the tree only
                ' partly filled.
                NodoPadre.Nodes.Add(Nodo)
            Next

            'imposto il nodo radice come quello selezionato per l'espansione
            oCleImco.SelNode = nodoRadice
            oCleImco.SelNode.Expand()
            trImco.SelectedNode = oCleImco.SelNode
        Catch ex As Exception
            str = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region "RefresheTreeview"
    ''' <summary>
    ''' Saves pending edits, rebuilds the tree, loads the grid for the root and then, if strKey is
    ''' found, selects that node and loads its detail fields and grid. Callers pass the key of the
    ''' node that should be current after an import or a cut.
    ''' </summary>
    Public Overridable Sub RefreshTreeview(ByVal strKey As String)
        Dim str As String
        Dim drImco As DataRow
        Dim drRig As DataRow
        Try
            'salva il nodo corrente
            If Not (Salva()) Then Exit Sub
            'pulisco il TreeView
            trImco.Nodes.Clear()
            'devo riempire dal primo livello perchè non è detto che dsImco abbia 
            'tutto espanso
            RiempiTreeView()
            'Devo espandere tutti i rami precedentemente espansi
            If trImco.Nodes.Count > 0 Then
                ' Right after RiempiTreeView, SelNode is the root, so this call hides fmDomanda.
                SetDatiPadre(oCleImco.SelNode.Name)
                ' A leaf has no sub-boxes, so the grid is hidden, and Exit Sub also skips the
                ' search for strKey.
                Select Case oCleImco.SelNode.ImageKey
                    Case "Foglia"
                        fmGriglia.Visible = False
                        Exit Sub
                    Case Else
                        fmGriglia.Visible = True
                        ' A new BindingSource over CASELLX is created on each refresh and passed
                        ' to ApriNodo with the node key before grImco is bound to it.
                        dcImco = New BindingSource
                        dcImco.DataSource = dsImco.Tables("CASELLX")
                        ApriNodo(oCleImco.SelNode.Name, dcImco)
                        For Each drImco In dsImco.Tables("CASELLX").Rows
                            AssegnaColoriGriglia(drImco)
                        Next
                        ' Accepting changes after colouring leaves every row Unchanged.
                        ' FileRipristina and FileCancella then see no pending edit on the current
                        ' row that comes only from the reload.
                        dsImco.AcceptChanges()
                        oCleImco.SetDefaultValue(dsImco)
                        grImco.DataSource = dcImco
                        ' The focused-row handler is called directly with no arguments, so its
                        ' logic runs for the row that is current after the rebind.
                        grvImco_NTSFocusedRowChanged(Me, Nothing)
                End Select
                'Cerco il nodo che mi interessa
                If trImco.Nodes.Find(strKey, True).Length > 0 Then
                    oCleImco.SelNode = trImco.Nodes.Find(strKey, True)(0)
                    oCleImco.SelNode.Expand()
                    trImco.SelectedNode = oCleImco.SelNode
                    'Aggiorno la griglia delle sottocaselle e la domanda
                    SetDatiPadre(oCleImco.SelNode.Name)
                    ' Only the first six characters of the image key are compared here, so any
                    ' image key that starts with "Foglia" counts as a leaf.
                    Select Case oCleImco.SelNode.ImageKey.Substring(0, 6)
                        Case "Foglia"
                            fmGriglia.Visible = False
                        Case Else
                            fmGriglia.Visible = True
                            dcImco = New BindingSource
                            dcImco.DataSource = dsImco.Tables("CASELLX")
                            ApriNodo(oCleImco.SelNode.Name, dcImco)
                            For Each drRig In dsImco.Tables("CASELLX").Rows
                                AssegnaColoriGriglia(drRig)
                            Next
                            dsImco.AcceptChanges()
                            oCleImco.SetDefaultValue(dsImco)
                            grImco.DataSource = dcImco
                            grvImco_NTSFocusedRowChanged(Me, Nothing)
                    End Select

                End If
            End If
        Catch ex As Exception
            str = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region "Importa"
    ''' <summary>
    ''' Opens the import dialog, works out the level where the imported tree will start, asks before
    ''' a partial import, has oCleImco.Importa do the work, turns a leaf target into a branch, and
    ''' finally rebuilds the tree on the target node.
    ''' </summary>
    Public Overridable Sub Importa()
        Dim frmcpimpo As FRMCPIMPO = Nothing
        Dim lLiv As Integer
        Dim str0 As String = "", str1 As String = "", str2 As String = ""
        Dim str3 As String = "", str4 As String = "", str5 As String = ""
        Dim strChiave As String
        Dim strImageChiuso, strImageAperto As String
        Dim str As String
        Try
            If Not (Salva()) Then Exit Sub
            'Non è possibile importare raccordo sotto l'ultima casella
            If oCleImco.SelNode.Name <> "Root" AndAlso oCleImco.strLivello = "5" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129972761436174883, "La casella selezionata è di ultimo livello," & vbCrLf & "non è pertanto possibile importare al di sotto di essa."))
                Exit Sub
            End If
            'Apro la finestra
            frmcpimpo = CType(NTSNewFormModal("FRMCPIMPO"), FRMCPIMPO)
            frmcpimpo.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
            frmcpimpo.InitEntity(oMenu, oCleImco)
            frmcpimpo.ShowDialog()
            If oCleImco.strImpoCodconf = "" Then Exit Sub
            'Se sto importando con licenza<5 e con codice<>'' allora esiste sicuramente
            'un configuratore e posso partire da un nodo e non dalla radice
            If oCleImco.SelNode.Name = "Root" Then
                lLiv = 0
            Else
                ' The imported tree starts one level below the selected box, or at level 0 under
                ' the root.
                lLiv = NTSCInt(oCleImco.strLivello) + 1
            End If
            'Vedo se non sono qualche caricamento di troppo stando
            'sotto un nodo che è gia di un certo livello
            If lLiv + oCleImco.nImpoLivello > 5 Then
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129972761490570115, "Non è possibile importare nella sua interezza il configuratore selezionato," & vbCrLf & "in quanto supererebbe i livelli consentiti." & vbCrLf & "E' possibile però, importarne almeno la parte che non vìola" & vbCrLf & "i vincoli sulla struttura del configuratore attuale." & vbCrLf & "Si desidera procedere ad una importazione parziale?")) = DialogResult.No Then Exit Sub
            End If
            If Not (oCleImco.Importa(lLiv)) Then Exit Sub
            'Devo questo giochetto perchè se DopoCaricamento non mi ha inserito una nuova
            'riga, non falso sfalsare le casella di un nodo che inizia transazione, la inserisce
            'e poi la annulla.
            If oCleImco.SelNode.SelectedImageKey = "Foglia" Then
                If Not (oCleImco.NuovaDomandaTreeview()) Then Exit Sub
                'Questi giochetti servono per caricare i link col treeview
                'e correggere il ramo aperto che sotto da  "Ramo Chiuso" a "Ramo Aperto"
                strChiave = oCleImco.RicostruisciChiave(oCleImco.lUid0, oCleImco.lUid1, oCleImco.lUid2, oCleImco.lUid3, oCleImco.lUid4, oCleImco.lUid5, oCleImco.lCasid)
                oCleImco.TrovaChiaveAntenati(NTSCInt(oCleImco.strLivello), oCleImco.lUid0, oCleImco.lUid1, oCleImco.lUid2, oCleImco.lUid3, oCleImco.lUid4, oCleImco.lUid5, strChiave, str0, str1, str2, str3, str4, str5)
                strImageChiuso = "Ramo Chiuso"
                strImageAperto = "Ramo Aperto"
                ModificaNodo(strChiave, False, "", True, strImageChiuso, strImageAperto, False, NTSCInt(oCleImco.strLivello), str0, str1, str2, str3, str4, str5)
            End If
            'Devo ripopolare l'albero perchè non so che cosa ha caricato
            RefreshTreeview(oCleImco.SelNode.Name)
        Catch ex As Exception
            str = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every exit path, including the early Exit Sub statements inside the Try, so
            ' the modal form is always disposed.
            If Not (frmcpimpo Is Nothing) Then
                frmcpimpo.Dispose()
            End If
            frmcpimpo = Nothing
        End Try
    End Sub
#End Region

#Region "TagliaLivello"
    ''' <summary>
    ''' Cuts out the level of the selected summary box through oCleImco.Taglia, then rebuilds the
    ''' tree and selects the box's parent. It does nothing for the root or for a box that is not a
    ''' summary.
    ''' </summary>
    Public Overridable Sub TagliaLivello()
        Dim strChiave As String
        Dim str As String
        Try
            'Savo la riga corrente ed il database
            If Not (Salva()) Then Exit Sub
            'Controllo che la casella non sia il nodo radice
            If oCleImco.SelNode.Name = "Root" Then Exit Sub
            'Non posso tagliare su un nodo non padre
            If Not (ckInsieme.Checked) Then Exit Sub
            If Not (oCleImco.Taglia()) Then Exit Sub
            'Devo ripopolare l'albero perchè non so che cosa ha caricato
            strChiave = oCleImco.TrovaChiavePadre(oCleImco.SelNode.Name, NTSCStr(oCleImco.lUidPadre), oCleImco.strLivello)
            RefreshTreeview(strChiave)
        Catch ex As Exception
            str = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region "SetDatiPadre"
    ''' <summary>
    ''' Fills the question panel and the oCleImco fields from the CASELLX row that strKey points to.
    ''' Taglia, Importa, TrovaChiavePadre and RicostruisciChiave later read strLivello, lUid0–lUid5,
    ''' lCasid and lUidPadre from those fields.
    ''' </summary>
    Public Overridable Sub SetDatiPadre(ByVal strKey As String)
        Dim str As String
        Dim strRidotta As String
        Dim aRec() As DataRow
        Dim drCasella As DataRow
        Try
            ' The root has no CASELLX row, so the panel is hidden and oCleImco keeps the values of
            ' the previously loaded box.
            If strKey = "Root" Then
                fmDomanda.Visible = False
                Exit Sub
            End If
            ' The box id is the nine characters that start at position 55 of the node key. If no
            ' row matches, aRec(0) throws and GestError reports it.
            aRec = dsImco.Tables("CASELLX").Select("ca_casid = " & NTSCInt(Mid(strKey, 55, 9)))
            drCasella = aRec(0)
            edCodice.Text = NTSCStr(drCasella.Item("ca_codcas"))
            edDescrizione.Text = NTSCStr(drCasella.Item("ca_descase"))
            edRidotta.Text = NTSCStr(drCasella.Item("ca_desridot"))
            ckInsieme.Checked = IIf(NTSCStr(drCasella.Item("ca_summary")) = "S", True, False)
            strRidotta = NTSCStr(drCasella.Item("ca_summary"))
            ' The kind of answer set is shown only for summary boxes: A, F and O each map to a
            ' translated label, and a non-summary box gets a blank.
            If strRidotta = "S" Then
                str = NTSCStr(drCasella.Item("ca_insobbcas"))
                If str = "A" Then
                    edInsieme.Text = oApp.Tr(Me, 130990467064246557, "a risposte alternative")
                ElseIf str = "F" Then
                    edInsieme.Text = oApp.Tr(Me, 130990467064246558, "a risposte facoltative")
                ElseIf str = "O" Then
                    edInsieme.Text = oApp.Tr(Me, 130990467064246559, "a risposte multiple")
                End If
            ElseIf strRidotta = "N" Then
                edInsieme.Text = " "
            End If
            ckObbligatoria.Checked = IIf(NTSCStr(drCasella.Item("ca_casobbcas")) = "S", True, False)
            ckTesto.Checked = IIf(NTSCStr(drCasella.Item("ca_indtesto")) = "S", True, False)
            ckQuotazione.Checked = IIf(NTSCStr(drCasella.Item("ca_quotaz")) = "S", True, False)
            ckNumerica.Checked = IIf(NTSCStr(drCasella.Item("ca_indnum")) = "S", True, False)
            ' The level, the per-level position, uid and code for levels 0–5, and the parent uid
            ' and code are cached so that the tree operations need not read the row again.
            oCleImco.strCodice = NTSCStr(drCasella.Item("ca_codcas"))
            oCleImco.strDescrizione = NTSCStr(drCasella.Item("ca_descase"))
            oCleImco.strLivello = NTSCStr(drCasella.Item("ca_livello"))
            oCleImco.strPos0 = NTSCStr(drCasella.Item("ca_posiz0"))
            oCleImco.lUid0 = NTSCInt(drCasella.Item("ca_uid0"))
            oCleImco.strCodins0 = NTSCStr(drCasella.Item("ca_codins0"))
            oCleImco.strPos1 = NTSCStr(drCasella.Item("ca_posiz1"))
            oCleImco.lUid1 = NTSCInt(drCasella.Item("ca_uid1"))
            oCleImco.strCodins1 = NTSCStr(drCasella.Item("ca_codins1"))
            oCleImco.strPos2 = NTSCStr(drCasella.Item("ca_posiz2"))
            oCleImco.lUid2 = NTSCInt(drCasella.Item("ca_uid2"))
            oCleImco.strCodins2 = NTSCStr(drCasella.Item("ca_codins2"))
            oCleImco.strPos3 = NTSCStr(drCasella.Item("ca_posiz3"))
            oCleImco.lUid3 = NTSCInt(drCasella.Item("ca_uid3"))
            oCleImco.strCodins3 = NTSCStr(drCasella.Item("ca_codins3"))
            oCleImco.strPos4 = NTSCStr(drCasella.Item("ca_posiz4"))
            oCleImco.lUid4 = NTSCInt(drCasella.Item("ca_uid4"))
            oCleImco.strCodins4 = NTSCStr(drCasella.Item("ca_codins4"))
            oCleImco.strPos5 = NTSCStr(drCasella.Item("ca_posiz5"))
            oCleImco.lUid5 = NTSCInt(drCasella.Item("ca_uid5"))
            oCleImco.strCodins5 = NTSCStr(drCasella.Item("ca_codins5"))
            oCleImco.lCasid = NTSCInt(drCasella.Item("ca_casid"))
            oCleImco.lUidPadre = NTSCInt(drCasella.Item("ca_uidpadre"))
            oCleImco.strCodcasPadre = NTSCStr(drCasella.Item("ca_codins"))
            oCleImco.strCodcasCorr = NTSCStr(drCasella.Item("ca_codcascorr"))
            drCasella = Nothing
            fmDomanda.Visible = True
        Catch ex As Exception
            str = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region "Aggiorna File"
    ''' <summary>
    ''' Saves the whole configurator. It returns True on success and False if the user declines,
    ''' Salva fails, the timestamp check fails or finds another user's change, or Aggiorna fails. An
    ''' exception also gives False, the default value of the function.
    ''' </summary>
    Public Overridable Function FileAggiorna(ByVal bAggiornaSenzaUscire As Boolean, ByVal bVisMsg As Boolean) As Boolean
        Dim bTrovato As Boolean
        Dim str, strUltagg, strOpnome As String
        Try
            If bVisMsg Then
                ' The confirmation is asked only when bVisMsg is set, so callers can save without
                ' asking the user.
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129972761643892399, "Si conferma l'aggiornamento del configuratore?")) = DialogResult.No Then
                    Return False
                End If
            End If
            'Savo la riga corrente ed il database
            If Not (Salva()) Then Return False
            'Mi devo prima assicurare di non essere andati a sovrascrivere qualche altro configuratore con lo stesso
            'codice. Se riesco a posizionarmi su un configuratore con lo stesso codice, 
            'allora io l'ho modificato, altrimenti un'altro inserendone uno con lo stesso mio codice.
            If Not (oCleImco.CheckTimeStamp(bTrovato)) Then Return False
            ' bTrovato is False when the stored configurator no longer matches what was loaded,
            ' and then the only allowed action is to restore.
            If Not (bTrovato) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129979803592059283, "Il configuratore che si sta cercando di aggiornare" & vbCrLf & "è stato modificato da un altro utente." & vbCrLf & "E' possibile solo ripristinare."))
                Return False
            End If
            Me.Cursor = Cursors.WaitCursor
            '******************************Aggiorno il file cpimco******************************
            If Not (oCleImco.Aggiorna(NTSCStr(IIf(oCleImco.bSe2pNuovo = True, "N", "U")), strUltagg, strOpnome)) Then Return False
            ' When the user stays in the form, the configurator is no longer new and the returned
            ' values are kept, so the next save is an update. Otherwise the tree is cleared and
            ' the form goes back to the new state.
            If bAggiornaSenzaUscire Then
                oCleImco.bSe2pNuovo = False
                oCleImco.strSe2pUltagg = strUltagg
                oCleImco.strSe2pOpnome = strOpnome
            Else
                trImco.Nodes.Clear()
                Stato(CLE__BASE.TSTNUOVO)
            End If
            Return (True)
        Catch ex As Exception
            str = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every return, so the wait cursor set before Aggiorna is always reset.
            Me.Cursor = Cursors.Default
        End Try
    End Function
#End Region

#Region "Ripristina File"
    ''' <summary>
    ''' After confirmation, which defaults to No, discards a pending edit on the current grid row
    ''' (only if the row is Added or Modified), using the binding position and filter. It then
    ''' clears the tree and returns the form to the new state.
    ''' </summary>
    Public Overridable Function FileRipristina() As Boolean
        Dim str As String
        Try
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129968419711666588, "Si conferma il ripristino del configuratore?")) = DialogResult.No Then Return False
            If Not (grvImco.NTSGetCurrentDataRow Is Nothing) Then
                If grvImco.NTSGetCurrentDataRow.RowState = DataRowState.Added Or _
                   grvImco.NTSGetCurrentDataRow.RowState = DataRowState.Modified Then
                    oCleImco.Ripristina(dcImco.Position, dcImco.Filter)
                End If
            End If
            'pulisco la griglia del documento per evitare confusione
            trImco.Nodes.Clear()
            Stato(CLE__BASE.TSTNUOVO)
            Return (True)
        Catch ex As Exception
            str = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
#End Region

#Region "Cancella File"
    ''' <summary>
    ''' Deletes the configurator in a fixed order: confirm, check that no other user changed it,
    ''' check that no configured articles depend on it, discard any pending row edit, then call
    ''' Aggiorna in mode "D". A failure at any step returns False before anything is deleted.
    ''' </summary>
    Public Overridable Function FileCancella() As Boolean
        Dim bBool, bTrovato As Boolean
        Dim str, strUltagg, strOpnome As String
        Try
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129845869583004294, "Si conferma la cancellazione del configuratore?")) = DialogResult.No Then Return False
            'Mi devo prima assicurare di non essere andati a sovrascrivere qualche altro configuratore con lo stesso
            'codice. D'altronde esiste un lucchetto che impedisce l'inserimento.
            'Se riesco a posizionarmi su un configuratore con lo stesso codice, 
            'allora io l'ho modificato, altrimenti un'altro inserendone uno con lo stesso mio codice.
            If Not (oCleImco.CheckTimeStamp(bTrovato)) Then Return False
            If Not (bTrovato) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129966032408919573, "Il configuratore che si sta cercando di cancellare" & vbCrLf & "è stato modificato da un altro utente." & vbCrLf & "E' possibile solo ripristinare."))
                Return False
            End If
            'Controllo se non ci sono degli articoli configurati che si appoggiano a questo configuratore.
            bBool = False
            ' bBool is True only when no configured articles were generated from this
            ' configurator. False blocks the deletion.
            If Not (oCleImco.ControllaConfigurazioni(bBool)) Then Return False
            If Not (bBool) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129966032524329718, "Esistono articoli configurati generati da questo configuratore." & vbCrLf & "Cancellazione non possibile."))
                Return False
            End If
            If Not (grvImco.NTSGetCurrentDataRow Is Nothing) Then
                If grvImco.NTSGetCurrentDataRow.RowState = DataRowState.Added Or _
                   grvImco.NTSGetCurrentDataRow.RowState = DataRowState.Modified Then
                    ' A pending edit on the current row is discarded before the delete, so no
                    ' half-edited row is left after the tree is cleared.
                    oCleImco.Ripristina(dcImco.Position, dcImco.Filter)
                End If
            End If
            Me.Cursor = Cursors.WaitCursor
            '******************************Aggiorno il file cpimco******************************
            If Not (oCleImco.Aggiorna("D", strUltagg, strOpnome)) Then Return False
            'pulisco la griglia del documento per evitare confusione
            trImco.Nodes.Clear()
            Stato(CLE__BASE.TSTNUOVO)
            Return (True)
        Catch ex As Exception
            str = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
#End Region

End Class
