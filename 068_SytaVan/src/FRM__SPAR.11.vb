' Prints the saved print setup currently selected in the form. Stampa first checks the relational
' expression and the field, operator and value entries through oCleSpar, then reads the report
' file and title from the PARSTAG row at dcSpar.Position. It opens the report handles through
' oMenu.ReportPEInit and, for each handle, builds a record selection formula from three parts: the
' report's own formula, a filter built from up to 15 field/operator/value triples, and a condition
' on the current company code. It then sets the FILTRO1..FILTRO15 and name formulas and runs the
' report. Exceptions are handed to CLN__STD.GestError and are not rethrown.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Math
Imports DevExpress
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Partial Public Class FRM__SPAR
    Inherits FRM__CHIL

#Region " Metodi"

    ''' <summary>
    ''' nDestin is passed unchanged to ReportPEInit as the output destination. Every validation
    ''' failure, missing setup or missing report name ends the method without printing, and the
    ''' Finally block still runs.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)

        Dim npz As Integer = 0
        Dim TotPz As Integer

        Dim nRetCode As Integer

        Dim cNomeRpt As String = ""
        Dim cFiltro As String = ""
        Dim cAlias As String = ""
        Dim cNomeStam As String = ""


        Dim aRep As Object
        Dim nConta As Integer

        Dim drWork As DataRow
        Dim cAliasEx As String = ""
        Dim cSelEx As String = ""
        Dim cSelezioneCorr As String = ""

        Try


            ' Called before any control text is read, because all later checks and formulas take
            ' their values from the editors' Text properties.
            ValidaLastControl()


            ' Disabled before the first early exit, so each way out, including Exit Sub, passes
            ' through the Finally block that decides whether it comes back on.
            tlbCambioDitta.Enabled = False

            ' Both guards matter, because every later read indexes the PARSTAG table by
            ' dcSpar.Position.
            If cbParstag.Text = "" Then Exit Sub
            If dsSpar.Tables("PARSTAG").Rows.Count = 0 Then Exit Sub


            ' The relational expression is checked on its own before the per-field values; a False
            ' result stops the print.
            If Not oCleSpar.ControllaCoerenzaWhere(edPz_strOprel.Text) Then
                Exit Sub
            End If

            'Controllo valore campo ( in caso di importazione erronea )
            If Not oCleSpar.ControllaValoreCampo(cbParstag.Text, _
                                                            cbPz_Op1.Text, cbPz_Op2.Text, cbPz_Op3.Text, _
                                                            cbPz_Op4.Text, cbPz_Op5.Text, cbPz_Op6.Text, _
                                                            cbPz_Op7.Text, cbPz_Op8.Text, cbPz_Op9.Text, _
                                                            cbPz_Op10.Text, edPz_Descam1.Text, edPz_Descam2.Text, _
                                                            edPz_Descam3.Text, edPz_Descam4.Text, edPz_Descam5.Text, _
                                                            edPz_Descam6.Text, edPz_Descam7.Text, edPz_Descam8.Text, _
                                                            edPz_Descam9.Text, edPz_Descam10.Text, edPz_Val1.Text, _
                                                            edPz_Val2.Text, edPz_Val3.Text, edPz_Val4.Text, _
                                                            edPz_Val5.Text, edPz_Val6.Text, edPz_Val7.Text, _
                                                            edPz_Val8.Text, edPz_Val9.Text, edPz_Val10.Text, _
                                                        cbPz_Op11.Text, cbPz_Op12.Text, cbPz_Op13.Text, _
                                                            cbPz_Op14.Text, cbPz_Op15.Text, edPz_Descam11.Text, _
                                                            edPz_Descam12.Text, edPz_Descam13.Text, edPz_Descam14.Text, _
                                                            edPz_Descam15.Text, edPz_Val11.Text, _
                                                            edPz_Val12.Text, edPz_Val13.Text, edPz_Val14.Text, _
                                                            edPz_Val15.Text) Then
                Exit Sub
            End If

            ' A second, separate check covers the five "s" groups of operator, description and
            ' value, which are not part of the fifteen main groups passed above.
            If Not oCleSpar.ControllaValoreCampoS(cbParstag.Text, _
                                                            cbPz_Ops1.Text, cbPz_Ops2.Text, cbPz_Ops3.Text, _
                                                            cbPz_Ops4.Text, cbPz_Ops5.Text, edPz_Descams1.Text, _
                                                            edPz_Descams2.Text, edPz_Descams3.Text, edPz_Descams4.Text, _
                                                             edPz_Descams5.Text, edPz_Vals1.Text, edPz_Vals2.Text, _
                                                            edPz_Vals3.Text, edPz_Vals4.Text, edPz_Vals5.Text) Then
                Exit Sub
            End If

            ' A report is produced only when Pz_Nomrpt is neither DBNull nor an empty string after
            ' conversion; otherwise the method does nothing.
            If (CLN__STD.NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Nomrpt")) <> "") _
                    And Not (dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Nomrpt") Is System.DBNull.Value) Then


                cNomeRpt = CLN__STD.NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Nomrpt"))
                cNomeStam = CLN__STD.NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Titstam"))


                ' Applies only when CrpeVersion converts to 16. A Pz_TipoN column equal to 11 in
                ' any of the 15 slots stops the print with a message before any report is opened.
                ' For example, Pz_Tipo3 = 11 gives a message naming field 3.
                If CLN__STD.NTSCDec(oMenu.CrpeVersion) = 16 Then

                    For npz = 1 To 15

                        If CLN__STD.NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Tipo" & npz.ToString())) = 11 Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 129271190749720718, "Attenzione!" & vbCrLf & "Il campo '|" & npz.ToString() & "|' è di tipo 'Memo'." & vbCrLf & "La run-time di Crystal Report corrente non ne permette la stampa."))
                            Exit Sub
                        End If

                    Next

                End If

                cFiltro = ""

                ' The report folder is "Reports" followed by the trimmed Pz_Codform; for example,
                ' Pz_Codform "01 " gives "Reports01". A Nothing result means no report could be
                ' prepared, so the method exits.
                aRep = oMenu.ReportPEInit(DittaCorrente, Me, "BS--SPAR", "Reports" & CLN__STD.NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Codform")).Trim, " ", 0, nDestin, cNomeRpt, False, cNomeStam, False)
                If aRep Is Nothing Then
                    Exit Sub
                End If

                ' aRep is used as a two-dimensional array, and row 0 of each column holds a report
                ' handle. Every PE call inside the loop targets that handle, so the selection and
                ' formulas are rebuilt separately for each report.
                For nConta = LBound(aRep, 2) To UBound(aRep, 2)

                    'RicavoAlias nella formula di selezione del Record
                    cAlias = oMenu.PEGetFormula(CLN__STD.NTSCInt(CType(aRep, Array).GetValue(0, nConta)), "MAINTAB")

                    ' The filter path is taken when at least one of the 15 description fields has
                    ' text. Otherwise only the company condition is applied, and only when an
                    ' alias was found.
                    If edPz_Descam1.Text <> "" Or edPz_Descam2.Text <> "" Or edPz_Descam3.Text <> "" Or edPz_Descam4.Text <> "" Or edPz_Descam5.Text <> "" Or edPz_Descam6.Text <> "" Or edPz_Descam7.Text <> "" Or edPz_Descam8.Text <> "" Or edPz_Descam9.Text <> "" Or edPz_Descam10.Text <> "" Or edPz_Descam11.Text <> "" Or edPz_Descam12.Text <> "" Or edPz_Descam13.Text <> "" Or edPz_Descam14.Text <> "" Or edPz_Descam15.Text <> "" Then

                        ' The row supplies the column types and column names for slots 1..15,
                        ' passed in the same slot order as the value and operator texts.
                        drWork = dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)

                        'Creo la formula di selezione temporanea solo se modificata una tabella primaria
                        cAliasEx = oCleSpar.CreateSelectionFormula(edPz_strOprel.Text, _
                                                                edPz_Val1.Text, edPz_Val2.Text, edPz_Val3.Text, _
                                                                edPz_Val4.Text, edPz_Val5.Text, edPz_Val6.Text, _
                                                                edPz_Val7.Text, edPz_Val8.Text, edPz_Val9.Text, _
                                                                edPz_Val10.Text, edPz_Val11.Text, _
                                                                edPz_Val12.Text, edPz_Val13.Text, edPz_Val14.Text, _
                                                                edPz_Val15.Text, _
                                                                CLN__STD.NTSCInt(drWork("Pz_Tipo1")), CLN__STD.NTSCInt(drWork("Pz_Tipo2")), _
                                                                CLN__STD.NTSCInt(drWork("Pz_Tipo3")), CLN__STD.NTSCInt(drWork("Pz_Tipo4")), _
                                                                CLN__STD.NTSCInt(drWork("Pz_Tipo5")), CLN__STD.NTSCInt(drWork("Pz_Tipo6")), _
                                                                CLN__STD.NTSCInt(drWork("Pz_Tipo7")), CLN__STD.NTSCInt(drWork("Pz_Tipo8")), _
                                                                CLN__STD.NTSCInt(drWork("Pz_Tipo9")), CLN__STD.NTSCInt(drWork("Pz_Tipo10")), _
                                                                CLN__STD.NTSCInt(drWork("Pz_Tipo11")), CLN__STD.NTSCInt(drWork("Pz_Tipo12")), _
                                                                CLN__STD.NTSCInt(drWork("Pz_Tipo13")), CLN__STD.NTSCInt(drWork("Pz_Tipo14")), _
                                                                CLN__STD.NTSCInt(drWork("Pz_Tipo15")), _
                                                                CLN__STD.NTSCStr(drWork("Pz_Column1")), CLN__STD.NTSCStr(drWork("Pz_Column2")), _
                                                                CLN__STD.NTSCStr(drWork("Pz_Column3")), CLN__STD.NTSCStr(drWork("Pz_Column4")), _
                                                                CLN__STD.NTSCStr(drWork("Pz_Column5")), CLN__STD.NTSCStr(drWork("Pz_Column6")), _
                                                                CLN__STD.NTSCStr(drWork("Pz_Column7")), CLN__STD.NTSCStr(drWork("Pz_Column8")), _
                                                                CLN__STD.NTSCStr(drWork("Pz_Column9")), CLN__STD.NTSCStr(drWork("Pz_Column10")), _
                                                                CLN__STD.NTSCStr(drWork("Pz_Column11")), CLN__STD.NTSCStr(drWork("Pz_Column12")), _
                                                                CLN__STD.NTSCStr(drWork("Pz_Column13")), CLN__STD.NTSCStr(drWork("Pz_Column14")), _
                                                                CLN__STD.NTSCStr(drWork("Pz_Column15")), _
                                                            cbPz_Op1.Text, cbPz_Op2.Text, cbPz_Op3.Text, cbPz_Op4.Text, _
                                                            cbPz_Op5.Text, cbPz_Op6.Text, cbPz_Op7.Text, cbPz_Op8.Text, _
                                                            cbPz_Op9.Text, cbPz_Op10.Text, cbPz_Op11.Text, cbPz_Op12.Text, _
                                                            cbPz_Op13.Text, cbPz_Op14.Text, cbPz_Op15.Text)

                        drWork = Nothing

                        'RicavoAlias e selezione nella formula di selezione del Record
                        cSelEx = oMenu.PEGetSelectionFormula(CLN__STD.NTSCInt(CType(aRep, Array).GetValue(0, nConta)))

                        'determino la selezione corrente

                        If cSelEx <> "" Then
                            ' Worked example: cSelEx "{a.x} > 0", cAliasEx "{a.y} = 'K'", alias
                            ' "a" and company "X" give "( {a.x} > 0" CRLF " ) AND ( {a.y} = 'K' )
                            ' And ({a.codditt} = 'X')".
                            cSelezioneCorr = "( " & cSelEx & Chr(13) & Chr(10) & " ) AND ( "
                        Else
                            ' With no existing formula, the bracket is left open here and is
                            ' closed by the next step. With no filter either, the result is "( "
                            ' CRLF "1 = 1 )".
                            cSelezioneCorr = "( " & cSelEx & Chr(13) & Chr(10)
                        End If

                        If cAliasEx <> "" Then
                            cSelezioneCorr = cSelezioneCorr & cAliasEx & " )"
                        Else
                            ' With no filter formula the bracket is closed on a condition that always
                            ' holds.
                            cSelezioneCorr = cSelezioneCorr & "1 = 1 )"
                        End If

                        ' The company condition is appended outside the bracketed part, so it
                        ' restricts both the report's own selection and the user filter.
                        If cAlias <> "" Then
                            cSelezioneCorr = cSelezioneCorr & " And ({" & cAlias & _
                                ".codditt} = '" & DittaCorrente & "')"
                        End If

                        ' The report-name comparison ignores case. For this report, rows whose
                        ' anagra.codditt is null are also kept alongside those of the current
                        ' company.
                        If UCase(cNomeRpt) = "PAR0010.RPT" Then
                            cSelezioneCorr = cSelezioneCorr & " And (IsNull({anagra.codditt}) Or {anagra.codditt} = '" & DittaCorrente & "')"
                        End If

                        nRetCode = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(CType(aRep, Array).GetValue(0, nConta)), cSelezioneCorr)

                    Else

                        ' Without filter text, the report's formula is changed only when an alias
                        ' exists. The company condition comes first and any existing selection is
                        ' ANDed after it; with no alias, the report keeps its own selection
                        ' unchanged.
                        If cAlias <> "" Then
                            cSelezioneCorr = "({" & cAlias & ".codditt} = '" & DittaCorrente & "')"

                            If UCase(cNomeRpt) = "PAR0010.RPT" Then
                                cSelezioneCorr = cSelezioneCorr & " And (IsNull({anagra.codditt}) Or {anagra.codditt} = '" & DittaCorrente & "')"
                            End If

                            cSelEx = oMenu.PEGetSelectionFormula(CLN__STD.NTSCInt(CType(aRep, Array).GetValue(0, nConta)))
                            If cSelEx <> "" Then
                                cSelezioneCorr = cSelezioneCorr & " AND ( " & cSelEx & " ) "
                            End If

                            nRetCode = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(CType(aRep, Array).GetValue(0, nConta)), cSelezioneCorr)
                        End If

                    End If


                    'Setto le formule
                    For TotPz = 0 To 14
                        ' Slots are numbered from 1, so TotPz 0 sets "FILTRO1" and TotPz 14 sets
                        ' "FILTRO15". A slot whose getPz_Val is empty leaves that report formula
                        ' as the report defines it.
                        If getPz_Val(TotPz + 1) <> "" Then
                            oMenu.PESetFormula(CLN__STD.NTSCInt(CType(aRep, Array).GetValue(0, nConta)), "FILTRO" & Trim(CLN__STD.NTSCStr(TotPz + 1)), _
                                                                             CLN__STD.ConvStrRpt(getPz_Val(TotPz + 1)))

                        End If
                    Next
                    ' FORMSTAMPA receives only the first word of the selected setup text, as
                    ' returned by PrimaParola, converted for the report.
                    oMenu.PESetFormula(CLN__STD.NTSCInt(CType(aRep, Array).GetValue(0, nConta)), "FORMSTAMPA", CLN__STD.ConvStrRpt(Trim(oCleSpar.PrimaParola(cbParstag.Text))))
                    oMenu.PESetFormula(CLN__STD.NTSCInt(CType(aRep, Array).GetValue(0, nConta)), "NOMESTAMPA", CLN__STD.ConvStrRpt(cNomeStam))
                    oMenu.PESetFormula(CLN__STD.NTSCInt(CType(aRep, Array).GetValue(0, nConta)), "FILESTAMPA", CLN__STD.ConvStrRpt(cNomeRpt))


                    ' The report is run only after its selection and all formulas have been set,
                    ' once per handle in the array.
                    nRetCode = oMenu.ReportPEVai(CLN__STD.NTSCInt(CType(aRep, Array).GetValue(0, nConta)))

                Next

            End If

        Catch ex As Exception
            ' Any exception, including one raised partway through the handle loop, is reported
            ' through GestError. The remaining handles are not printed.
            Dim cErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            ' The company-change button is re-enabled whenever bAnagen is set, whatever way
            ' the method ends.
            If bAnagen Then
                tlbCambioDitta.Enabled = True
            End If

        End Try

    End Sub

#End Region


End Class
