' Edits a tree of cells beside a grid of their rows and prints one report filtered by company and
' configuration code. Clicking a node or pressing a key first saves the focused grid row through
' Salva, and bClickUtente and bOk carry that result to BeforeSelect, which may cancel the move.
' After a node is selected, its rows are loaded into dsImco and shown through a new BindingSource.
' A row update first saves through oCleImco, then mirrors the change into the tree by walking Name
' keys from the top level down, and may then run an alignment flow through the FRMCPALLI dialog.
Imports SytaVan.CLN__STD

Partial Public Class FRMCPIMCO
    Inherits FRM__CHIL

    'FLAGS

    Public Overridable Sub Stampa(ByVal nDestin As Integer)

        ' Holds the return codes of the report calls inside the loop.
        Dim nRiporta As Integer = 0
        Dim strSelection As String = ""

        Try
            ' If FileAggiorna returns False, nothing is printed. Exit Sub still runs the Finally
            ' block, so the cursor is reset.
            If FileAggiorna(False, True) = False Then Exit Sub
            Me.Cursor = Cursors.WaitCursor

            ' The filter uses report-formula field syntax ({table.field}). Both values pass
            ' through CStrSQL before being concatenated.
            strSelection = " {artconf.codditt} = " & CStrSQL(DittaCorrente) & " And {artconf.ac_codart} = " & CStrSQL(oCleImco.strSe2pCodconf)
            ' ReportPEInit returns Nothing when there is nothing to print. Otherwise it returns a
            ' two-dimensional array that is read by column below.
            Dim nIndForm As Object = oMenu.ReportPEInit(oApp.Ditta, Me, "BSCPIMCO", "Reports1", " ", 0, nDestin, "BSCPIMCO.RPT", False, "Impostazione Configurazione di Prodotto", False)
            If nIndForm Is Nothing Then Exit Sub

            ' Columns run from 1 to the upper bound of the second dimension, so column 0 is never
            ' used. Row 0 of each column holds the report handle and row 2 holds a formula that
            ' CrpeResolveFormula merges with strSelection. For example, an upper bound of 2
            ' filters and sends out two reports.
            For i As Integer = 1 To UBound(nIndForm, 2)
                nRiporta = oMenu.PESetSelectionFormula(NTSCInt(CType(nIndForm, Array).GetValue(0, i)), CrpeResolveFormula(Me, CStr(CType(nIndForm, Array).GetValue(2, i)), strSelection))
                nRiporta = oMenu.ReportPEVai(NTSCInt(CType(nIndForm, Array).GetValue(0, i)))
            Next

        Catch excp As Exception
            Dim strRet As String = GestError(excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the helper returns anything but Yes or Cancel, or when BeforeRowUpdate leaves Allow
    ''' set. An exception ends the function with the Boolean default False, so callers treat it as a
    ''' failed save.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim eRet As DialogResult
        ' Allow starts True, so only BeforeRowUpdate can turn the Yes path into a refusal.
        Dim e As New DevExpress.XtraGrid.Views.Base.RowAllowEventArgs(grvImco.FocusedRowHandle, True)

        Try

            ' The binding source and the record-changed flag let the grid helper decide whether
            ' the focused row needs saving and what the user chose.
            eRet = grvImco.NTSSalvaRigaCorrente(dcImco, oCleImco.RecordIsChanged, False)

            Select Case eRet
                Case Windows.Forms.DialogResult.Abort

                Case Windows.Forms.DialogResult.Cancel
                    Return False
                Case Windows.Forms.DialogResult.Yes
                    ' Runs the same handler the grid raises on a row update, so saving, tree
                    ' refresh and alignment happen here too before navigation goes on.
                    Me.grvImco_SOLNONEXBeforeRowUpdate(Me, e)
                    If e.Allow = False Then
                        Return False
                    End If
            End Select

            Return True

        Catch excp As Exception
            Dim strRet As String = GestError(excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    Public Overridable Sub trImco_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trImco.KeyUp
        Try
            ' Set before saving, so the next BeforeSelect knows this change came from the user and
            ' should follow bOk.
            bClickUtente = True
            If Salva() = False Then
                bOk = False
                Exit Sub
            Else
                ' Both outcomes are recorded because BeforeSelect reads bOk to decide whether to
                ' cancel the pending selection.
                bOk = True
            End If

            Dim tr As TreeView = CType(sender, TreeView)
            ' The sender is the tree itself, so its current SelectedNode is the node to load.
            NodeMouseClick(tr.SelectedNode)

        Catch excp As Exception
            Dim strRet As String = GestError(excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub trImco_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles trImco.BeforeSelect
        ' Acts once per flagged event. A failed save cancels the selection, and the flag is
        ' cleared either way, so later selections are not blocked.
        If bClickUtente Then
            If bOk = False Then e.Cancel = True
            bClickUtente = False
        End If
    End Sub

    Public Overridable Sub trImco_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trImco.NodeMouseClick
        Try
            ' Same save gate as KeyUp, but the node comes from the event, not from the tree's
            ' current selection.
            bClickUtente = True
            If Salva() = False Then
                bOk = False
                Exit Sub
            Else
                bOk = True
            End If

            NodeMouseClick(e.Node)

        Catch excp As Exception
            Dim strRet As String = GestError(excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub NodeMouseClick(ByVal node As TreeNode)
        Try
            ' Nodes are compared by Name, so clicking the node already loaded does not reload the
            ' grid or discard its bindings.
            If oCleImco.SelNode.Name = node.Name Then Exit Sub
            oCleImco.SelNode = node
            trImco.SelectedNode = oCleImco.SelNode

            ' SetDatiPadre is called before the leaf check, so leaf nodes also refresh this data
            ' even though they show no grid.
            SetDatiPadre(oCleImco.SelNode.Name)

            ' CreaNodo gives nodes the keys "Ramo Chiuso", "Ramo Aperto" or "Foglia". For example,
            ' "Ramo Chiuso".Substring(0, 6) gives "Ramo C", so the grid is shown, while a "Foglia"
            ' node hides it and loads no rows.
            If oCleImco.SelNode.ImageKey.Substring(0, 6) = "Foglia" Then
                fmGriglia.Visible = False
                Exit Sub
            Else
                fmGriglia.Visible = True
            End If

            ' A fresh BindingSource per node drops the previous node's position and bindings
            ' before ApriNodo fills the shared CASELLX table.
            dcImco = New BindingSource
            dcImco.DataSource = dsImco.Tables("CASELLX")
            ApriNodo(oCleImco.SelNode.Name, dcImco)
            ' Marks the freshly loaded rows Unchanged, so later saves see only the user's edits
            ' and not the load itself.
            dsImco.AcceptChanges()

            For Each rsTmpRow As DataRow In dsImco.Tables("CASELLX").Rows
                AssegnaColoriGriglia(rsTmpRow)
            Next
            ' Applied after AcceptChanges, so defaults affect new rows and not the loaded ones.
            oCleImco.SetDefaultValue(dsImco)

            grImco.DataSource = dcImco
            ' Called by hand with Nothing so that ca_summary gets its state for the first focused
            ' row. The handler never reads e.
            grvImco_NTSFocusedRowChanged(Me, Nothing)

        Catch excp As Exception
            Dim strRet As String = GestError(excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Finds a node by walking Name keys from the top-level collection. At level 0 the node is a
    ''' child of top-level node strChiavePadre, and each higher level adds one more ancestor at the
    ''' front. For example, level 2 walks Bisnonno, Nonno, Padre, then strChiave.
    ''' </summary>
    Public Overridable Sub ModificaNodo(ByVal strChiave As String, _
                            ByVal bModDescr As Boolean, _
                            ByVal strDescr As String, _
                            ByVal bModTiponodo As Boolean, _
                            ByVal strTiponodo As String, _
                            ByVal strTiponodoAperto As String, _
                            ByVal bDelFigli As Boolean, _
                            ByVal nLivelloNodo As Integer, _
                            ByVal strChiavePadre As String, _
                            ByVal strChiaveNonno As String, _
                            ByVal strChiaveBisnonno As String, _
                            ByVal strChiaveTrisnonno As String, _
                            ByVal strChiaveQuadrinonno As String, _
                            ByVal strChiavePentanonno As String)
        Dim nodo As TreeNode

        Try
            ' A level outside 0 to 5, or a key not found (the string indexer returns Nothing),
            ' leaves nodo Nothing. The first member access then throws, and GestError reports it.
            Select Case nLivelloNodo
                Case 0  'LIVELLO NODO 0
                    nodo = trImco.Nodes.Item(strChiavePadre).Nodes.Item(strChiave)
                Case 1  'LIVELLO NODO 1
                    nodo = trImco.Nodes.Item(strChiaveNonno).Nodes.Item(strChiavePadre).Nodes.Item(strChiave)
                Case 2  'LIVELLO NODO 2
                    nodo = trImco.Nodes.Item(strChiaveBisnonno).Nodes.Item(strChiaveNonno).Nodes.Item(strChiavePadre).Nodes.Item(strChiave)
                Case 3  'LIVELLO NODO 3
                    nodo = trImco.Nodes.Item(strChiaveTrisnonno).Nodes.Item(strChiaveBisnonno).Nodes.Item(strChiaveNonno).Nodes.Item(strChiavePadre).Nodes.Item(strChiave)
                Case 4  'LIVELLO NODO 4
                    nodo = trImco.Nodes.Item(strChiaveQuadrinonno).Nodes.Item(strChiaveTrisnonno).Nodes.Item(strChiaveBisnonno).Nodes.Item(strChiaveNonno).Nodes.Item(strChiavePadre).Nodes.Item(strChiave)
                Case 5  'LIVELLO NODO 5
                    nodo = trImco.Nodes.Item(strChiavePentanonno).Nodes.Item(strChiaveQuadrinonno).Nodes.Item(strChiaveTrisnonno).Nodes.Item(strChiaveBisnonno).Nodes.Item(strChiaveNonno).Nodes.Item(strChiavePadre).Nodes.Item(strChiave)
            End Select

            If bModDescr Then nodo.Text = strDescr
            ' The closed and open image keys are changed together, which keeps the leaf test in
            ' NodeMouseClick consistent for both states.
            If bModTiponodo Then
                nodo.ImageKey = strTiponodo
                nodo.SelectedImageKey = strTiponodoAperto
            End If
            ' Clearing the children leaves the node itself in place, with its text and images.
            If bDelFigli Then nodo.Nodes.Clear()

        Catch excp As Exception
            Dim strRet As String = GestError(excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the new node completely before attaching it. Only the parent lookup depends on the
    ''' level.
    ''' </summary>
    Public Overridable Sub CreaNodo(ByVal strChiave As String, _
                        ByVal strChiaveP As String, _
                        ByVal strDescr As String, _
                        ByVal strTiponodo As String, _
                        ByVal strTiponodoaperto As String, _
                        ByVal nLivelloNodo As Integer, _
                        ByVal strChiavePadre As String, _
                        ByVal strChiaveNonno As String, _
                        ByVal strChiaveBisnonno As String, _
                        ByVal strChiaveTrisnonno As String, _
                        ByVal strChiaveQuadrinonno As String, _
                        ByVal strChiavePentanonno As String)
        Dim nodo, padre As TreeNode

        Try
            nodo = New TreeNode
            nodo.Name = strChiave
            nodo.Text = strDescr
            nodo.ImageKey = strTiponodo
            nodo.SelectedImageKey = strTiponodoaperto

            ' At level 0 the parent is always the top-level "Root" node and strChiaveP is ignored.
            ' At level n the parent is strChiaveP reached through n ancestor keys. For example,
            ' level 1 walks Padre and then strChiaveP.
            Select Case nLivelloNodo
                Case 0  'LIVELLO NODO 0
                    padre = trImco.Nodes.Item("Root")
                Case 1  'LIVELLO NODO 1
                    padre = trImco.Nodes.Item(strChiavePadre).Nodes.Item(strChiaveP)
                Case 2  'LIVELLO NODO 2
                    padre = trImco.Nodes.Item(strChiaveNonno).Nodes.Item(strChiavePadre).Nodes.Item(strChiaveP)
                Case 3  'LIVELLO NODO 3
                    padre = trImco.Nodes.Item(strChiaveBisnonno).Nodes.Item(strChiaveNonno).Nodes.Item(strChiavePadre).Nodes.Item(strChiaveP)
                Case 4  'LIVELLO NODO 4
                    padre = trImco.Nodes.Item(strChiaveTrisnonno).Nodes.Item(strChiaveBisnonno).Nodes.Item(strChiaveNonno).Nodes.Item(strChiavePadre).Nodes.Item(strChiaveP)
                Case 5  'LIVELLO NODO 5
                    padre = trImco.Nodes.Item(strChiaveQuadrinonno).Nodes.Item(strChiaveTrisnonno).Nodes.Item(strChiaveBisnonno).Nodes.Item(strChiaveNonno).Nodes.Item(strChiavePadre).Nodes.Item(strChiaveP)
            End Select

            ' Throws if the lookup yielded Nothing, and GestError then reports it; no node is
            ' added.
            padre.Nodes.Add(nodo)

        Catch excp As Exception
            Dim strRet As String = GestError(excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub CancellaNodo(ByVal strChiave As String, _
                            ByVal nLivelloNodo As Integer, _
                            ByVal strChiavePadre As String, _
                            ByVal strChiaveNonno As String, _
                            ByVal strChiaveBisnonno As String, _
                            ByVal strChiaveTrisnonno As String, _
                            ByVal strChiaveQuadrinonno As String, _
                            ByVal strChiavePentanonno As String)
        Dim nodo As TreeNode

        Try
            ' Uses the same key path as ModificaNodo, so both methods expect the same argument
            ' layout.
            Select Case nLivelloNodo
                Case 0  'LIVELLO NODO 0
                    nodo = trImco.Nodes.Item(strChiavePadre).Nodes.Item(strChiave)
                Case 1  'LIVELLO NODO 1
                    nodo = trImco.Nodes.Item(strChiaveNonno).Nodes.Item(strChiavePadre).Nodes.Item(strChiave)
                Case 2  'LIVELLO NODO 2
                    nodo = trImco.Nodes.Item(strChiaveBisnonno).Nodes.Item(strChiaveNonno).Nodes.Item(strChiavePadre).Nodes.Item(strChiave)
                Case 3  'LIVELLO NODO 3
                    nodo = trImco.Nodes.Item(strChiaveTrisnonno).Nodes.Item(strChiaveBisnonno).Nodes.Item(strChiaveNonno).Nodes.Item(strChiavePadre).Nodes.Item(strChiave)
                Case 4  'LIVELLO NODO 4
                    nodo = trImco.Nodes.Item(strChiaveQuadrinonno).Nodes.Item(strChiaveTrisnonno).Nodes.Item(strChiaveBisnonno).Nodes.Item(strChiaveNonno).Nodes.Item(strChiavePadre).Nodes.Item(strChiave)
                Case 5  'LIVELLO NODO 5
                    nodo = trImco.Nodes.Item(strChiavePentanonno).Nodes.Item(strChiaveQuadrinonno).Nodes.Item(strChiaveTrisnonno).Nodes.Item(strChiaveBisnonno).Nodes.Item(strChiaveNonno).Nodes.Item(strChiavePadre).Nodes.Item(strChiave)
            End Select
            ' Remove detaches the node together with all of its descendants.
            nodo.Remove()

        Catch excp As Exception
            Dim strRet As String = GestError(excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvImco_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvImco.NTSFocusedRowChanged
        Try
            ' A row with a nonzero ca_casid always gets ca_summary disabled. For example, ca_casid
            ' "0" with ca_livello "3" reaches GctlSetVisEnab, while ca_casid "0" with ca_livello
            ' "5" falls to the last branch.
            If NTSCInt(NTSCStr(grvImco.GetFocusedRowCellValue(ca_casid)).Trim) <> 0 Then
                ca_summary.Enabled = False
            ElseIf NTSCStr(grvImco.GetFocusedRowCellValue(ca_livello)) <> "5" Then
                GctlSetVisEnab(ca_summary, False)
            Else
                ca_summary.Enabled = False
            End If
        Catch excp As Exception
            Dim strRet As String = GestError(excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvImco_SOLNONEXBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvImco.NTSBeforeRowUpdate
        ' Starts False; the alignment and tree work below runs only if it is True after
        ' oCleImco.Salva.
        Dim bAllineaConfAttuale As Boolean
        Dim bUpdateTreeview As Boolean = False
        Dim strChiaveCase As String = ""
        Dim strChiaveP As String = ""
        Dim strChiaveRoot As String = ""
        Dim strLivello1 As String = ""
        Dim strLivello2 As String = ""
        Dim strLivello3 As String = ""
        Dim nContaAlli As Integer = 0
        Dim oFrmCpAlli As FRMCPALLI = Nothing
        Dim bOpenAlliAltriConf As Boolean = False
        Dim strChiaveComposta, strChiaveCaseCorr, strDescrCompleta, strTipoNodoAperto, strTipoNodoChiuso, strLogAllineamento As String
        strLogAllineamento = ""

        Try
            ' A failed save vetoes the grid's row update but does not skip the steps below.
            If oCleImco.Salva(bAllineaConfAttuale) = False Then e.Allow = False

            If bAllineaConfAttuale Then
                'GESTIONE ALLINEAMENTI
                If oCleImco.bNuovaCasella Then
                    'INSERIMENTO DI UNA NUOVA CASELLA

                    strChiaveComposta = oCleImco.RicostruisciChiave(oCleImco.lLiv1, oCleImco.lLiv2, oCleImco.lLiv3, oCleImco.lLiv4, oCleImco.lLiv5, oCleImco.lLiv6, oCleImco.lIdCase)
                    ' Two keys are built. strChiaveComposta from the lLiv values and lIdCase
                    ' becomes the new node's Name, and strChiaveCaseCorr from the lUid values and
                    ' lCasid names the parent passed to CreaNodo as strChiaveP.
                    strChiaveCaseCorr = oCleImco.RicostruisciChiave(oCleImco.lUid0, oCleImco.lUid1, oCleImco.lUid2, oCleImco.lUid3, oCleImco.lUid4, oCleImco.lUid5, oCleImco.lCasid)

                    'CASCHIAVE dei nodi antenati
                    oCleImco.TrovaChiaveAntenati(NTSCInt(oCleImco.strLivello), oCleImco.lUid0, oCleImco.lUid1, oCleImco.lUid2, oCleImco.lUid3, oCleImco.lUid4, oCleImco.lUid5, strChiaveCaseCorr, strChiaveCase, strChiaveP, strChiaveRoot, strLivello1, strLivello2, strLivello3)

                    'creazione nodo
                    strDescrCompleta = NTSCStr(IIf(NTSCStr(oCleImco.strCodCas) = "", "- " + oCleImco.strDesCase, oCleImco.strCodCas + " - " + oCleImco.strDesCase))
                    ' Only cells flagged bInsieme become branches; the rest get "Foglia", so
                    ' NodeMouseClick will hide the grid for them.
                    strTipoNodoChiuso = NTSCStr(IIf(oCleImco.bInsieme, "Ramo Chiuso", "Foglia"))
                    strTipoNodoAperto = NTSCStr(IIf(oCleImco.bInsieme, "Ramo Aperto", "Foglia"))
                    ' Arguments fill the ancestor slots by position: strChiaveCase goes to
                    ' strChiavePadre, strChiaveP to strChiaveNonno, strChiaveRoot to
                    ' strChiaveBisnonno, and so on.
                    CreaNodo(strChiaveComposta, strChiaveCaseCorr, strDescrCompleta, strTipoNodoChiuso, strTipoNodoAperto, NTSCInt(oCleImco.strLiv), strChiaveCase, strChiaveP, strChiaveRoot, strLivello1, strLivello2, strLivello3)

                    If oCleImco.bAbilitaGestioneAllineamenti Then
                        ' Operation code 1 is the insert case, matched by nAlliOperaz = 1 below;
                        ' the modify branch uses 2. nContaAlli comes back as the count that
                        ' decides whether the dialog opens.
                        If oCleImco.Allinea(nContaAlli, 1, oCleImco.strCodCas, _
                                            oCleImco.strCodCasCorrFiglio, _
                                            oCleImco.strDesCase, _
                                            NTSCStr(IIf(oCleImco.bInsieme, "S", "N")), _
                                            oCleImco.strLiv, _
                                            oCleImco.strOldValue_ca_codcas, _
                                            oCleImco.strOldValue_ca_codcascorr) = False Then Exit Sub

                        'GESTIONE ALLINEAMENTI AI CONFIGURATORI APERTI
                        If nContaAlli > 1 Then
                            ' These values are read by FRMCPALLI through InitEntity, so they must
                            ' be set before InitEntity is called.
                            oCleImco.nAlliOperaz = 1
                            oCleImco.strAlliTesto = "INDICARE DOVE INSERIRE LA CASELLA:   " + oCleImco.strCodCas + " - " + oCleImco.strDesCase
                            oFrmCpAlli = CType(NTSNewFormModal("FRMCPALLI"), FRMCPALLI)
                            oFrmCpAlli.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
                            oFrmCpAlli.InitEntity(oCleImco)
                            oFrmCpAlli.ShowDialog()

                            ' Continues only if the dialog left at least one dsAlli2 CASELLX row
                            ' with ca_default = 'S'; closing it with none marked skips the
                            ' alignment.
                            If oCleImco.dsAlli2.Tables("CASELLX").Select("ca_default = 'S'").Length > 0 Then
                                ' An Exit Sub here still disposes the dialog in Finally, but skips
                                ' the grid recolouring at the end.
                                If oCleImco.AllineaConfAttuale(False, bUpdateTreeview, bOpenAlliAltriConf, strLogAllineamento) = False Then Exit Sub
                                If FileAggiorna(True, False) = False Then
                                    oApp.MsgBoxInfo(oApp.Tr(Me, 129979803629989947, "Gli allineamenti richiesti non sono stati effettuati."))
                                    Exit Sub
                                End If
                                ' The tree is rebuilt from the selected node only when
                                ' AllineaConfAttuale reports that the tree changed.
                                If bUpdateTreeview Then RefreshTreeview(oCleImco.SelNode.Name)

                                ' The log is opened before AllineaAltriConf so the text it gathers
                                ' in strLogAllineamento can be written and closed right after.
                                oCleImco.LogStart("Bscpalli", "--------------------------------------------------------------------" & vbCrLf & "Gestione Allineamenti tra Configuratori di Prodotto" & vbCrLf & "--------------------------------------------------------------------")
                                If oCleImco.AllineaAltriConf(False, bOpenAlliAltriConf, strLogAllineamento) = False Then
                                End If
                                If strLogAllineamento <> "" Then
                                    oCleImco.LogWrite(strLogAllineamento, False)
                                End If
                                oCleImco.LogStop()
                                If bOpenAlliAltriConf Then
                                    ' Shows the log file in Notepad when the alignment asks for
                                    ' it.
                                    NTSProcessStart("notepad", oCleImco.LogFileName)
                                End If
                            End If
                        End If

                    End If

                End If

                'GESTIONE NODO
                'Non entro qui in caso di una nuova casella appena inserita
                If (oCleImco.bNuovaCasella = False) And (oCleImco.bChanged_ca_codcas Or oCleImco.bChanged_ca_descase) Then
                    strChiaveComposta = oCleImco.RicostruisciChiave(oCleImco.lLiv1, oCleImco.lLiv2, oCleImco.lLiv3, oCleImco.lLiv4, oCleImco.lLiv5, oCleImco.lLiv6, oCleImco.lIdCase)

                    'CASCHIAVE dei nodi antenati
                    oCleImco.TrovaChiaveAntenati(NTSCInt(oCleImco.strLiv), oCleImco.lLiv1, oCleImco.lLiv2, oCleImco.lLiv3, oCleImco.lLiv4, oCleImco.lLiv5, oCleImco.lLiv6, strChiaveComposta, strChiaveCase, strChiaveP, strChiaveRoot, strLivello1, strLivello2, strLivello3)

                    'modifica nodo
                    strDescrCompleta = NTSCStr(IIf(NTSCStr(oCleImco.strCodCas) = "", "- " + oCleImco.strDesCase, oCleImco.strCodCas + " - " + oCleImco.strDesCase))
                    ' Only the text changes. Image keys and children are kept, so branch or leaf
                    ' status is not changed here.
                    ModificaNodo(strChiaveComposta, True, strDescrCompleta, False, "", "", False, NTSCInt(oCleImco.strLiv), strChiaveCase, strChiaveP, strChiaveRoot, strLivello1, strLivello2, strLivello3)
                End If

                'GESTIONE ALLINEAMENTI
                'Caso di modifica di una casella esistente, non una nuova casella appena inserita
                If oCleImco.bNuovaCasella = False Then
                    If oCleImco.bAbilitaGestioneAllineamenti Then
                        If oCleImco.Allinea(nContaAlli, 2, oCleImco.strCodCas, _
                                            oCleImco.strCodCasCorrFiglio, _
                                            oCleImco.strDesCase, _
                                            NTSCStr(IIf(oCleImco.bInsieme, "S", "N")), _
                                            oCleImco.strLiv, _
                                            oCleImco.strOldValue_ca_codcas, _
                                            oCleImco.strOldValue_ca_codcascorr) = False Then Exit Sub

                        'GESTIONE ALLINEAMENTI AI CONFIGURATORI APERTI
                        If nContaAlli > 1 Then
                            ' The same flow as the insert case with operation 2. The dialog text
                            ' asks which cells to update, not where to insert.
                            oCleImco.nAlliOperaz = 2
                            oCleImco.strAlliTesto = "INDICARE LE CASELLE DA AGGIORNARE:"
                            oFrmCpAlli = CType(NTSNewFormModal("FRMCPALLI"), FRMCPALLI)
                            oFrmCpAlli.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
                            oFrmCpAlli.InitEntity(oCleImco)
                            oFrmCpAlli.ShowDialog()

                            If oCleImco.dsAlli2.Tables("CASELLX").Select("ca_default = 'S'").Length > 0 Then
                                If oCleImco.AllineaConfAttuale(False, bUpdateTreeview, bOpenAlliAltriConf, strLogAllineamento) = False Then Exit Sub
                                If FileAggiorna(True, False) = False Then
                                    oApp.MsgBoxInfo(oApp.Tr(Me, 129979803667061213, "Gli allineamenti richiesti non sono stati effettuati."))
                                    Exit Sub
                                End If
                                If bUpdateTreeview Then RefreshTreeview(oCleImco.SelNode.Name)

                                oCleImco.LogStart("Bscpalli", "--------------------------------------------------------------------" & vbCrLf & "Gestione Allineamenti tra Configuratori di Prodotto" & vbCrLf & "--------------------------------------------------------------------")
                                If oCleImco.AllineaAltriConf(False, bOpenAlliAltriConf, strLogAllineamento) = False Then
                                End If
                                If strLogAllineamento <> "" Then
                                    oCleImco.LogWrite(strLogAllineamento, False)
                                End If
                                oCleImco.LogStop()
                                If bOpenAlliAltriConf Then
                                    NTSProcessStart("notepad", oCleImco.LogFileName)
                                End If
                            End If
                        End If
                    End If
                End If

            End If

            ' Recolours the focused row after the update so its colour matches the saved values.
            AssegnaColoriGriglia(grvImco.NTSGetCurrentDataRow)

        Catch excp As Exception
            Dim strRet As String = GestError(excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Disposes the dialog on every path, including the Exit Sub branches and exceptions.
            If oFrmCpAlli Is Nothing = False Then oFrmCpAlli.Dispose()
            oFrmCpAlli = Nothing
        End Try
    End Sub

    Public Overridable Function MyDeleteRigaCorrente(ByVal nCasid As Integer, Optional ByRef dtrRigaCancellata As DataRow = Nothing) As Boolean
        Dim rstRows As DataRow()
        Dim dtb As New DataTable

        Try
            ' Only the first row matching ca_casid is used. With no match, rstRows(0) throws and
            ' the function shows the error and returns False.
            rstRows = dsImco.Tables("CASELLX").Select("ca_casid = " & nCasid)
            ' The values are copied into a cloned table before Delete, so the caller gets a
            ' readable row. A row that is only marked deleted can no longer be read through its
            ' current values.
            dtb = rstRows(0).Table.Clone
            dtb.Rows.Add(dtb.NewRow)
            dtb.Rows(0).ItemArray = rstRows(0).ItemArray
            dtrRigaCancellata = dtb.Rows(0)
            ' Marks the copy Unchanged so it does not look like a pending insert in its own table.
            dtrRigaCancellata.AcceptChanges()
            ' The original is only marked deleted in dsImco; it is removed from storage when
            ' changes are accepted or saved.
            rstRows(0).Delete()

            Return True

        Catch excp As Exception
            ' This method reports through a message box instead of GestError, and returns False so
            ' the caller can stop.
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222122031250, "Errore in SOLNONEXDeleteRigaCorrente: |" & excp.Message & "|"))
            Return False
        End Try

    End Function

    Public Overridable Sub grvImco_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grvImco.CustomDrawCell
        Try
        Catch excp As Exception
            Dim strRet As String = GestError(excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdDati_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDati.Click
        Try
            ' Errors raised by DatiConfiguratore are reported through GestError, like the other
            ' handlers.
            DatiConfiguratore()
        Catch excp As Exception
            Dim strRet As String = GestError(excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
