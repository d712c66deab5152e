' Filter handling for a print form built on SytaVan.FRM__CHIL. Two print-type option buttons
' switch groups of sections on and off, while zoom and dialog buttons write SQL and report filter
' strings onto the shared oCleStaa object. CreaDatatableFiltri must run first: it builds the
' 15-row FILTRI1 grid from dttCampi and from the field names saved on the last run. CheckFiltri1
' then validates the from/to values typed into that grid against each field's type, and
' CheckSelectionAnaextmemo rejects the extension and article selections that the non-grid print
' cannot handle. Every method reports exceptions through CLN__STD.GestError instead of letting
' them escape, so the Boolean functions then yield False.
Partial Public Class FRMCSSTAA
    Inherits SytaVan.FRM__CHIL


    '***************************************************************************
    'OGGETTI LOCALI ALLA MASCHERA
    '***************************************************************************

#Region "METODI PER I FILTRI"
    '***************************************************************************
    '                           M E T O D I
    '***************************************************************************

    Public Overridable Sub opTipoStampa11_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opTipoStampa11.CheckedChanged

        Try
            ' CheckedChanged also fires when the button is cleared, so only the newly selected
            ' option reconfigures the form. Option 11 turns the matricole and contract sections on
            ' and the calls, spare parts and both activity sections off, then passes its number 11
            ' to EnableDisable.
            If opTipoStampa11.Checked = True Then

                Chiamate(False)
                Ricambi(False)
                Attprevc(False)
                Attconsc(False)
                Matricole(True)
                Contratti(True)

                EnableDisable(11)

            End If

        Catch ex As Exception

            Dim i As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub opTipoStampa12_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opTipoStampa12.CheckedChanged

        Try
            ' Same pattern as option 11 with a different set: calls, spare parts and Attconsc are
            ' enabled, while Attprevc, matricole and contracts are disabled.
            If opTipoStampa12.Checked = True Then

                Chiamate(True)
                Ricambi(True)
                Attprevc(False)
                Attconsc(True)
                Matricole(False)
                Contratti(False)

                EnableDisable(12)

            End If

        Catch ex As Exception

            Dim i As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmdFiltriLeads_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFiltriLeads.Click
        Dim oPar As CLE__PATB = Nothing
        Try
            oPar = New CLE__PATB

            oPar.bVisGriglia = False

            ' The shared zoom input is cleared first so a value left by an earlier zoom is not
            ' passed into this one.
            SytaVan.NTSZOOM.strIn = ""
            SytaVan.NTSZOOM.ZoomStrIn("ZOOMLEADS", DittaCorrente, oPar)

            ' Both outputs are copied from whatever the zoom left in them once it returns: strOut
            ' trimmed goes to the SQL filter, strBanc1 trimmed to the report filter text.
            oCleStaa.strWhereSQLFxle = oPar.strOut.Trim
            oCleStaa.strWhereRptFxle = oPar.strBanc1.Trim

        Catch ex As Exception
            Dim i As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdRl_Selcodart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRl_Selcodart.Click
        Dim oPar As CLE__PATB = Nothing
        Try
            oPar = New CLE__PATB
            oPar.bVisGriglia = False
            ' Zoom on articles, restricted to type "N".
            oPar.strTipoArticolo = "N"

            SytaVan.NTSZOOM.strIn = ""
            SytaVan.NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oPar)

            oCleStaa.strWhereFiarSQL = oPar.strOut.Trim
            ' strBanc1 is stored untrimmed here. CheckSelectionAnaextmemo later looks for a
            ' leading "^N^" marker in this value and shows the text after it as an error.
            oCleStaa.strWhereFiarSQLRpt = oPar.strBanc1

        Catch ex As Exception
            Dim i As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdRl_Estensioni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRl_Estensioni.Click
        Dim oMST As FRM__HLE4 = Nothing
        Try
            ' Both extension filters are cleared before the dialog opens, so cancelling or any
            ' failure leaves no filter from a previous selection.
            oCleStaa.strFxaxWhereSQLMatr = ""
            oCleStaa.strFxaxWhereSQLMatrRpt = ""

            Dim oPar As New CLE__CLDP
            'Metto i parametri che mi servono per l'ingresso
            oPar.strPar1 = "M"

            oMST = NTSNewFormModal("FRM__HLE4")
            oMST.Init(oMenu, oPar, DittaCorrente, Nothing)
            ' The dialog receives oPar for its results and oCleStaa through InitEntity. It runs
            ' modally, so its results are read only after it closes.
            oMST.InitEntity(oCleStaa)

            oMST.ShowDialog()

            ' Results count only when the dialog set bPar1. Each returned string is trimmed and
            ' its last character dropped; e.g. a trimmed value of 8 characters keeps its first 7.
            If oPar.bPar1 = True Then
                If oPar.strPar1 <> "" Then
                    oCleStaa.strFxaxWhereSQLMatr = Microsoft.VisualBasic.Left(oPar.strPar1.Trim, Len(oPar.strPar1.Trim) - 1)
                End If
                If oPar.strPar2 <> "" Then
                    oCleStaa.strFxaxWhereSQLMatrRpt = Microsoft.VisualBasic.Left(oPar.strPar2.Trim, Len(oPar.strPar2.Trim) - 1)
                End If
            End If

        Catch ex As Exception
            Dim i As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Finally disposes the modal form whether or not ShowDialog or the result handling
            ' threw.
            If (Not oMST Is Nothing) Then oMST.Dispose()
            oMST = Nothing
        End Try
    End Sub

    Public Overridable Function CheckSelectionAnaextmemo() As Boolean
        Try
            'rem controllo i filtri Anaext.ax_memo1/2
            If ckRl_Estensioni.Checked = True And Trim(oCleStaa.strFxaxWhereSQLMatrRpt) <> "" Then
                ' Only the report-side string is searched. Either memo column appearing anywhere
                ' in it rejects the selection with the same message.
                If InStr(oCleStaa.strFxaxWhereSQLMatrRpt, "anaext.ax_memo1") > 0 Then
                    'rem si quindi messaggio
                    oApp.MsgBoxErr(oApp.Tr(Me, 130038459150642518, "Per la stampa non in griglia non è possibile inserire filtri su estensioni anagrafiche di tipo memo."))
                    CheckSelectionAnaextmemo = False
                    Exit Function
                ElseIf InStr(oCleStaa.strFxaxWhereSQLMatrRpt, "anaext.ax_memo2") > 0 Then
                    'rem si quindi messaggio
                    oApp.MsgBoxErr(oApp.Tr(Me, 130038459176267846, "Per la stampa non in griglia non è possibile inserire filtri su estensioni anagrafiche di tipo memo."))
                    CheckSelectionAnaextmemo = False
                    Exit Function
                End If
            End If

            ' Second check: an article selection whose report text starts with "^N^" carries an
            ' error text after the marker, e.g. "^N^abc" shows "abc" and fails. The length test
            ' skips values shorter than the marker.
            If Me.ckRl_SelCodart.Checked = True And Trim(oCleStaa.strWhereFiarSQLRpt) <> "" Then
                If Len(oCleStaa.strWhereFiarSQLRpt) > 2 Then
                    If Microsoft.VisualBasic.Left(oCleStaa.strWhereFiarSQLRpt, 3) = "^N^" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 130044713872400532, Mid(oCleStaa.strWhereFiarSQLRpt, 4)))
                        CheckSelectionAnaextmemo = False
                        Exit Function
                    End If
                End If

            End If

            ' Reached only when no check failed. An exception skips this assignment, so the
            ' function returns False by default.
            CheckSelectionAnaextmemo = True

        Catch ex As Exception
            Dim i As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function CheckFiltri1() As Boolean
        Dim r() As DataRow = Nothing
        Dim nIdx As Integer = 0
        Try
            ' Rows are checked in grid order, and the first invalid row stops validation with a
            ' message, leaving later rows unchecked.
            For nIdx = 0 To dsFiltri.Tables("FILTRI1").Rows.Count - 1
                ' "." is the placeholder field name for an unused row, so its bounds are blanked
                ' instead of validated.
                If CLN__STD.NTSCStr(dsFiltri.Tables("FILTRI1").Rows(nIdx)("xx_nome")) = "." Then
                    dsFiltri.Tables("FILTRI1").Rows(nIdx)("xx_valoreda") = ""
                    dsFiltri.Tables("FILTRI1").Rows(nIdx)("xx_valorea") = ""
                Else
                    If CLN__STD.NTSCStr(dsFiltri.Tables("FILTRI1").Rows(nIdx)("xx_valoreda")) <> "" Then
                        ' Looks up the chosen field's definition in dttCampi. If the name has no
                        ' match, r(0) throws and the Catch makes the function return False.
                        r = dttCampi.Select("cb_nomcampo = " & CLN__STD.CStrSQL(dsFiltri.Tables("FILTRI1").Rows(nIdx)("xx_nome")))
                        If CLN__STD.NTSCStr(dsFiltri.Tables("FILTRI1").Rows(nIdx)("xx_valorea")) = "" Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128584505571093750, "Se impostato un valore nel filtro DA '|" & _
                                                  CLN__STD.NTSCStr(r(0)("xx_nome")) & "|' deve essere impostato un valore anche nel filtro A"))
                            Return False
                        End If
                        ' Field types 3 to 7 need a numeric bound and type 8 needs a date; other
                        ' types are accepted as typed. E.g. a DA value of "abc" on a type 5 field
                        ' fails here.
                        Select Case CLN__STD.NTSCInt(r(0)("cb_tipocampo").ToString)
                            Case 3, 4, 5, 6, 7
                                If Not IsNumeric(CLN__STD.NTSCStr(dsFiltri.Tables("FILTRI1").Rows(nIdx)("xx_valoreda"))) Then
                                    oApp.MsgBoxErr(oApp.Tr(Me, 128735523533622000, "Nel filtro DA '|" & _
                                                          CLN__STD.NTSCStr(r(0)("xx_nome")) & "|' sono ammessi solo numeri"))
                                    Return False
                                End If
                            Case 8
                                If Not IsDate(CLN__STD.NTSCStr(dsFiltri.Tables("FILTRI1").Rows(nIdx)("xx_valoreda"))) Then
                                    oApp.MsgBoxErr(oApp.Tr(Me, 128492077570882500, "Nel filtro DA '|" & _
                                                          CLN__STD.NTSCStr(r(0)("xx_nome")) & "|' sono ammesse solo date"))
                                    Return False
                                End If
                        End Select
                    End If
                    ' The same checks are mirrored for the A bound, so a row passes only with both
                    ' bounds filled and both valid for the field type.
                    If CLN__STD.NTSCStr(dsFiltri.Tables("FILTRI1").Rows(nIdx)("xx_valorea")) <> "" Then
                        r = dttCampi.Select("cb_nomcampo = " & CLN__STD.CStrSQL(dsFiltri.Tables("FILTRI1").Rows(nIdx)("xx_nome")))
                        If CLN__STD.NTSCStr(dsFiltri.Tables("FILTRI1").Rows(nIdx)("xx_valoreda")) = "" Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128584506055937500, "Se impostato un valore nel filtro A '|" & _
                                                  CLN__STD.NTSCStr(r(0)("xx_nome")) & "|' deve essere impostato un valore anche nel filtro DA"))
                            Return False
                        End If
                        Select Case CLN__STD.NTSCInt(r(0)("cb_tipocampo").ToString)
                            Case 3, 4, 5, 6, 7
                                If Not IsNumeric(CLN__STD.NTSCStr(dsFiltri.Tables("FILTRI1").Rows(nIdx)("xx_valorea"))) Then
                                    oApp.MsgBoxErr(oApp.Tr(Me, 128584503331406250, "Nel filtro A '|" & _
                                                          CLN__STD.NTSCStr(r(0)("xx_nome")) & "|' sono ammessi solo numeri"))
                                    Return False
                                End If
                            Case 8
                                If Not IsDate(CLN__STD.NTSCStr(dsFiltri.Tables("FILTRI1").Rows(nIdx)("xx_valorea"))) Then
                                    oApp.MsgBoxErr(oApp.Tr(Me, 128584503236718750, "Nel filtro A '|" & _
                                                          CLN__STD.NTSCStr(r(0)("xx_nome")) & "|' sono ammesse solo date"))
                                    Return False
                                End If
                        End Select
                    End If
                End If
            Next
            ' Commits the blanking of placeholder rows; this is only reached when every row
            ' passed.
            dsFiltri.Tables("FILTRI1").AcceptChanges()
            Return True

        Catch ex As Exception
            Dim i As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub cmdLock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLock.Click
        Try
            ' Toggles whether the field-name column of the filter grid can be edited, then returns
            ' focus to the grid.
            xx_nome.Enabled = Not xx_nome.Enabled
            grvFiltri1.Focus()
        Catch ex As Exception
            Dim i As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Gestisco la valorizzazione dei campi presenti nella griglia dei Filtri 1
    ''' </summary>
    Public Overridable Function CreaDatatableFiltri() As Boolean
        Dim dRw() As DataRow = Nothing
        Dim k As Integer = 0
        Dim strV() As String = Nothing
        Dim strRecent As String = ""
        Try
            ' Mi vado a creare la struttura del DataTable
            dsFiltri.Tables.Add("FILTRI1")
            dsFiltri.Tables("FILTRI1").Columns.Add("xx_nome", GetType(String))
            dsFiltri.Tables("FILTRI1").Columns.Add("xx_valoreda", GetType(String))
            dsFiltri.Tables("FILTRI1").Columns.Add("xx_valorea", GetType(String))

            ' 15 Righe
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            ' Each of the 15 rows starts with dttCampi's "." entry, which must exist; otherwise
            ' dRw(0) throws and the method returns False.
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dRw = dttCampi.Select("cb_nomcampo = '.'")
            dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {dRw(0)("cb_nomcampo").ToString(), "", ""})
            dsFiltri.AcceptChanges()

            ' Valuto se nel memory file sono presenti valori da impostare come di default nei filtri
            strRecent = CLN__STD.NTSCStr(oMenu.GetSettingBus("BNCSSTAA", "RECENT", ".", "Filtri1", "", " ", ""))
            If strRecent.Trim.Length > 0 Then
                strV = strRecent.Split(";"c)
                For k = 0 To strV.Length - 1
                    ' Entries fill rows by position, and blank entries keep ".". The exit after
                    ' assigning k = 11 limits restoration to the first 12 entries; e.g. a list of
                    ' 15 names sets rows 0 to 11 only.
                    If strV(k).Trim <> "" Then dsFiltri.Tables("FILTRI1").Rows(k)("xx_nome") = strV(k)
                    If k > 10 Then Exit For
                Next
            End If

            ' Accepts the restored names so they are not treated as pending edits.
            dsFiltri.AcceptChanges()
            Return True

        Catch ex As Exception
            Dim i As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

#End Region

#Region "CONTROLLI BINDING FILTRI 1"
    '&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&
    '*******************************************************************************************
    'Controlli che si mantengono allineati al nome del cursore

#End Region

End Class
