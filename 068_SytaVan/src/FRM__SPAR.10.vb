' Partial form code that turns the filter editors into a readable filter description, loads the
' selected company, and reads or writes filter values and columns of the current PARSTAG row by
' number. Filter text and operator combo indexes are passed to oCleSpar, which builds the
' description shown in edDisplayfiltri or edDisplayfiltriS. The numbered getters and setters let
' callers reach one of fifteen main editors, or five in the S set, without naming the control. The
' PARSTAG helpers, posiziona, abilitaToolbar and resettaRiga all work on the row at
' dcSpar.Position, so positioning must come first. Every method passes exceptions to GestError.
Imports System.Data.SqlClient
Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__SQL
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors

Partial Class FRM__SPAR
    Inherits FRM__CHIL

    ''' <summary>
    ''' Returns True once the description is built; if anything throws, the error goes to GestError
    ''' and the function falls through to its default False.
    ''' </summary>
    Public Overridable Function Espandifiltri() As Boolean

        Try

            ' Arguments follow the parameter order of oCleSpar.EspandiFiltri: operators 1 to 10,
            ' descriptions 1 to 10 and values 1 to 10, then operators, descriptions and values 11
            ' to 15. Reordering them would silently pair a value with the wrong field. Combo
            ' indexes go through NTSCInt, so an unselected combo passes its SelectedIndex of -1 as
            ' an integer.
            Me.edDisplayfiltri.Text = oCleSpar.EspandiFiltri(Me.edPz_strOprel.Text, NTSCInt(Me.cbPz_Op1.SelectedIndex), NTSCInt(Me.cbPz_Op2.SelectedIndex),
                                                             NTSCInt(Me.cbPz_Op3.SelectedIndex), NTSCInt(Me.cbPz_Op4.SelectedIndex), NTSCInt(Me.cbPz_Op5.SelectedIndex),
                                                             NTSCInt(Me.cbPz_Op6.SelectedIndex), NTSCInt(Me.cbPz_Op7.SelectedIndex), NTSCInt(Me.cbPz_Op8.SelectedIndex),
                                                             NTSCInt(Me.cbPz_Op9.SelectedIndex), NTSCInt(Me.cbPz_Op10.SelectedIndex), Me.edPz_Descam1.Text,
                                                             Me.edPz_Descam2.Text, Me.edPz_Descam3.Text, Me.edPz_Descam4.Text, Me.edPz_Descam5.Text,
                                                             Me.edPz_Descam6.Text, Me.edPz_Descam7.Text, Me.edPz_Descam8.Text, Me.edPz_Descam9.Text,
                                                             Me.edPz_Descam10.Text, Me.edPz_Val1.Text, Me.edPz_Val2.Text, Me.edPz_Val3.Text, Me.edPz_Val4.Text,
                                                             Me.edPz_Val5.Text, Me.edPz_Val6.Text, Me.edPz_Val7.Text, Me.edPz_Val8.Text, Me.edPz_Val9.Text,
                                                             Me.edPz_Val10.Text, NTSCInt(Me.cbPz_Op11.SelectedIndex), NTSCInt(Me.cbPz_Op12.SelectedIndex),
                                                             NTSCInt(Me.cbPz_Op13.SelectedIndex), NTSCInt(Me.cbPz_Op14.SelectedIndex), NTSCInt(Me.cbPz_Op15.SelectedIndex),
                                                             Me.edPz_Descam11.Text, Me.edPz_Descam12.Text, Me.edPz_Descam13.Text, Me.edPz_Descam14.Text,
                                                             Me.edPz_Descam15.Text, Me.edPz_Val11.Text, Me.edPz_Val12.Text, Me.edPz_Val13.Text, Me.edPz_Val14.Text,
                                                             Me.edPz_Val15.Text)

            Return True

        Catch ex As Exception

            GestError(ex, Me)

        End Try

    End Function

    ''' <summary>
    ''' Same pattern as Espandifiltri for the five S filters: the relation string, five operator
    ''' indexes, five descriptions and five values, in that order.
    ''' </summary>
    Public Overridable Function EspandifiltriS() As Boolean

        Try

            Me.edDisplayfiltriS.Text = oCleSpar.EspandiFiltriS(Me.edPz_strOprel2.Text, NTSCInt(Me.cbPz_Ops1.SelectedIndex), NTSCInt(Me.cbPz_Ops2.SelectedIndex), NTSCInt(Me.cbPz_Ops3.SelectedIndex),
                                                             NTSCInt(Me.cbPz_Ops4.SelectedIndex), NTSCInt(Me.cbPz_Ops5.SelectedIndex), Me.edPz_Descams1.Text, Me.edPz_Descams2.Text,
                                                             Me.edPz_Descams3.Text, Me.edPz_Descams4.Text, Me.edPz_Descams5.Text, Me.edPz_Vals1.Text, Me.edPz_Vals2.Text,
                                                             Me.edPz_Vals3.Text, Me.edPz_Vals4.Text, Me.edPz_Vals5.Text)

            Return True

        Catch ex As Exception

            GestError(ex, Me)

        End Try

    End Function


    ''' <summary>
    ''' Picks the company through oMenu.CambioDitta, shows or hides the company change button, loads
    ''' company data into oCleSpar, then updates the caption and applies default values.
    ''' </summary>
    Public Overridable Sub LeggiDatiDitta()

        Dim bOk As Boolean = False

        Dim dtFine As Date = Nothing

        Try

            ' bAnagen starts False on every call, and bOk starts False. Both are read after
            ' CambioDitta to decide the button state.
            Me.bAnagen = False

            Me.DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BN__SPAR", "", Me.Moduli, Me.ModuliExt, Me.ModuliSup, Me.ModuliSupExt, Me.ModuliPtn,
                                                 Me.ModuliPtnExt, Me.bAnagen, bOk)

            If Me.DittaCorrente = "" Then Me.Close()

            ' The change-company button stays hidden and disabled unless both flags are True.
            If Not Me.bAnagen Or Not bOk Then

                tlbCambioDitta.Enabled = False
                tlbCambioDitta.Visible = False

            Else

                GctlSetVisEnab(tlbCambioDitta, True)

            End If

            ' The company data is loaded into oCleSpar before the caption and defaults, and a
            ' False result closes the form.
            If Not oCleSpar.LeggiDatiDitta(DittaCorrente) Then Me.Close()

            Me.Text = oMenu.SetCaptionDitt(DittaCorrente, Me.Text)

            ' Default values are applied only after the company has been loaded.
            GctlApplicaDefaultValue(False)

        Catch ex As Exception

            GestError(ex, Me)

        End Try

    End Sub

    ''' <summary>
    ''' Maps a number from 1 to 15 onto edPz_ValN and returns its text. For example, i = 7 returns
    ''' edPz_Val7.Text. Any other number, such as 0 or 16, matches no case and returns "".
    ''' </summary>
    Public Overridable Function getPz_Val(ByVal i As Integer) As String

        Dim ret As String = ""

        Try

            Select Case i

                Case 1
                    ret = Me.edPz_Val1.Text
                Case 2
                    ret = Me.edPz_Val2.Text
                Case 3
                    ret = Me.edPz_Val3.Text
                Case 4
                    ret = Me.edPz_Val4.Text
                Case 5
                    ret = Me.edPz_Val5.Text
                Case 6
                    ret = Me.edPz_Val6.Text
                Case 7
                    ret = Me.edPz_Val7.Text
                Case 8
                    ret = Me.edPz_Val8.Text
                Case 9
                    ret = Me.edPz_Val9.Text
                Case 10
                    ret = Me.edPz_Val10.Text
                Case 11
                    ret = Me.edPz_Val11.Text
                Case 12
                    ret = Me.edPz_Val12.Text
                Case 13
                    ret = Me.edPz_Val13.Text
                Case 14
                    ret = Me.edPz_Val14.Text
                Case 15
                    ret = Me.edPz_Val15.Text

            End Select

        Catch ex As Exception

            GestError(ex, Me)

        End Try

        Return ret

    End Function


    ''' <summary>
    ''' Same lookup for the S editors, valid from 1 to 5. Any other number returns "".
    ''' </summary>
    Public Overridable Function getPz_ValS(ByVal i As Integer) As String

        Dim ret As String = ""

        Try

            Select Case i

                Case 1
                    ret = Me.edPz_Vals1.Text
                Case 2
                    ret = Me.edPz_Vals2.Text
                Case 3
                    ret = Me.edPz_Vals3.Text
                Case 4
                    ret = Me.edPz_Vals4.Text
                Case 5
                    ret = Me.edPz_Vals5.Text

            End Select

        Catch ex As Exception

            GestError(ex, Me)

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Copies NTSZOOM.strIn into the NTSTextDB of editor i (1 to 15), so NTSZOOM.strIn must already
    ''' hold the value before the call. Out-of-range numbers change nothing.
    ''' </summary>
    Public Overridable Sub setPz_Val(ByVal i As Integer)

        Try

            Select Case i

                Case 1
                    Me.edPz_Val1.NTSTextDB = NTSZOOM.strIn
                Case 2
                    Me.edPz_Val2.NTSTextDB = NTSZOOM.strIn
                Case 3
                    Me.edPz_Val3.NTSTextDB = NTSZOOM.strIn
                Case 4
                    Me.edPz_Val4.NTSTextDB = NTSZOOM.strIn
                Case 5
                    Me.edPz_Val5.NTSTextDB = NTSZOOM.strIn
                Case 6
                    Me.edPz_Val6.NTSTextDB = NTSZOOM.strIn
                Case 7
                    Me.edPz_Val7.NTSTextDB = NTSZOOM.strIn
                Case 8
                    Me.edPz_Val8.NTSTextDB = NTSZOOM.strIn
                Case 9
                    Me.edPz_Val9.NTSTextDB = NTSZOOM.strIn
                Case 10
                    Me.edPz_Val10.NTSTextDB = NTSZOOM.strIn
                Case 11
                    Me.edPz_Val11.NTSTextDB = NTSZOOM.strIn
                Case 12
                    Me.edPz_Val12.NTSTextDB = NTSZOOM.strIn
                Case 13
                    Me.edPz_Val13.NTSTextDB = NTSZOOM.strIn
                Case 14
                    Me.edPz_Val14.NTSTextDB = NTSZOOM.strIn
                Case 15
                    Me.edPz_Val15.NTSTextDB = NTSZOOM.strIn

            End Select

        Catch ex As Exception

            GestError(ex, Me)

        End Try

    End Sub


    ''' <summary>
    ''' S counterpart of setPz_Val: copies NTSZOOM.strIn into edPz_ValsN for i from 1 to 5 and
    ''' ignores other numbers.
    ''' </summary>
    Public Overridable Sub setPz_ValS(ByVal i As Integer)

        Try

            Select Case i

                Case 1
                    Me.edPz_Vals1.NTSTextDB = NTSZOOM.strIn
                Case 2
                    Me.edPz_Vals2.NTSTextDB = NTSZOOM.strIn
                Case 3
                    Me.edPz_Vals3.NTSTextDB = NTSZOOM.strIn
                Case 4
                    Me.edPz_Vals4.NTSTextDB = NTSZOOM.strIn
                Case 5
                    Me.edPz_Vals5.NTSTextDB = NTSZOOM.strIn

            End Select

        Catch ex As Exception

            GestError(ex, Me)

        End Try

    End Sub


    ''' <summary>
    ''' Reads column Pz_ColumnN of the PARSTAG row whose index equals dcSpar.Position. The binding
    ''' position is used directly as the table row index. With no current row, Rows(-1) throws,
    ''' GestError reports it, and "" is returned. Numbers outside 1 to 15 also return "".
    ''' </summary>
    Public Overridable Function getPz_Column(ByVal i As Integer) As String

        Dim ret As String = ""

        Try

            Select Case i

                Case 1
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column1"))
                Case 2
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column2"))
                Case 3
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column3"))
                Case 4
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column4"))
                Case 5
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column5"))
                Case 6
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column6"))
                Case 7
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column7"))
                Case 8
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column8"))
                Case 9
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column9"))
                Case 10
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column10"))
                Case 11
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column11"))
                Case 12
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column12"))
                Case 13
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column13"))
                Case 14
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column14"))
                Case 15
                    ret = NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Column15"))

            End Select

        Catch ex As Exception

            GestError(ex, Me)

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Builds the column name from the number, so i = 3 reads "Pz_Columns3". A number with no
    ''' matching column throws. After GestError the function returns Nothing rather than "", because
    ''' the catch path has no Return.
    ''' </summary>
    Public Overridable Function getPz_ColumnS(ByVal i As Integer) As String

        Try

            Return NTSCStr(dsSpar.Tables("PARSTAG").Rows(Me.dcSpar.Position)("Pz_Columns" & i.ToString))


        Catch ex As Exception

            GestError(ex, Me)

        End Try

    End Function

    ''' <summary>
    ''' Scans the binding list in order and moves to the first row whose Pz_Codform text equals
    ''' strCod exactly. If nothing matches, the position stays where it was. nCurrentCodForm is set
    ''' from strCod in either case.
    ''' </summary>
    Public Overridable Sub posiziona(ByVal strCod As String)

        Try

            For i As Integer = 0 To dcSpar.List.Count - 1

                If CType(dcSpar.Item(i), DataRowView)("Pz_Codform").ToString = strCod Then

                    dcSpar.Position = i

                    Exit For

                End If

            Next

            Me.oCleSpar.nCurrentCodForm = NTSCInt(strCod)

        Catch ex As Exception

            GestError(ex, Me)

        End Try

    End Sub

    ''' <summary>
    ''' Enables toolbar buttons according to the current row's SQL text and report name. With no
    ''' current row it does nothing.
    ''' </summary>
    Public Overridable Sub abilitaToolbar()

        Dim strSql As String = ""

        Try

            If dcSpar.Position = -1 Then Exit Sub

            ' An empty or DBNull Pz_Sqlsql enables print preview and printer setup, and disables
            ' grid printing and processing.
            If dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Sqlsql") Is System.DBNull.Value Or _
                dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Sqlsql").ToString = "" Then
                tlbStampaVideo.Enabled = True
                tlbImpostaStampante.Enabled = True
                tlbStampaGriglia.Enabled = False
                tlbElabora.Enabled = False
            Else
                strSql = dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Sqlsql").ToString
                ' The SQL is upper-cased and each "(" is replaced by a space, so a statement such
                ' as "x(DELETE FROM t" becomes "X DELETE FROM T" and is caught by the " DELETE "
                ' search. Text that starts with INSERT, UPDATE or DELETE is also caught. A plain
                ' "select * from t" matches none of these tests, so it gets preview, printer setup
                ' and grid printing. A matched statement gets only tlbElabora.
                If Not (strSql.ToUpper.Replace("(", " ").IndexOf(" INSERT ") > -1 Or _
                    strSql.ToUpper.Replace("(", " ").IndexOf(" UPDATE ") > -1 Or _
                    strSql.ToUpper.Replace("(", " ").IndexOf(" DELETE ") > -1 Or _
                    strSql.ToUpper.StartsWith("INSERT") Or _
                    strSql.ToUpper.StartsWith("UPDATE") Or _
                    strSql.ToUpper.StartsWith("DELETE")) Then
                    tlbStampaVideo.Enabled = True
                    tlbImpostaStampante.Enabled = True
                    tlbStampaGriglia.Enabled = True
                    tlbElabora.Enabled = False
                Else
                    tlbStampaVideo.Enabled = False
                    tlbImpostaStampante.Enabled = False
                    tlbStampaGriglia.Enabled = False
                    tlbElabora.Enabled = True
                End If
            End If

            ' Runs after the SQL branch and overrides the state of tlbStampaVideo. A blank report
            ' name disables both print buttons. Otherwise their state is handed to GctlSetVisEnab.
            If NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Nomrpt")).Trim <> "" Then
                GctlSetVisEnab(tlbStampaVideo, False)
                GctlSetVisEnab(tlbStampa, False)
            Else
                tlbStampaVideo.Enabled = False
                tlbStampa.Enabled = False
            End If

        Catch ex As Exception

            GestError(ex, Me)

        End Try

    End Sub

    ''' <summary>
    ''' Calls RejectChanges on the current PARSTAG row, restoring its last accepted values. With no
    ''' current row it does nothing.
    ''' </summary>
    Public Overridable Sub resettaRiga()

        Try

            If dcSpar.Position = -1 Then Exit Sub

            dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).RejectChanges()


        Catch ex As Exception

            GestError(ex, Me)

        End Try

    End Sub

End Class
