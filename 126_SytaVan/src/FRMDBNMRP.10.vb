' Builds and drives a clickable flow diagram of linked records inside the panel pnNodi.
' DisegnaFlusso_CreaNodi walks the parent/child rows of a DataTable recursively, creating one
' NTSXXNODO per child row, placing it on screen and adding a connector entry to arLinee.
' pnNodi_Paint then turns every arLinee entry into a coloured line. The node click handlers load
' the impegni and ordini grids from the clicked node's stored query, select the matching row and
' highlight the node. The scroll bars, note toggling and Alt+click snapshot act on the same panel
' and nodes.
Partial Public Class FRMDBNMRP
    Inherits FRM__CHIL

#Region " Procedure "
    ''' <summary>
    ''' Returns False as soon as any deeper call fails; after an exception GestError runs and the
    ''' function falls through to the Boolean default, False. lTop and lLeft are passed by
    ''' reference, so moves made inside deeper calls carry over to the siblings placed afterwards.
    ''' </summary>
    Public Overridable Function DisegnaFlusso_CreaNodi(ByRef dtrN As DataRow, ByRef dttSTNMRP As DataTable, ByRef lTop As Integer, ByRef lLeft As Integer, ByVal nLivShift As Integer, ByRef ctlNodoLeft As NTSXXNODO, ByVal nLivello As Integer) As Boolean
        Dim ceNodo As NTSXXNODO = Nothing
        Dim dtrFigli() As DataRow = Nothing
        Dim nFigli = 0
        Try
            ' Children are the rows whose xx_idparent equals this row's xx_id, ordered by tts_liv,
            ' then parent, then id. A leaf row returns an empty array, so the loop is skipped and
            ' recursion stops.
            dtrFigli = dttSTNMRP.Select("xx_idparent = " & dtrN("xx_id").ToString, "tts_liv, xx_idparent, xx_id")
            For nFigli = 0 To dtrFigli.Length - 1

                ceNodo = New NTSXXNODO
                ceNodo.Name = "ceNodo_" & NTSCInt(dtrFigli(nFigli)("xx_id")).ToString
                ' Each node gets a name and parameter key built from its own xx_id, so every row
                ' in the table must have a distinct xx_id.
                ceNodo.NTSSetParam(oMenu, "Nodo_" & NTSCInt(dtrFigli(nFigli)("xx_id")).ToString, Me.Name)
                ceNodo.VisNote = False
                ceNodo.Parent = pnNodi
                ceNodo.strIdNodo = NTSCStr(dtrFigli(nFigli)("xx_idnodo"))
                ceNodo.nNumprogr = NTSCInt(dtrFigli(nFigli)("xx_numprogr"))
                ceNodo.strTipork = NTSCStr(dtrFigli(nFigli)("xx_tipork"))
                ceNodo.strQueryNodo = NTSCStr(dtrFigli(nFigli)("xx_query"))
                ' The image depends on the direction combo and on whether the level is even or
                ' odd.
                ceNodo.Picture = DeterminaPicture(nLivello)
                ceNodo.Note = NTSCStr(dtrFigli(nFigli)("xx_note"))
                ceNodo.nLivello = nLivello
                ceNodo.Caption = NTSCStr(dtrFigli(nFigli)("xx_descr"))
                ceNodo.BorderStyle = BorderStyle.FixedSingle

                ' Clicking the picture loads the grids, double-clicking opens a document, and
                ' clicking either label toggles the notes.
                AddHandler ceNodo.pcImage.Click, AddressOf Nodo_pcImage_Click
                AddHandler ceNodo.pcImage.DoubleClick, AddressOf Nodo_pcImage_DoubleClick
                AddHandler ceNodo.lbTesto.Click, AddressOf Nodo_lbTesto_Click
                AddHandler ceNodo.lbNote.Click, AddressOf Nodo_lbTesto_Click
                ' The first child goes one column to the right of its parent at the same top, and
                ' each later sibling goes one row below. With width 100 and shift 20 and the
                ' parent at left 0, the first child sits at left 120.
                If nFigli = 0 Then
                    lLeft += ceNodo.Width + nLivShift
                Else
                    lTop += ceNodo.Height + nLivShift
                End If
                ceNodo.Top = lTop
                ceNodo.Left = lLeft

                Dim X1, X2, Y1, Y2 As Integer
                ' The connector runs from the middle of the parent's right edge to the middle of
                ' the child's left edge.
                X2 = ctlNodoLeft.Left + ctlNodoLeft.Width
                Y2 = ctlNodoLeft.Top + NTSCInt(ctlNodoLeft.Height / 2)
                X1 = ceNodo.Left
                Y1 = ceNodo.Top + NTSCInt(ceNodo.Height / 2)

                ' The entry is stored as "y;x;y;x;colour" with parent first. pnNodi_Paint reads it
                ' back in the same order, so the two orders must stay in step. The -3 colour code
                ' becomes case 0 (blue) once 3 is added.
                arLinee.Add(Y2.ToString & ";" & X2.ToString & ";" & Y1.ToString & ";" & X1.ToString & ";-3")
                If Not DisegnaFlusso_CreaNodi(dtrFigli(nFigli), dttSTNMRP, lTop, lLeft, nLivShift, ceNodo, nLivello + 1) Then
                    Return False
                End If

            Next nFigli
            Return True

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    ''' <summary>
    ''' Returns 13 or 14, which NTSXXNODO.Picture maps to the "mp" and "sl" images. For "O", levels
    ''' 0, 1, 2 give 13, 14, 13, and "I" reverses this. Any other direction, and any error, gives
    ''' 13.
    ''' </summary>
    Public Overridable Function DeterminaPicture(ByVal nLivello As Integer) As Integer
        Try
            Dim strDirezione = cbDirezione.SelectedValue
            Select Case strDirezione
                Case "O"
                    Select Case nLivello Mod 2
                        Case 0
                            Return 13
                        Case 1
                            Return 14
                    End Select
                Case "I"
                    Select Case nLivello Mod 2
                        Case 0
                            Return 14
                        Case 1
                            Return 13
                    End Select
            End Select
            Return 13
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return 13
        End Try
    End Function
