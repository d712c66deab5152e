' Drives a form that browses a tree of folders, at most three levels below a root named BUSINESS,
' and edits the property rows of the selected folder in a grid. Apri fills the three code boxes
' from the current user and company, builds the root node and loads it. Each later folder
' selection goes through FileApri, which reads the folder record, sets the three dependency
' checkboxes from it and then calls AggiornaGriglia to bind the folder's REGPROP rows. Node keys
' are the parent key plus a pipe and the lowercase folder name, and NuovaCartella and
' BeforeRinominaCartella rely on that shape to limit depth and refuse duplicates. Stato switches
' the toolbar between folder commands and row commands, and Salva is where grid edits are
' confirmed, stored or rolled back.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class FRM__GREG
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Holds the REGPROP table that oCleGreg.Apri fills for the open folder; AggiornaGriglia
    ''' rebinds it on every folder load.
    ''' </summary>
    Public dsGreg As DataSet
    ''' <summary>
    ''' Entity object that reads, saves and restores the folder data; the form passes it the filter
    ''' codes and the defaults for new rows.
    ''' </summary>
    Public oCleGreg As CLE__GREG
    ''' <summary>
    ''' Sits between the REGPROP table and grProp; its Position and Filter are handed to
    ''' oCleGreg.Ripristina when changes are discarded.
    ''' </summary>
    Public dcGreg As BindingSource

    ''' <summary>
    ''' Node the form treats as the current folder; when its text is blank it is a new folder that
    ''' was never named, and the next node click removes it.
    ''' </summary>
    Public nodReg As TreeNode
    ''' <summary>
    ''' Raised while FileApri and NuovaCartella set the dependency checkboxes from code, and lowered
    ''' right after.
    ''' </summary>
    Public bLoadTree As Boolean
    ''' <summary>
    ''' Set to -1 by Apri.
    ''' </summary>
    Public nTotRiga As Integer

    Public WithEvents tlbNuovo As NTSBarButtonItem
    Public WithEvents tlbCancella As NTSBarButtonItem
    Public WithEvents tlbRecordNuovo As NTSBarButtonItem
    Public WithEvents tlbRecordSalva As NTSBarButtonItem
    Public WithEvents tlbRecordRipristina As NTSBarButtonItem
    Public WithEvents tlbRecordCancella As NTSBarButtonItem
    Public WithEvents tlbCopiaRighe As NTSBarButtonItem
    Public WithEvents tlbIncollaRighe As NTSBarButtonItem
    Public WithEvents tlbEliminaRighe As NTSBarButtonItem
    Public WithEvents trGreg As NTSTreeView
    Public WithEvents grProp As NTSGrid
    Public WithEvents grvProp As NTSGridView
    Public WithEvents rp_liv1 As NTSGridColumn
    Public WithEvents rp_liv2 As NTSGridColumn
    Public WithEvents rp_liv3 As NTSGridColumn
    Public WithEvents lbPath As NTSLabel
    ''' <summary>
    ''' The three code boxes and the three checkboxes form parallel slots 0, 1 and 2 (user, company,
    ''' document type, as Apri fills them). CheckEdcode, GetEdcode, SetckDip and SetckDipEnab reach
    ''' them by index.
    ''' </summary>
    Public WithEvents edCode2 As NTSTextBoxStr
    Public WithEvents edCode1 As NTSTextBoxStr
    Public WithEvents edCode0 As NTSTextBoxStr
    Public WithEvents ckDip2 As NTSCheckBox
    Public WithEvents ckDip1 As NTSCheckBox
    Public WithEvents ckDip0 As NTSCheckBox
    ''' <summary>
    ''' Selection flag column that AggiornaGriglia adds to REGPROP at runtime, with the value N.
    ''' </summary>
    Public WithEvents xx_seleziona As NTSGridColumn
    Private components As System.ComponentModel.IContainer
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Public WithEvents SolnonexBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents cmdFiltri As SytaVan.NTSButton
    Public WithEvents fmFiltri As SytaVan.NTSGroupBox
    Public WithEvents lbAzienda As SytaVan.NTSLabel
    Public WithEvents lbDip As SytaVan.NTSLabel
    Public WithEvents lbDoc As SytaVan.NTSLabel
    Public WithEvents lbUtente As SytaVan.NTSLabel
    Public WithEvents pnFill As SytaVan.NTSPanel
    Public WithEvents pnFiltriLeft As SytaVan.NTSPanel
    Public WithEvents pnGreg As SytaVan.NTSPanel
    Public WithEvents pnLeft As SytaVan.NTSPanel
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents rp_valprop As SytaVan.NTSGridColumn
    Public WithEvents tlbControlloIntegrità As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCopiaCartella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsportaRamo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbImportaRamo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbIncollaCartella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbModificaRbs As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPropPrinter As SytaVan.NTSBarMenuItem
    Public WithEvents tlbRinominaCartella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSelezionaCartella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem

    ''' <summary>
    ''' Applies the report settings through oMenu, then shows the selected printer's properties
    ''' under a translated heading and a note on how printer names must be written under Terminal
    ''' Server.
    ''' </summary>
    Public Overridable Sub tlbPropPrinter_ItemClick(sender As System.Object, e As ItemClickEventArgs) Handles tlbPropPrinter.ItemClick
        oMenu.ReportImposta(Me)
        oApp.MsgBoxInfo(oApp.Tr(Me, 128450411360592000, "Proprietà della stampante selezionata:") + ControlChars.CrLf + _
            "ATTENZIONE: per le installazioni TERMINAL SERVER, " + ControlChars.CrLf + _
            "il nome della stampante va riportato senza l'indicazione ""(Rendirizzamento ...)""" + ControlChars.CrLf + _
            "------------------------------------" + ControlChars.CrLf & oMenu.ShowPrinterProperties)
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(sender As System.Object, e As ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Simulates the F1 key, so this button opens whatever F1 opens for the focused control.
        SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(sender As System.Object, e As ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            ' As in every handler here, the exception goes to CLN__STD.GestError with the form,
            ' the application's error info and the log file, and the handler then returns
            ' normally.
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Before the grid commits a row, Salva runs. If it refuses (cancel, failed check, failed store
    ''' or a logged exception), e.Allow is cleared and the grid keeps the row.
    ''' </summary>
    Public Overridable Sub grvProp_NTSBeforeRowUpdate(sender As Object, e As RowAllowEventArgs) Handles grvProp.NTSBeforeRowUpdate
        Try
            If Not Salva() Then
                e.Allow = False
            End If
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvProp_GotFocus(sender As System.Object, e As System.EventArgs) Handles grvProp.GotFocus
        Try
            ' Entering the grid switches the toolbar to row commands.
            Stato(1)
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the grid brings up the same save step as changing row; the result is not checked
    ''' here.
    ''' </summary>
    Public Overridable Sub grProp_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grProp.Leave
        Try
            '****************************************************
            ' Modifica del DataView se sono state cambiate
            ' delle dipendenze
            '****************************************************
            Salva()
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reacts only to events this form raised itself. TipoEvento may hold several pipe-separated
    ''' events, and each piece is identified by its first 10 characters. For NUOVARIGA:, oCleGreg
    ''' gets the selected folder path plus the current checkbox and code box values, so the new row
    ''' starts with them.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(sender As Object, ByRef e As NTSEventArgs)
        If Not Me.IsMyThrowRemoteEvent Then Exit Sub
        MyBase.GestisciEventiEntity(sender, e)

        Try
            ' A string shorter than one 10-character tag has nothing to parse. Example:
            ' NUOVARIGA:|X splits into two pieces, and only the first is at least 10 characters
            ' long.
            If e.TipoEvento.Length < 10 Then Exit Sub

            Dim i As Integer = 0

            Dim sLista As String() = (e.TipoEvento.Split(CChar("|")))
            For i = 0 To sLista.Length - 1
                If sLista(i).Length < 10 Then Continue For
                Dim strTipoEvento As String = sLista(i).Substring(0, 10)

                If strTipoEvento = "NUOVARIGA:" Then
                    ' Needs a selected node; with none, SelectedNode is Nothing and the resulting
                    ' exception is logged.
                    oCleGreg.strFullPathNewRow = trGreg.SelectedNode.FullPath
                    oCleGreg.bckDip0NewRow = ckDip0.Checked
                    oCleGreg.bckDip1NewRow = ckDip1.Checked
                    oCleGreg.bckDip2NewRow = ckDip2.Checked

                    oCleGreg.stredCode0NewRow = edCode0.Text
                    oCleGreg.stredCode1NewRow = edCode1.Text
                    oCleGreg.stredCode2NewRow = edCode2.Text


                End If
            Next
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the filter codes from the logged-in user and the current company, with a single space
    ''' as the document type. It then shows them in the code boxes, builds the root node and loads
    ''' it. Returns True on success; after a logged exception the function falls through and returns
    ''' False.
    ''' </summary>
    Public Overridable Function Apri() As Boolean
        Try
            nTotRiga = -1
            oCleGreg.strGregNomOp = oApp.User.Nome
            oCleGreg.strGregCodAz = Me.DittaCorrente
            oCleGreg.strGregTipoDoc = " "

            edCode0.Text = oCleGreg.strGregNomOp
            edCode1.Text = oCleGreg.strGregCodAz
            edCode2.Text = oCleGreg.strGregTipoDoc

            Me.lbPath.Text = "BUSINESS"
            ' ********************************
            ' Imposto la radice del TreeView
            ' ********************************
            Dim nodBUSINESS As Integer = trGreg.Nodes.Add(New TreeNode)
            ' The root key is the lowercase business; BeforeRinominaCartella refuses to rename a
            ' node with this name, and child keys are built by appending to it.
            nodReg = trGreg.Nodes(nodBUSINESS)
            trGreg.Nodes(nodBUSINESS).Text = "BUSINESS"
            trGreg.Nodes(nodBUSINESS).Name = "business"

            ' CreaRoot is called before FileApri reads the root folder.
            oCleGreg.CreaRoot()
            ' Start with folder commands enabled and row commands disabled.
            Stato(0)

            FileApri(nodReg)

            Return True
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Asks the grid to resolve the current row and acts on the answer. Cancel returns False, and
    ''' every other answer returns True unless a step under Yes fails. A logged exception makes the
    ''' function return False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            ValidaLastControl()

            Select Case grvProp.NTSSalvaRigaCorrente(dcGreg, oCleGreg.RecordIsChanged, False)
                Case Windows.Forms.DialogResult.Cancel
                    Return False

                ' Yes runs GctlControllaOutNotEqual, then SalvaDipendenze, then oCleGreg.Salva; a
                ' False from the check or from the store stops here with False.
                Case Windows.Forms.DialogResult.Yes

                    If Not GctlControllaOutNotEqual() Then
                        Return False
                    End If

                    SalvaDipendenze()

                    If Not oCleGreg.Salva(False) Then Return False

                ' No rolls the rows back through the entity, at the binding's current position and
                ' under its current filter.
                Case Windows.Forms.DialogResult.No
                    oCleGreg.Ripristina(dcGreg.Position, dcGreg.Filter)

                ' Abort falls through to return True without saving or restoring.
                Case Windows.Forms.DialogResult.Abort

            End Select
            Return True

        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function


    ''' <summary>
    ''' Mode 0 (folder view) enables new and delete folder and disables every record and
    ''' row-clipboard command. Mode 1 (inside the grid) is the exact inverse. Any other value
    ''' changes nothing.
    ''' </summary>
    Public Overridable Sub Stato(ByVal i As Integer)
        Try
            Select Case i
                Case 0
                    tlbNuovo.Enabled = True
                    tlbCancella.Enabled = True

                    tlbRecordNuovo.Enabled = False
                    tlbRecordCancella.Enabled = False
                    tlbRecordRipristina.Enabled = False
                    tlbRecordSalva.Enabled = False

                    tlbCopiaRighe.Enabled = False
                    tlbIncollaRighe.Enabled = False
                    tlbEliminaRighe.Enabled = False

                Case 1
                    tlbNuovo.Enabled = False
                    tlbCancella.Enabled = False

                    tlbRecordNuovo.Enabled = True
                    tlbRecordCancella.Enabled = True
                    tlbRecordRipristina.Enabled = True
                    tlbRecordSalva.Enabled = True

                    tlbCopiaRighe.Enabled = True
                    tlbIncollaRighe.Enabled = True
                    tlbEliminaRighe.Enabled = True

            End Select
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a folder. The node's full path is split into three level names and the folder record
    ''' is read into a local DataSet. If the record exists, the checkboxes and dependency values are
    ''' derived from it, then the grid is refreshed and the path label updated. A folder with no
    ''' REGDIR row leaves the grid and the label as they were.
    ''' </summary>
    Public Overridable Sub FileApri(ByVal TempNodo As TreeNode)
        Dim i As Integer
        Dim sPath As String
        Dim prop As String = ""
        ' One slot per level below the root; EstraiDaPath fills them from the path.
        Dim sFoglie() As String = New String(2) {}
        ' Dependency value per slot, passed to AggiornaGriglia. It is empty when the code box
        ' holds the wildcard *, the code box text when the folder depends on that slot, and a
        ' single space when it does not.
        Dim sDip() As String = New String(2) {}
        Dim oDsGreg As DataSet = New DataSet

        Try
            '****************************************************
            ' Prelevo il path e lo splitto, lo inserisco poi in
            ' sFoglie
            '****************************************************
            sPath = TempNodo.FullPath
            oCleGreg.EstraiDaPath(sPath, sFoglie)
            '****************************************************

            '****************************************************
            ' Apro il DataSet Registry
            '****************************************************
            oCleGreg.FileApri(sFoglie, oDsGreg)
            '****************************************************

            If oDsGreg.Tables("REGDIR").Rows.Count = 0 Then Exit Sub

            '****************************************************
            ' Gestisco i checkbox delle dipendenze
            '****************************************************
            bLoadTree = True
            ' The loop index 3 to 5 picks the REGDIR column, and i - 3 maps it to slot 0 to 2.
            ' Example: i = 4 reads rd_dipaz, sets ckDip1 and uses edCode1. A column value of S
            ' means dependent.
            For i = 3 To 5
                Select Case i
                    Case 3
                        prop = "rd_diput"
                    Case 4
                        prop = "rd_dipaz"
                    Case 5
                        prop = "rd_diptdoc"
                End Select
                ' With the wildcard, the checkbox still shows the stored flag, but the slot passes
                ' an empty value.
                If CheckEdcode(i - 3, "*") Then
                    sDip(i - 3) = ""
                    If NTSCStr(oDsGreg.Tables("REGDIR").Rows(0).Item(prop)) = "S" Then
                        SetckDip(i - 3, True)
                    Else
                        SetckDip(i - 3, False)
                    End If
                Else
                    ' Example: edCode1 = 01 with rd_dipaz = S gives sDip(1) = 01; with rd_dipaz =
                    ' N it gives a single space.
                    If NTSCStr(oDsGreg.Tables("REGDIR").Rows(0).Item(prop)) = "S" Then
                        SetckDip(i - 3, True)
                        sDip(i - 3) = GetEdcode(i - 3)
                    Else
                        SetckDip(i - 3, False)
                        sDip(i - 3) = " "
                    End If
                End If
            Next i
            bLoadTree = False
            '****************************************************

            '****************************************************
            ' Richiamo la procedura per l'aggiornamento della
            ' griglia
            '****************************************************
            AggiornaGriglia(sFoglie, sDip)
            '****************************************************

            Me.lbPath.Text = TempNodo.FullPath
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' True when code box i equals strConfronto exactly (case-sensitive). An index outside 0 to 2
    ''' matches no case and returns False, as does a logged exception.
    ''' </summary>
    Public Overridable Function CheckEdcode(ByVal i As Integer, ByVal strConfronto As String) As Boolean

        Try
            Select Case i
                Case 0
                    If edCode0.Text = strConfronto Then
                        Return True
                    Else
                        Return False
                    End If
                Case 1
                    If edCode1.Text = strConfronto Then
                        Return True
                    Else
                        Return False
                    End If
                Case 2
                    If edCode2.Text = strConfronto Then
                        Return True
                    Else
                        Return False
                    End If
            End Select
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Returns the text of code box i, or an empty string for an index outside 0 to 2.
    ''' </summary>
    Public Overridable Function GetEdcode(ByVal i As Integer) As String

        Dim strVal As String = ""

        Try
            Select Case i
                Case 0
                    strVal = edCode0.Text
                Case 1
                    strVal = edCode1.Text
                Case 2
                    strVal = edCode2.Text
            End Select
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        Return strVal
    End Function

    ''' <summary>
    ''' Writes code box i; indexes outside 0 to 2 are ignored.
    ''' </summary>
    Public Overridable Sub SetEdcode(ByVal i As Integer, ByVal strVal As String)

        Try
            Select Case i
                Case 0
                    edCode0.Text = strVal
                Case 1
                    edCode1.Text = strVal
                Case 2
                    edCode2.Text = strVal
            End Select
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Sets checkbox i from code; indexes outside 0 to 2 are ignored. Callers such as FileApri
    ''' raise bLoadTree around these calls.
    ''' </summary>
    Public Overridable Function SetckDip(ByVal i As Integer, ByVal bChecked As Boolean) As Boolean
        Try
            Select Case i
                Case 0
                    ckDip0.Checked = bChecked
                Case 1
                    ckDip1.Checked = bChecked
                Case 2
                    ckDip2.Checked = bChecked
            End Select
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Enables or disables checkbox i; indexes outside 0 to 2 are ignored.
    ''' </summary>
    Public Overridable Function SetckDipEnab(ByVal i As Integer, ByVal bChecked As Boolean) As Boolean
        Try
            Select Case i
                Case 0
                    ckDip0.Enabled = bChecked
                Case 1
                    ckDip1.Enabled = bChecked
                Case 2
                    ckDip2.Enabled = bChecked
            End Select
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function


    ''' <summary>
    ''' Reloads the grid for a folder, and closes the form if oCleGreg.Apri reports failure.
    ''' Otherwise the REGPROP table is bound through dcGreg, gains the selection column, and the
    ''' three level columns are hidden.
    ''' </summary>
    Public Overridable Sub AggiornaGriglia(ByVal strFoglie() As String, ByVal strDip() As String)

        Dim i As Integer

        Try
            If Not oCleGreg.Apri(Me.DittaCorrente, strFoglie, strDip, dsGreg) Then
                Me.Close()
                Exit Sub
            End If

            dcGreg.DataSource = dsGreg.Tables("REGPROP")
            grProp.DataSource = dcGreg

            ' The column is added after binding, so it exists only in memory. DefaultValue N
            ' covers rows added later, and the loop below covers the rows already read.
            dsGreg.Tables("REGPROP").Columns.Add(New DataColumn("xx_seleziona", GetType(String)))
            dsGreg.Tables("REGPROP").Columns.Item("xx_seleziona").DefaultValue = "N"

            For i = 0 To dsGreg.Tables("REGPROP").Rows.Count - 1
                dsGreg.Tables("REGPROP").Rows(i).Item("xx_seleziona") = "N"
            Next
            ' The flag set on the rows read is no change of theirs (leaving the folder asked to save them).
            dsGreg.Tables("REGPROP").AcceptChanges()

            grvProp.Columns("rp_liv1").Visible = False
            grvProp.Columns("rp_liv2").Visible = False
            grvProp.Columns("rp_liv3").Visible = False

            ' Restores the normal cursor after the load.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    ''' <summary>
    ''' First drops an unnamed new folder (blank nodReg text) and makes the clicked node current.
    ''' Then it loads the clicked folder and either expands its branch through ApriRamo or, if it is
    ''' already open, collapses it. ClickNodo has the same body.
    ''' </summary>
    Public Overridable Sub treGreg_NodeClick(ByVal Node As TreeNode)
        Try
            ' Len(Trim(...)) = 0 also treats text made only of spaces as blank.
            If Len(Trim(nodReg.Text)) = 0 Then
                trGreg.Nodes.Remove(nodReg)
                nodReg = Node
                tlbNuovo.Enabled = True
                tlbCancella.Enabled = True
            End If
            If Not Node.IsExpanded Then
                FileApri(Node)
                ApriRamo(Node)
            Else
                FileApri(Node)
                Node.Collapse()
            End If
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as treGreg_NodeClick for a node passed in by the caller; a change to one belongs
    ''' in the other too.
    ''' </summary>
    Public Overridable Sub ClickNodo(ByVal curNode As TreeNode)
        Try
            If Len(Trim(nodReg.Text)) = 0 Then
                trGreg.Nodes.Remove(nodReg)
                nodReg = curNode
                tlbNuovo.Enabled = True
                tlbCancella.Enabled = True
            End If
            If Not curNode.IsExpanded Then
                FileApri(curNode)
                ApriRamo(curNode)
            Else
                FileApri(curNode)
                curNode.Collapse()
            End If
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Adds an unnamed child under the selected node and goes straight to naming it. The folder
    ''' buttons stay disabled until naming succeeds.
    ''' </summary>
    Public Overridable Sub NuovaCartella()

        Dim nodKey As Integer
        Dim i As Integer
        Dim nCont As Integer
        Dim nodWork As TreeNode
        Dim strChiave As String
        Dim strImpostata As String
        Dim curNode As TreeNode

        Try
            tlbNuovo.Enabled = False
            tlbCancella.Enabled = False
            curNode = trGreg.SelectedNode
            strChiave = curNode.Name.ToString()
            nCont = 0
            ' Counts the pipes in the selected key to find its depth: business has 0, business|a
            ' 1, business|a|b 2, business|a|b|c 3. A node at depth 3 cannot take children, which
            ' keeps the tree to three levels under the root.
            For i = 1 To Len(strChiave)
                If Mid(strChiave, i, 1) = "|" Then
                    nCont += 1
                End If
            Next
            If nCont = 3 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128328768144118091, "L'albero non può contenere più di 3 livelli."))
                tlbNuovo.Enabled = True
                tlbCancella.Enabled = True
                Exit Sub
            End If
            strImpostata = ""
            ' The name is still empty, so the child key is the parent key plus a trailing pipe;
            ' under business|a it becomes business|a|.
            strChiave = strChiave & "|" & strImpostata.ToLower()
            nodWork = trGreg.SelectedNode
            nodKey = nodWork.Nodes.Add(New TreeNode)
            nodWork.Nodes(nodKey).Name = strChiave
            nodWork.Nodes(nodKey).Text = strImpostata
            ' The new folder starts with all dependencies unchecked, set while bLoadTree is
            ' raised.
            bLoadTree = True
            ckDip0.Checked = False
            ckDip1.Checked = False
            ckDip2.Checked = False
            bLoadTree = False
            ' Selecting the new node makes it the target of BeforeRinominaCartella, which reads
            ' SelectedNode. Passing True lets it remove the node if no name is typed.
            trGreg.SelectedNode = nodWork.Nodes(nodKey)
            BeforeRinominaCartella(True)

        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Prompts for a name for the selected folder and renames it only if the name is not empty and
    ''' its key is not already in the tree. bNuova marks a node created by NuovaCartella, which is
    ''' deleted when the prompt returns nothing.
    ''' </summary>
    Public Overridable Sub BeforeRinominaCartella(ByVal bNuova As Boolean)

        Dim bTrovato As Boolean

        Dim i As Integer
        Dim J As Integer
        Dim Y As Integer
        Dim curNode As TreeNode
        Dim strcartella As String = ""
        Dim strNewImpostata As String
        Dim strCurImpostata As String
        Dim aNodKey() As String = Nothing
        Dim strChiaveRitorno As String = ""
        Dim nCont As Integer

        Try
            If trGreg.SelectedNode.Name = "business" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128329320279713791, "Non è possibile rinominare la cartella Root"))
                Exit Sub
            End If

            strcartella = oApp.InputBoxNew(oApp.Tr(Me, 128341633671485113, "Digitare il nuovo nome della cartella"), trGreg.SelectedNode.Text)
            nodReg = trGreg.SelectedNode
            strCurImpostata = nodReg.Text
            ' Empty input cancels; the text is set back to the value read above.
            If Len(strcartella) = 0 Then
                nodReg.Text = strCurImpostata
                nodReg = trGreg.SelectedNode
                If bNuova Then
                    trGreg.SelectedNode.Remove()
                End If
                Exit Sub
            End If
            ' The candidate key is the parent key, a pipe and the lowercase name. Example: under
            ' business|vendite, typing Ordini gives business|vendite|ordini, so Ordini and ORDINI
            ' count as the same folder.
            strNewImpostata = nodReg.Parent.Name & "|" & strcartella.ToLower()
            bTrovato = True
            ' Walks the root nodes and three levels of children, which covers every depth
            ' NuovaCartella allows. On the first equal key it jumps to Trovato with bTrovato still
            ' True.
            For i = 0 To trGreg.Nodes.Count - 1
                curNode = trGreg.Nodes(i)
                If curNode.Name = strNewImpostata Then
                    GoTo Trovato
                End If
                For J = 0 To trGreg.Nodes(i).Nodes.Count - 1
                    curNode = trGreg.Nodes(i).Nodes(J)
                    If curNode.Name = strNewImpostata Then
                        GoTo Trovato
                    End If
                    For Y = 0 To trGreg.Nodes(i).Nodes(J).Nodes.Count - 1
                        curNode = trGreg.Nodes(i).Nodes(J).Nodes(Y)
                        If curNode.Name = strNewImpostata Then
                            GoTo Trovato
                        End If
                        For nCont = 0 To trGreg.Nodes(i).Nodes(J).Nodes(Y).Nodes.Count - 1
                            curNode = trGreg.Nodes(i).Nodes(J).Nodes(Y).Nodes(nCont)
                            If curNode.Name = strNewImpostata Then
                                GoTo Trovato
                            End If
                        Next nCont
                    Next Y
                Next J
            Next i
            ' Reached only when no loop jumped out, meaning no node has the candidate key.
            bTrovato = False
Trovato:
            If bTrovato Then
                nodReg.Text = strCurImpostata
                oApp.MsgBoxErr(oApp.Tr(Me, 128329583356585849, "Nome cartella già esistente, operazione annullata."))
                nodReg = trGreg.SelectedNode
                Exit Sub
            End If
            ' Renaming and FileAggiorna run only after the duplicate check. The path label then
            ' follows the renamed node, and the folder commands are enabled again.
            RinominaCartella(strcartella, strCurImpostata)
            FileAggiorna()
            Me.lbPath.Text = trGreg.SelectedNode.FullPath
            tlbNuovo.Enabled = True
            tlbCancella.Enabled = True
        Catch ex As Exception
            Dim Stack As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
