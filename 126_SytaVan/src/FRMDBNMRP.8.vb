' Loads and links the grids of a form that walks documents, commitments (impegni) and orders, and
' colours the node controls that match the focused grid row. CaricaDocs gathers the filter
' controls into parameters and fills the DOCS table. When the form is opened by another child with
' a parameter string, OpenDachild first seeds those controls from it. CaricaGrigliaImpegni fills
' IMPEGNI, and CaricaGrigliaOrdini then fills ORDINI from the focused impegni row. All the loads
' go through oCleNmrp into the shared dataset dsGri. Focus changes and Enter on the orders grid
' call EvidenziaNodoDaGri, which recolours the NTSXXNODO controls inside pnNodi.
Imports BE__CZOO
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__SQL
Imports SytaVan.NTSCalcoli
Imports SytaVan.CLS__LOG
Imports SytaVan.NTS_MENU

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Menu

Imports DevExpress.XtraEditors
Imports DevExpress.Utils


Partial Public Class FRMDBNMRP
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' nGrid 0 means the impegni grid is the source, and any other value means the ordini grid.
    ''' strIdNodo is read as two nine-digit zero-padded blocks at positions 0 and 10, and the
    ''' character at position 9 is skipped. For example, itta_progr 42 matches a node whose first
    ''' block is "000000042" and whose second block is "000000000". Every node that matches turns
    ''' green and every other node is cleared. Returns True, or False after an exception has been
    ''' reported.
    ''' </summary>
    Public Overridable Function EvidenziaNodoDaGri(ByVal nGrid As Integer) As Boolean

        Try

            Dim lProgr As Integer = 0
            Dim oContainer As Control


            If nGrid = 0 Then 'Chiamato dalla griglia degli impegni
                If Me.grvImp.RowCount > 0 Then
                    ' With one control or none in pnNodi, nothing is recoloured.
                    If Me.pnNodi.Controls.Count > 1 Then


                        For Each oContainer In Me.pnNodi.Controls


                            ' Gives the grid a focused row so that NTSGetCurrentDataRow below does
                            ' not return Nothing.
                            If Me.grvImp.NTSGetCurrentDataRow Is Nothing Then
                                grvImp.FocusedRowHandle = 0
                            End If

                            ' The type is compared by its full name, so only controls whose exact
                            ' type is NTSXXNODO are touched and all other controls in the panel
                            ' are skipped.
                            If oContainer.GetType.ToString = "SytaVan.NTSXXNODO" Then
                                ' Both Substring calls always run, so strIdNodo must be at least
                                ' 19 characters long. A shorter id raises an exception that ends
                                ' up in the Catch block.
                                If CType(oContainer, NTSXXNODO).strIdNodo.Substring(0, 9) = NTSCInt(Me.grvImp.NTSGetCurrentDataRow("itta_progr")).ToString("000000000") And CType(oContainer, NTSXXNODO).strIdNodo.Substring(10, 9) = "000000000" Then
                                    CType(oContainer, NTSXXNODO).Picture = NTSColorNode.Lamp05_Green
                                Else
                                    CType(oContainer, NTSXXNODO).Picture = NTSColorNode.Lamp05_None
                                End If
                            End If
                        Next
                    End If
                End If
            Else 'Chiamato dalla griglia degli ordini
                If Me.grvOrd.RowCount > 0 Then
                    If Me.pnNodi.Controls.Count > 1 Then

                        ' Picks the second block of the node id. If onumord is 0, oprogrol is
                        ' used, otherwise origa. Example: onumord 0 and oprogrol 7 give
                        ' "000000007".
                        If NTSCInt(Me.grvOrd.NTSGetCurrentDataRow("onumord")) = 0 Then
                            lProgr = NTSCInt(Me.grvOrd.NTSGetCurrentDataRow("oprogrol"))
                        Else
                            lProgr = NTSCInt(Me.grvOrd.NTSGetCurrentDataRow("origa"))
                        End If

                        For Each oContainer In Me.pnNodi.Controls
                            If oContainer.GetType.ToString = "SytaVan.NTSXXNODO" Then
                                If CType(oContainer, NTSXXNODO).strIdNodo.Substring(0, 9) = NTSCInt(Me.grvOrd.NTSGetCurrentDataRow("oprogr")).ToString("000000000") And CType(oContainer, NTSXXNODO).strIdNodo.Substring(10, 9) = lProgr.ToString("000000000") Then
                                    CType(oContainer, NTSXXNODO).Picture = NTSColorNode.Lamp05_Green
                                Else
                                    CType(oContainer, NTSXXNODO).Picture = NTSColorNode.Lamp05_None
                                End If
                            End If
                        Next
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            ' GestError reports the error, and the function then returns its default value, False.
            Dim lErrore As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try


    End Function


    ''' <summary>
    ''' A double click on an order row has the same effect as the next-level toolbar button, called
    ''' with Nothing as event arguments.
    ''' </summary>
    Public Overridable Sub grvOrd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvOrd.DoubleClick
        Try
            Me.tlbLivSucc_ItemClick(Me.tlbLivSucc, Nothing)

        Catch ex As Exception
            Dim lErrore As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)

        End Try

    End Sub


    ''' <summary>
    ''' strParam is split on ";" and its first field selects the layout. The layouts are
    ''' "O;initial;year;series;number;row;article;phase", "P;initial;progr;article;phase",
    ''' "A;article;phase;warehouse" and "T;article;phase;taskid;instid". If there are too few
    ''' fields, an index exception is reported and the function returns False. An unknown first
    ''' field still applies the defaults below and leaves strDocsAddWhere empty.
    ''' </summary>
    Public Overridable Function OpenDachild(ByVal strParam As String, ByRef strDocsAddWhere As String) As Boolean

        Dim strTmp As String = ""

        Dim strIniziale As String = ""
        Dim nAnno As Integer = 0
        Dim strSerie As String = ""
        Dim lProgr As Integer = 0
        Dim lRiga As Integer = 0
        Dim lTaskid As Integer = 0
        Dim lInstid As Integer = 0

        Try

            Dim strMezzo() As String = strParam.Split(";"c)
            strTmp = strMezzo(0)

            ' Cleared before parsing, so the caller gets an empty clause unless a case below fills
            ' it.
            strDocsAddWhere = ""

            Select Case strMezzo(0)
                Case "O"
                    strIniziale = strMezzo(1).ToUpper
                    nAnno = NTSCInt(strMezzo(2))
                    strSerie = strMezzo(3).ToUpper
                    lProgr = NTSCInt(strMezzo(4))
                    lRiga = NTSCInt(strMezzo(5))
                    Me.edArticolo.Text = strMezzo(6).Trim
                    Me.edFase.Text = NTSCInt(strMezzo(7)).ToString

                Case "P"
                    strIniziale = strMezzo(1).ToUpper
                    lProgr = NTSCInt(strMezzo(2))
                    Me.edArticolo.Text = strMezzo(3).Trim
                    Me.edFase.Text = NTSCInt(strMezzo(4)).ToString

                Case "A"
                    Me.edArticolo.Text = strMezzo(1).Trim
                    Me.edFase.Text = NTSCInt(strMezzo(2)).ToString
                    Me.edMagaz.Text = NTSCInt(strMezzo(3)).ToString

                Case "T"
                    Me.edArticolo.Text = strMezzo(1).Trim
                    Me.edFase.Text = NTSCInt(strMezzo(2)).ToString
                    lTaskid = NTSCInt(strMezzo(3))
                    lInstid = NTSCInt(strMezzo(4))

            End Select

            ' These defaults are applied after parsing. Article, phase and, for case A, warehouse
            ' keep their parsed values, while the date range widens to its limits and every order
            ' and commitment checkbox is ticked.
            Me.edDadata.Text = IntSetDate("01/01/1900")
            Me.edAdata.Text = IntSetDate("31/12/2099")
            Me.ckOr1.Checked = True
            Me.ckOr2.Checked = True
            Me.ckOr3.Checked = True
            Me.ckOr4.Checked = True
            Me.ckOr5.Checked = True
            Me.ckOr6.Checked = True
            Me.ckOr7.Checked = True
            Me.ckOr8.Checked = True
            Me.ckIm1.Checked = True
            Me.ckIm2.Checked = True
            Me.ckIm3.Checked = True
            Me.ckIm4.Checked = True
            Me.ckIm5.Checked = True
            Me.ckIm6.Checked = True
            Me.ckIm7.Checked = True
            Me.ckIm8.Checked = True
            Me.ckIm9.Checked = True
            Me.ckIm10.Checked = True
            Me.edTaglia.Text = " "

            Select Case strTmp
                Case "O"
                    ' The initials R, V and Y set direction "I", and every other initial sets "O".
                    Select Case strIniziale
                        Case "R", "V", "Y"
                            Me.cbDirezione.SelectedValue = "I"

                        Case Else
                            Me.cbDirezione.SelectedValue = "O"

                    End Select

                    Me.edMagaz.Text = "0"
                    Me.edCommeca.Text = "0"

                    ' "#" shares the tta_fa column branch with R, V and Y, but it got direction
                    ' "O" above. Conditions are joined with "§". For example, "O;R;5;A;15;3"
                    ' produces tta_fatipork, tta_faanno = 5, tta_faserie, tta_fanumord = 15 and
                    ' tta_fariga = 3, with the two text values passed through CStrSQL.
                    Select Case strIniziale
                        Case "R", "V", "#", "Y"
                            strDocsAddWhere = "tta_fatipork = " & CStrSQL(strIniziale) & "§" & _
                                              "tta_faanno = " & nAnno.ToString & "§" & _
                                              "tta_faserie = " & CStrSQL(strSerie) & "§" & _
                                              "tta_fanumord = " & lProgr.ToString & "§" & _
                                              "tta_fariga = " & lRiga.ToString

                        Case Else
                            strDocsAddWhere = "tta_dstipork = " & CStrSQL(strIniziale) & "§" & _
                                              "tta_dsanno = " & nAnno.ToString & "§" & _
                                              "tta_dsserie = " & CStrSQL(strSerie) & "§" & _
                                              "tta_dsnumord = " & lProgr.ToString & "§" & _
                                              "tta_dsriga = " & lRiga.ToString

                    End Select

                ' The "P" layout carries only an initial and a progr value, so the clause filters
                ' on the tipork and progrol columns alone. Y selects the tta_fa columns and
                ' direction "I", and every other initial selects the tta_ds columns and direction
                ' "O".
                Case "P"
                    Select Case strIniziale
                        Case "Y"
                            Me.cbDirezione.SelectedValue = "I"

                        Case Else
                            Me.cbDirezione.SelectedValue = "O"

                    End Select

                    Me.edMagaz.Text = "0"
                    Me.edCommeca.Text = "0"

                    Select Case strIniziale
                        Case "Y"
                            strDocsAddWhere = "tta_fatipork = " & CStrSQL(strIniziale) & "§" & _
                                              "tta_faprogrol = " & lProgr.ToString

                        Case Else
                            strDocsAddWhere = "tta_dstipork = " & CStrSQL(strIniziale) & "§" & _
                                              "tta_dsprogrol = " & lProgr.ToString

                    End Select

                ' Of the order checkboxes only ckOr1 stays ticked, while all ten commitment boxes
                ' stay ticked. The warehouse parsed from the parameter is kept, unlike in the
                ' other cases, which reset it to 0.
                Case "A"
                    Me.cbDirezione.SelectedValue = "O"

                    'Reset degli Impegni da sotracare alla giacenza
                    Me.ckOr2.Checked = False
                    Me.ckOr3.Checked = False
                    Me.ckOr4.Checked = False
                    Me.ckOr5.Checked = False
                    Me.ckOr6.Checked = False
                    Me.ckOr7.Checked = False
                    Me.ckOr8.Checked = False

                    strDocsAddWhere = ""


                ' Direction "I", with warehouse and commessa forced to 0. The extra clause filters
                ' on the parsed task id and instid.
                Case "T"
                    'Grafomatrici
                    Me.cbDirezione.SelectedValue = "I"
                    Me.edMagaz.Text = "0"
                    Me.edCommeca.Text = "0"
                    strDocsAddWhere = "tta_fataskid = " & lTaskid.ToString & "§" & _
                                      "instid = " & lInstid.ToString


            End Select

            Return True

        Catch ex As Exception
            Dim lErrore As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)

        End Try

    End Function

    ''' <summary>
    ''' Each move of the focused order row recolours the nodes using the orders grid as source.
    ''' </summary>
    Public Overridable Sub grvOrd_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvOrd.NTSFocusedRowChanged
        Try
            Me.EvidenziaNodoDaGri(1)

        Catch ex As Exception
            Dim lErrore As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Entering the orders grid recolours the nodes straight away, without waiting for a row
    ''' change.
    ''' </summary>
    Public Overridable Sub grOrd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grOrd.Enter
        Try
            Me.EvidenziaNodoDaGri(1)
        Catch ex As Exception
            Dim lErrore As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the documents grid from the current filter controls. Returns False when OpenDachild or
    ''' the oCleNmrp load fails, or after a reported exception.
    ''' </summary>
    Public Overridable Function CaricaDocs(ByVal strParams As String) As Boolean

        Dim strCheckData As String = ""
        Dim strCheckImpegni As String = ""
        Dim strDocsAddWhere As String = ""

        Try

            ' Validates the last edited control first, so its pending value is committed before
            ' the filters are read.
            ValidaLastControl()

            Me.Cursor = Cursors.WaitCursor

            ' Unbinds the grid before reloading, so a failed load leaves it empty rather than
            ' showing stale rows.
            Me.grDocs.DataSource = Nothing

            ' The parameter string is used only when it is non-empty and the form was called by a
            ' child. OpenDachild returns False only when an exception was reported.
            If Not strParams = "" And Me.bChiamatoDaChild Then
                If Not OpenDachild(strParams, strDocsAddWhere) Then
                    Return False
                End If
            End If

            ' Builds an eight-character flag string, one character per ckOr1 to ckOr8 in that
            ' order, with "S" for ticked and "N" for not. After case "A" in OpenDachild it is
            ' "SNNNNNNN". strCheckImpegni below follows the same rule with ten characters for
            ' ckIm1 to ckIm10.
            If Me.ckOr1.Checked Then
                strCheckData = "S"
            Else
                strCheckData = "N"
            End If

            If Me.ckOr2.Checked Then
                strCheckData = strCheckData & "S"
            Else
                strCheckData = strCheckData & "N"
            End If

            If Me.ckOr3.Checked Then
                strCheckData = strCheckData & "S"
            Else
                strCheckData = strCheckData & "N"
            End If

            If Me.ckOr4.Checked Then
                strCheckData = strCheckData & "S"
            Else
                strCheckData = strCheckData & "N"
            End If

            If Me.ckOr5.Checked Then
                strCheckData = strCheckData & "S"
            Else
                strCheckData = strCheckData & "N"
            End If

            If Me.ckOr6.Checked Then
                strCheckData = strCheckData & "S"
            Else
                strCheckData = strCheckData & "N"
            End If

            If Me.ckOr7.Checked Then
                strCheckData = strCheckData & "S"
            Else
                strCheckData = strCheckData & "N"
            End If

            If Me.ckOr8.Checked Then
                strCheckData = strCheckData & "S"
            Else
                strCheckData = strCheckData & "N"
            End If

            If Me.ckIm1.Checked Then
                strCheckImpegni = "S"
            Else
                strCheckImpegni = "N"
            End If

            If Me.ckIm2.Checked Then
                strCheckImpegni = strCheckImpegni & "S"
            Else
                strCheckImpegni = strCheckImpegni & "N"
            End If

            If Me.ckIm3.Checked Then
                strCheckImpegni = strCheckImpegni & "S"
            Else
                strCheckImpegni = strCheckImpegni & "N"
            End If

            If Me.ckIm4.Checked Then
                strCheckImpegni = strCheckImpegni & "S"
            Else
                strCheckImpegni = strCheckImpegni & "N"
            End If

            If Me.ckIm5.Checked Then
                strCheckImpegni = strCheckImpegni & "S"
            Else
                strCheckImpegni = strCheckImpegni & "N"
            End If

            If Me.ckIm6.Checked Then
                strCheckImpegni = strCheckImpegni & "S"
            Else
                strCheckImpegni = strCheckImpegni & "N"
            End If

            If Me.ckIm7.Checked Then
                strCheckImpegni = strCheckImpegni & "S"
            Else
                strCheckImpegni = strCheckImpegni & "N"
            End If

            If Me.ckIm8.Checked Then
                strCheckImpegni = strCheckImpegni & "S"
            Else
                strCheckImpegni = strCheckImpegni & "N"
            End If

            If Me.ckIm9.Checked Then
                strCheckImpegni = strCheckImpegni & "S"
            Else
                strCheckImpegni = strCheckImpegni & "N"
            End If

            If Me.ckIm10.Checked Then
                strCheckImpegni = strCheckImpegni & "S"
            Else
                strCheckImpegni = strCheckImpegni & "N"
            End If

            ' The dates go as short date strings and the numeric boxes through NTSCInt. The extra
            ' clause from OpenDachild goes as strDocsAddWhere, and the result lands in dsGri.
            If Not Me.oCleNmrp.CaricaDocs(Me.cbDirezione.SelectedValue, _
                                          Me.edArticolo.Text, _
                                          NTSCInt(Me.edFase.Text), _
                                          Me.edTaglia.Text, _
                                          NTSCInt(Me.edMagaz.Text), _
                                          NTSCInt(Me.edCommeca.Text), _
                                          NTSCDate(Me.edDadata.Text).ToShortDateString, _
                                          NTSCDate(Me.edAdata.Text).ToShortDateString, Me.ckEscludi.Checked, strCheckData, strCheckImpegni, strDocsAddWhere, Me.dsGri) Then

                Return False

            End If

            ' Marks the loaded rows as unchanged, so they do not show as pending changes of the
            ' dataset.
            Me.dsGri.AcceptChanges()

            ' The grid is bound through the dcDocs binding source rather than to the table
            ' directly.
            Me.dcDocs.DataSource = Me.dsGri.Tables("DOCS")

            Me.grDocs.DataSource = Me.dcDocs

            Me.grvDocs.NTSMoveFirstRowColunn()

            Return True

        Catch ex As Exception
            Dim lErrore As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)

        Finally
            ' Restores the cursor on every exit path, including the early Return False.
            Me.Cursor = Cursors.Default

        End Try

    End Function

    ''' <summary>
    ''' Reloads IMPEGNI for the given progressive, tipork, level and node query, using the current
    ''' direction. The caption comes from the first row of oCleNmrp.dttQueryHistory whose liv equals
    ''' oCleNmrp.nLiv, not the nLiv parameter. If there is no such row, the caption stays empty.
    ''' </summary>
    Public Overridable Function CaricaGrigliaImpegni(ByVal lProgr As Integer, ByVal strDsTipork As String, ByVal nLiv As Integer, ByVal strQueryNodo As String) As Boolean

        Dim strFiltro As String = ""
        Dim drFind() As DataRow = Nothing

        Try

            Me.Cursor = Cursors.WaitCursor

            Me.grImp.DataSource = Nothing

            If Not Me.oCleNmrp.CaricaGrigliaImpegni(lProgr, strDsTipork, Me.cbDirezione.SelectedValue, nLiv, Me.dsGri, strQueryNodo) Then

                Return False

            End If

            Me.dsGri.AcceptChanges()

            Me.dcImp.DataSource = Me.dsGri.Tables("IMPEGNI")

            Me.grImp.DataSource = Me.dcImp

            Me.grvImp.NTSMoveFirstRowColunn()

            Me.lbCaption.Text = ""
            drFind = Me.oCleNmrp.dttQueryHistory.Select("liv = " & Me.oCleNmrp.nLiv.ToString)
            If drFind.Length > 0 Then
                Me.lbCaption.Text = NTSCStr(drFind(0).Item("label"))
            End If

            Return True

        Catch ex As Exception
            Dim lErrore As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)

        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Function

    ''' <summary>
    ''' Fills ORDINI for the focused impegni row. With no impegni rows it clears the orders grid and
    ''' returns True without querying.
    ''' </summary>
    Public Overridable Function CaricaGrigliaOrdini() As Boolean

        Dim drRif As DataRow
        Try

            Me.grOrd.DataSource = Nothing

            If Me.grvImp.RowCount = 0 Then
                Return True
            End If

            ' Focuses the first row when none is current, so drRif is not Nothing.
            If Me.grvImp.NTSGetCurrentDataRow Is Nothing Then
                grvImp.FocusedRowHandle = 0
            End If

            Me.Cursor = Cursors.WaitCursor

            drRif = Me.grvImp.NTSGetCurrentDataRow
            ' The second argument is passed empty, and the current direction is passed on.
            If Not Me.oCleNmrp.CaricaGrigliaOrdini(drRif, "", Me.cbDirezione.SelectedValue, Me.dsGri) Then
                Return False
            End If

            Me.dsGri.AcceptChanges()

            Me.dcOrd.DataSource = Me.dsGri.Tables("ORDINI")

            Me.grOrd.DataSource = Me.dcOrd

            ' The next-level button is disabled before the row count is checked. GctlSetVisEnab is
            ' called only when ORDINI has rows.
            Me.tlbLivSucc.Enabled = False
            If Me.dsGri.Tables("ORDINI").Rows.Count > 0 Then
                GctlSetVisEnab(Me.tlbLivSucc, False)
            End If

            Return True

        Catch ex As Exception
            Dim lErrore As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)

        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Function

End Class