#End Region
#Region " Eventi "
    Public Overridable Sub VScrool_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrool.Scroll
        Try
            ' The panel moves opposite to the scroll value: a value of 200 puts pnNodi at Top
            ' -200, which reveals the part of the diagram below.
            pnNodi.Top = VScrool.Value * (-1)
            pnNodi.SendToBack()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub HScrool_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrool.Scroll
        Try
            pnNodi.Left = HScrool.Value * (-1)
            pnNodi.SendToBack()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Redraws every connector on each paint. Coordinates are parsed in storage order and passed to
    ''' DrawLine so they end up as (parent x, parent y, child x, child y).
    ''' </summary>
    Public Overridable Sub pnNodi_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnNodi.Paint
        e.Graphics.Clear(System.Drawing.Color.White)
        Dim col As System.Drawing.Color = System.Drawing.Color.Blue
        For I = 0 To arLinee.Count - 1
            Dim strLinea() As String = arLinee(I).ToString.Split(";"c)
            Dim X1, X2, Y1, Y2 As Integer
            X1 = NTSCInt(strLinea(0))
            Y1 = NTSCInt(strLinea(1))
            X2 = NTSCInt(strLinea(2))
            Y2 = NTSCInt(strLinea(3))
            ' The colour code is offset by 3 so -3 becomes case 0. A code outside 0 to 7 keeps the
            ' colour of the previous line, or blue for the first one.
            Select Case NTSCInt(strLinea(4)) + 3
                Case 0
                    col = System.Drawing.Color.Blue
                Case 1
                    col = System.Drawing.Color.Blue
                Case 2
                    col = System.Drawing.Color.Red
                Case 3
                    col = System.Drawing.Color.Green
                Case 4
                    col = System.Drawing.Color.Black
                Case 5
                    col = System.Drawing.Color.Violet
                Case 6
                    col = System.Drawing.Color.Brown
                Case 7
                    col = System.Drawing.Color.Blue
            End Select
            ' A new pen is made for each line and disposed by Using.
            Using penLinea As New System.Drawing.Pen(col)
                e.Graphics.DrawLine(penLinea, Y1, X1, Y2, X2)
            End Using
        Next
    End Sub
    Public Overridable Sub Nodo_pcImage_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The sender is the node's picture box, which sits in a panel inside the node, hence
            ' the two Parent steps. Even levels call ApriDoc(1) and odd levels call ApriDoc(0).
            Select Case CType(CType(CType(sender, NTSPictureBox).Parent, NTSPanel).Parent, NTSXXNODO).nLivello Mod 2
                Case 0
                    ApriDoc(1)
                Case 1
                    ApriDoc(0)
            End Select
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub Nodo_pcImage_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strQuery As String = ""
        Dim nLivello As Integer = 0
        Dim nIdNodoSel As Integer = 0
        Dim nNumprogr As Integer = 0
        Dim strTipork As String = ""
        Try
            Me.FindForm.Cursor = Cursors.WaitCursor
            ' Every node with the same strIdNodo as the clicked one gets code 9 (its "start"
            ' image), and all other nodes get code 10 (back to the plain image).
            For Each ctlNodo As Control In pnNodi.Controls
                If ctlNodo.GetType.ToString = "SytaVan.NTSXXNODO" Then
                    If CType(ctlNodo, NTSXXNODO).strIdNodo = CType(CType(CType(sender, NTSPictureBox).Parent, NTSPanel).Parent, NTSXXNODO).strIdNodo Then
                        CType(ctlNodo, NTSXXNODO).Picture = 9
                    Else
                        CType(ctlNodo, NTSXXNODO).Picture = 10
                    End If
                End If
            Next
            'Disabilito gli indici precedente e successivo perché non ho grid di livello di impegni e ordini.
            tlbLivPrec.Enabled = False
            tlbLivSucc.Enabled = False
            nLivello = CType(CType(CType(sender, NTSPictureBox).Parent, NTSPanel).Parent, NTSXXNODO).nLivello
            ' Even levels are impegni nodes and odd levels are ordini nodes, matching how the
            ' diagram alternates levels.
            Select Case nLivello Mod 2
                Case 0
                    'La prima griglia contiene impegni.
                    'Carico la griglia degli impegni secondo le condizioni definite dal nodo
                    strQuery = CType(CType(CType(sender, NTSPictureBox).Parent, NTSPanel).Parent, NTSXXNODO).strQueryNodo
                    ' A node without a query loads nothing, and the grids keep their current
                    ' content.
                    If strQuery <> "" Then
                        nNumprogr = NTSCInt(CType(CType(CType(sender, NTSPictureBox).Parent, NTSPanel).Parent, NTSXXNODO).nNumprogr)
                        strTipork = NTSCStr(CType(CType(CType(sender, NTSPictureBox).Parent, NTSPanel).Parent, NTSXXNODO).strTipork)
                        CaricaGrigliaImpegni(nNumprogr, strTipork, 0, strQuery)
                        'Evidenzio l'impegno in analisi
                        grvImp.SelectRow(grvImp.FocusedRowHandle)
                        ' The first nine characters of strIdNodo are read as the itta_progr to
                        ' focus. A shorter id makes Substring throw, which GestError reports.
                        nIdNodoSel = NTSCInt(CType(CType(CType(sender, NTSPictureBox).Parent, NTSPanel).Parent, NTSXXNODO).strIdNodo.Substring(0, 9))
                        If nIdNodoSel <> 0 Then
                            grvImp.FocusedRowHandle = dcImp.Find("itta_progr", nIdNodoSel)
                            grvImp.SelectRow(grvImp.FocusedRowHandle)
                        End If

                        ' Called after the impegni row is focused, so the ordini grid follows the
                        ' focused impegno.
                        CaricaGrigliaOrdini()
                    End If
                Case 1
                    'La seconda griglia contiene ordini.
                    'Carico la griglia degli impegni in base all'indice selezionato
                    nIdNodoSel = NTSCInt(CType(CType(CType(sender, NTSPictureBox).Parent, NTSPanel).Parent, NTSXXNODO).strIdNodo.Substring(0, 9))
                    ' Searches for the node whose first nine characters give the same number and
                    ' whose text from position 11 converts to zero. That node's query and keys
                    ' reload the impegni grid, and only the first match is used.
                    For Each ctlNodo As Control In pnNodi.Controls
                        If ctlNodo.GetType.ToString = "SytaVan.NTSXXNODO" Then
                            If NTSCInt(CType(ctlNodo, NTSXXNODO).strIdNodo.Substring(0, 9)) = nIdNodoSel And NTSCInt(CType(ctlNodo, NTSXXNODO).strIdNodo.Substring(11)) = 0 Then
                                strQuery = CType(ctlNodo, NTSXXNODO).strQueryNodo
                                If strQuery <> "" Then
                                    nNumprogr = NTSCInt(CType(ctlNodo, NTSXXNODO).nNumprogr)
                                    strTipork = NTSCStr(CType(ctlNodo, NTSXXNODO).strTipork)
                                    CaricaGrigliaImpegni(nNumprogr, strTipork, 0, strQuery)
                                    'Evidenzio l'impegno legato all'ordine in analisi
                                    nIdNodoSel = NTSCInt(CType(CType(CType(sender, NTSPictureBox).Parent, NTSPanel).Parent, NTSXXNODO).strIdNodo.Substring(0, 9))
                                    If nIdNodoSel <> 0 Then
                                        grvImp.FocusedRowHandle = dcImp.Find("itta_progr", nIdNodoSel)
                                        grvImp.SelectRow(grvImp.FocusedRowHandle)
                                    End If

                                    CaricaGrigliaOrdini()
                                    ' The ordini grid gets focus only when it has rows.
                                    If grvOrd.RowCount > 0 Then
                                        grOrd.Focus()
                                    End If

                                End If
                                Exit For
                            End If
                        End If
                    Next ctlNodo
            End Select
            Exit Sub
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        Finally
            ' Restores the cursor on every exit path, including after an error.
            Me.FindForm.Cursor = Cursors.Default
        End Try
    End Sub
    Public Overridable Sub Nodo_lbTesto_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dttDati As New DataTable
        Try
            Me.FindForm.Cursor = Cursors.WaitCursor
            ' Flips the notes open or closed. VisNote reads and sets the node height, so this
            ' switches it between 46 and 150.
            If CType(CType(CType(sender, NTSLabel).Parent, NTSPanel).Parent, NTSXXNODO).VisNote Then
                CType(CType(CType(sender, NTSLabel).Parent, NTSPanel).Parent, NTSXXNODO).VisNote = False
            Else
                CType(CType(CType(sender, NTSLabel).Parent, NTSPanel).Parent, NTSXXNODO).VisNote = True
            End If
            Exit Sub
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        Finally
            Me.FindForm.Cursor = Cursors.Default
            dttDati.Clear()
        End Try
    End Sub
    Public Overridable Sub pnNodi_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnNodi.MouseDown
        Dim bm As Bitmap
        Try
            ' Works only with Alt held. It renders pnFldo at pnNodi's size into a bitmap,
            ' overwrites tmp.bmp in oApp.AscDir, and opens the file.
            If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
                bm = New Bitmap(pnNodi.Width, pnNodi.Height)
                Try
                    pnFldo.DrawToBitmap(bm, New Rectangle(0, 0, pnNodi.Width, pnNodi.Height))
                    bm.Save(oApp.AscDir & "\tmp.bmp")
                    NTSProcessStart(oApp.AscDir & "\tmp.bmp", "")
                Finally
                    ' Disposes the bitmap even if saving or opening fails.
                    bm.Dispose()
                End Try
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
