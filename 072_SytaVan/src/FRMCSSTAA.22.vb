' Saves the state of the form's controls into a DataTable and writes such a table back onto the
' form. ComponiDatatable walks the control tree recursively and adds one row for each recognised
' control, holding its value, its lock flag and a running order number. For the filter grid it
' adds two rows for each grid row, one for the from value and one for the to value. ApplicaFiltro
' sets the rules, applies the default table dttDefault, and for a nonzero code loads a saved table
' into dttPersForm through oCleStaa.LeggiFiltro and applies it on top. AggiornaForm does the
' reverse of ComponiDatatable: it finds each control by the name in mo_control and restores its
' value and enabled state. On an exception, each of the three functions passes it to GestError and
' returns the Boolean default, False.
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports DevExpress.XtraGrid.Columns
Imports System.Drawing.Printing

Partial Public Class FRMCSSTAA
    Inherits FRM__CHIL

    ''' <summary>
    ''' dttCampiForm must already have the columns written below. Controls are matched by their
    ''' exact runtime type name. A control whose type name is not listed, such as a panel, falls to
    ''' Case Else and only its children are visited.
    ''' </summary>
    Public Overridable Function ComponiDatatable(ByRef dttCampiForm As DataTable, ByVal oControl As Control) As Boolean

        Try

            Select Case oControl.GetType.ToString

                Case "SytaVan.NTSButton"

                    ' Returning here skips the filter button and also any children it has.
                    If oControl.Name = "cmdApriFiltri" Then Return True

                    ' Rows.Add() with no values appends an empty row, and the last index is then
                    ' filled in. The other cases follow the same pattern.
                    dttCampiForm.Rows.Add()
                    With dttCampiForm.Rows(dttCampiForm.Rows.Count - 1)
                        .Item("xx_descr") = oControl.Text
                        .Item("mo_control") = oControl.Name
                        .Item("mo_valore") = ""
                        ' A disabled control is stored as "S" and an enabled one as "N".
                        ' AggiornaForm enables a control only on "N".
                        .Item("mo_locked") = IIf(oControl.Enabled = True, "N", "S")
                        .Item("xx_tipo") = "NTSButton"
                        ' Rows.Count is read after the row is added, so the order number is
                        ' 1-based. For example, a table holding 3 rows gives the new row 4.
                        .Item("mo_ordin") = dttCampiForm.Rows.Count
                    End With
                    Return True

                Case "SytaVan.NTSTextBoxNum"

                    dttCampiForm.Rows.Add()
                    With dttCampiForm.Rows(dttCampiForm.Rows.Count - 1)
                        .Item("xx_descr") = DirectCast(oControl, NTSTextBoxNum).strNomeCampo
                        ' xx_info keeps the maximum length, read through the common NTSTextBox
                        ' base type.
                        .Item("xx_info") = DirectCast(oControl, NTSTextBox).nMaxLen
                        .Item("mo_control") = oControl.Name
                        .Item("mo_valore") = oControl.Text
                        .Item("mo_locked") = IIf(oControl.Enabled = True, "N", "S")
                        .Item("xx_tipo") = "NTSTextBoxNum"
                        .Item("mo_ordin") = dttCampiForm.Rows.Count
                    End With
                    Return True

                Case "SytaVan.NTSTextBoxStr"

                    dttCampiForm.Rows.Add()
                    With dttCampiForm.Rows(dttCampiForm.Rows.Count - 1)
                        .Item("xx_descr") = DirectCast(oControl, NTSTextBoxStr).strNomeCampo
                        .Item("xx_info") = DirectCast(oControl, NTSTextBox).nMaxLen
                        .Item("mo_control") = oControl.Name
                        .Item("mo_valore") = oControl.Text
                        .Item("mo_locked") = IIf(oControl.Enabled = True, "N", "S")
                        .Item("xx_tipo") = "NTSTextBoxStr"
                        .Item("mo_ordin") = dttCampiForm.Rows.Count
                    End With
                    Return True

                Case "SytaVan.NTSTextBoxData"

                    dttCampiForm.Rows.Add()
                    With dttCampiForm.Rows(dttCampiForm.Rows.Count - 1)
                        .Item("xx_descr") = DirectCast(oControl, NTSTextBoxData).strNomeCampo
                        .Item("mo_control") = oControl.Name
                        .Item("mo_valore") = oControl.Text
                        .Item("mo_locked") = IIf(oControl.Enabled = True, "N", "S")
                        .Item("xx_tipo") = "NTSTextBoxData"
                        .Item("mo_ordin") = dttCampiForm.Rows.Count
                    End With
                    Return True

                Case "SytaVan.NTSMemoBox"

                    dttCampiForm.Rows.Add()
                    With dttCampiForm.Rows(dttCampiForm.Rows.Count - 1)
                        .Item("xx_descr") = DirectCast(oControl, NTSMemoBox).strNomeCampo
                        .Item("mo_control") = oControl.Name
                        .Item("mo_valore") = oControl.Text
                        .Item("mo_locked") = IIf(oControl.Enabled = True, "N", "S")
                        .Item("xx_tipo") = "NTSMemoBox"
                        .Item("mo_ordin") = dttCampiForm.Rows.Count
                    End With
                    Return True

                Case "SytaVan.NTSCheckBox"

                    dttCampiForm.Rows.Add()
                    With dttCampiForm.Rows(dttCampiForm.Rows.Count - 1)
                        .Item("xx_descr") = DirectCast(oControl, NTSCheckBox).strNomeCampo
                        .Item("mo_control") = oControl.Name
                        ' The checked state is stored as -1 or 0. AggiornaForm assigns it straight
                        ' to Checked, where -1 becomes True and 0 becomes False.
                        .Item("mo_valore") = IIf(DirectCast(oControl, NTSCheckBox).Checked = True, -1, 0)
                        .Item("mo_locked") = IIf(oControl.Enabled = True, "N", "S")
                        .Item("xx_tipo") = "NTSCheckBox"
                        .Item("mo_ordin") = dttCampiForm.Rows.Count
                    End With
                    Return True

                Case "SytaVan.NTSComboBox"

                    ' The filter combo itself is left out of the saved state.
                    If oControl.Name = "cbFiltro" Then Return True

                    dttCampiForm.Rows.Add()
                    With dttCampiForm.Rows(dttCampiForm.Rows.Count - 1)
                        .Item("xx_descr") = DirectCast(oControl, NTSComboBox).strNomeCampo
                        .Item("mo_control") = oControl.Name
                        ' SelectedValue may be Nothing. AggiornaForm reads it back through
                        ' NTSCStr.
                        .Item("mo_valore") = DirectCast(oControl, NTSComboBox).SelectedValue
                        .Item("mo_locked") = IIf(oControl.Enabled = True, "N", "S")
                        .Item("xx_tipo") = "NTSComboBox"
                        .Item("mo_ordin") = dttCampiForm.Rows.Count
                    End With
                    Return True

                Case "SytaVan.NTSRadioButton"

                    dttCampiForm.Rows.Add()
                    With dttCampiForm.Rows(dttCampiForm.Rows.Count - 1)
                        .Item("xx_descr") = DirectCast(oControl, NTSRadioButton).strNomeCampo
                        ' xx_info keeps the name of the container holding the radio button, which
                        ' tells apart buttons of different groups.
                        .Item("xx_info") = DirectCast(oControl, NTSRadioButton).Parent.Name
                        .Item("mo_control") = oControl.Name
                        .Item("mo_valore") = IIf(DirectCast(oControl, NTSRadioButton).Checked = True, -1, 0)
                        .Item("mo_locked") = IIf(oControl.Enabled = True, "N", "S")
                        .Item("xx_tipo") = "NTSRadioButton"
                        .Item("mo_ordin") = dttCampiForm.Rows.Count
                    End With
                    Return True

                Case "SytaVan.NTSGrid"

                    Select Case oControl.Name
                        Case "grFiltri1"

                            ' The rows are read from the grvFiltri1 view rather than from
                            ' oControl, so this case only serves the grFiltri1 grid.
                            For i As Integer = 0 To grvFiltri1.RowCount - 1

                                ' Grid rows whose name is "." are not saved.
                                If NTSCStr(grvFiltri1.GetDataRow(i).Item("xx_nome")) = "." Then
                                    Continue For
                                End If

                                dttCampiForm.Rows.Add()
                                ' The field's type is looked up in dttCampi by its name. At least
                                ' one match is needed because dtrCampi(0) is read below; an empty
                                ' result raises an exception that ends in the Catch.
                                Dim dtrCampi() As DataRow = dttCampi.Select("cb_nomcampo = " & CStrSQL(grvFiltri1.GetDataRow(i).Item("xx_nome")))
                                With dttCampiForm.Rows(dttCampiForm.Rows.Count - 1)
                                    ' mo_colkeyname and mo_colkeyvalue let AggiornaForm find the
                                    ' same grid row again, and mo_colvalue names the column to
                                    ' refill. For example, a grid with 2 filter rows yields 4 rows
                                    ' here.
                                    .Item("mo_control") = "grFiltri1"
                                    .Item("mo_colkeyname") = "xx_nome"
                                    .Item("mo_colkeyvalue") = grvFiltri1.GetRowCellValue(i, "xx_nome")
                                    .Item("mo_colvalue") = "xx_valoreda"
                                    .Item("xx_descr") = oApp.Tr(Me, 129182143688273058, "Altri filtri corpo - ") & grvFiltri1.GetRowCellDisplayText(i, "xx_nome") & " (Da)"
                                    .Item("mo_valore") = grvFiltri1.GetRowCellValue(i, "xx_valoreda")
                                    .Item("xx_tipo") = "NTSGridColumn"
                                    .Item("mo_ordin") = dttCampiForm.Rows.Count
                                    ' The field type is saved too, so AggiornaForm can choose how
                                    ' to write the value back.
                                    .Item("xx_info") = dtrCampi(0).Item("cb_tipocampo") 'analizzo la provenienza(tipo del campo perchè non ho la colonna cb_tipocampo() nella griglia
                                End With
                                ' The second row for the same grid row carries the to value from
                                ' xx_valorea.
                                dttCampiForm.Rows.Add()
                                With dttCampiForm.Rows(dttCampiForm.Rows.Count - 1)
                                    .Item("mo_control") = "grFiltri1"
                                    .Item("mo_colkeyname") = "xx_nome"
                                    .Item("mo_colkeyvalue") = grvFiltri1.GetRowCellValue(i, "xx_nome")
                                    .Item("mo_colvalue") = "xx_valorea"
                                    .Item("xx_descr") = oApp.Tr(Me, 129181522451445167, "Altri filtri corpo - ") & grvFiltri1.GetRowCellDisplayText(i, "xx_nome") & " (A)"
                                    .Item("mo_valore") = grvFiltri1.GetRowCellValue(i, "xx_valorea")
                                    .Item("xx_tipo") = "NTSGridColumn"
                                    .Item("mo_ordin") = dttCampiForm.Rows.Count
                                    .Item("xx_info") = dtrCampi(0).Item("cb_tipocampo") 'analizzo la provenienza(tipo del campo perchè non ho la colonna cb_tipocampo() nella griglia
                                End With
                            Next i

                        Case Else
                            ' Any other grid only shows an error message and adds no rows, yet the
                            ' function still returns True.
                            oApp.MsgBoxErr(oApp.Tr(Me, 129181211327812500, "Griglia '|" & oControl.Name & "|' non gestita"))
                    End Select

                    Return True

                Case Else
                    ' Each child is visited in turn, depth first. The first child that returns
                    ' False stops the walk, and False passes up to the caller.
                    For K As Integer = 0 To oControl.Controls.Count - 1
                        If ComponiDatatable(dttCampiForm, oControl.Controls(K)) = False Then
                            Return False
                        End If
                    Next
                    Return True

            End Select

        Catch ex As Exception
            ' Rows added before the exception stay in dttCampiForm, so the table may be partly
            ' filled when False comes back.
            Dim strErrore As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Function

    ''' <summary>
    ''' A code of 0 restores only the defaults. Any other code also loads the saved filter with that
    ''' code and applies it after the defaults.
    ''' </summary>
    Public Overridable Function ApplicaFiltro(ByVal lCod As Integer) As Boolean

        Try

            ' The rules are set first, so the defaults and saved values below are applied after
            ' them.
            GctlSetRoules()

            ' bDoEnable is left True, so each listed control's enabled state is set wholly from
            ' the default lock flags.
            AggiornaForm(dttDefault)

            If lCod <> 0 Then

                ' If the saved filter cannot be read, the function returns False and the form
                ' keeps the default values just applied.
                If oCleStaa.LeggiFiltro(lCod, "BNCSSTAA", "FRMCSSTAA", dttPersForm) = False Then
                    Return False
                End If

                ' With bDoEnable False, a saved lock flag can disable a control still enabled
                ' after the defaults but can never enable one the defaults disabled.
                AggiornaForm(dttPersForm, False)

                ' The focused-row handler is called directly, with Nothing for its event
                ' arguments, and only when the filter grid has a current row.
                If grvFiltri1.NTSGetCurrentDataRow IsNot Nothing Then
                    Call grvFiltri1_NTSFocusedRowChanged(Me, Nothing)
                End If

            End If

            Return True

        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Function

    ''' <summary>
    ''' Rows whose mo_control names no control on the form are skipped, and so are controls whose
    ''' type name is not listed. The enabled state follows one rule for every type: it is changed
    ''' only when the control is enabled or bDoEnable is True.
    ''' </summary>
    Public Overridable Function AggiornaForm(ByVal dttControl As DataTable, _
                                 Optional ByVal bDoEnable As Boolean = True) As Boolean

        Dim oControl As New Object

        Try

            For i As Integer = 0 To dttControl.Rows.Count - 1

                oControl = NTSFindControlByName(Me, NTSCStr(dttControl.Rows(i).Item("mo_control")))

                If oControl Is Nothing Then
                    Continue For
                End If

                Select Case oControl.GetType.ToString

                    Case "SytaVan.NTSButton"
                        With DirectCast(oControl, NTSButton)
                            ' For example, with bDoEnable False, a disabled control whose flag is
                            ' "N" stays disabled, while an enabled control whose flag is "S"
                            ' becomes disabled.
                            If .Enabled = True Or bDoEnable = True Then
                                .Enabled = IIf(NTSCStr(dttControl.Rows(i).Item("mo_locked")) = "N", True, False)
                            End If
                        End With

                    Case "SytaVan.NTSTextBoxNum"
                        With DirectCast(oControl, NTSTextBoxNum)
                            ' The saved text goes through NTSCInt before it is shown, so the box
                            ' receives the integer form of the stored value.
                            .Text = NTSCInt(dttControl.Rows(i).Item("mo_valore")).ToString
                            If .Enabled = True Or bDoEnable = True Then
                                .Enabled = IIf(NTSCStr(dttControl.Rows(i).Item("mo_locked")) = "N", True, False)
                            End If
                        End With

                    Case "SytaVan.NTSTextBoxStr"
                        With DirectCast(oControl, NTSTextBoxStr)
                            .Text = NTSCStr(dttControl.Rows(i).Item("mo_valore"))
                            If .Enabled = True Or bDoEnable = True Then
                                .Enabled = IIf(NTSCStr(dttControl.Rows(i).Item("mo_locked")) = "N", True, False)
                            End If
                        End With

                    Case "SytaVan.NTSTextBoxData"
                        With DirectCast(oControl, NTSTextBoxData)
                            ' Dates are stored as text and turned back into date form by
                            ' ConvertiInData.
                            .Text = ConvertiInData(NTSCStr(dttControl.Rows(i).Item("mo_valore")))
                            If .Enabled = True Or bDoEnable = True Then
                                .Enabled = IIf(NTSCStr(dttControl.Rows(i).Item("mo_locked")) = "N", True, False)
                            End If
                        End With

                    Case "SytaVan.NTSMemoBox"
                        With DirectCast(oControl, NTSMemoBox)
                            .Text = NTSCStr(dttControl.Rows(i).Item("mo_valore"))
                            If .Enabled = True Or bDoEnable = True Then
                                .Enabled = IIf(NTSCStr(dttControl.Rows(i).Item("mo_locked")) = "N", True, False)
                            End If
                        End With

                    Case "SytaVan.NTSCheckBox"
                        With DirectCast(oControl, NTSCheckBox)
                            ' This relies on implicit conversion of the stored -1 or 0 to Boolean.
                            .Checked = dttControl.Rows(i).Item("mo_valore")
                            If .Enabled = True Or bDoEnable = True Then
                                .Enabled = IIf(NTSCStr(dttControl.Rows(i).Item("mo_locked")) = "N", True, False)
                            End If
                        End With
                    Case "SytaVan.NTSComboBox"
                        With DirectCast(oControl, NTSComboBox)
                            .SelectedValue = NTSCStr(dttControl.Rows(i).Item("mo_valore"))
                            If .Enabled = True Or bDoEnable = True Then
                                .Enabled = IIf(NTSCStr(dttControl.Rows(i).Item("mo_locked")) = "N", True, False)
                            End If
                        End With

                    Case "SytaVan.NTSRadioButton"
                        With DirectCast(oControl, NTSRadioButton)
                            ' A row holding 0 never sets Checked to False.
                            If dttControl.Rows(i).Item("mo_valore") Then .Checked = True 'il trucco è che le radiobutton di un gruppo presentano al massimo 1 radio a true 
                            If .Enabled = True Or bDoEnable = True Then
                                .Enabled = IIf(NTSCStr(dttControl.Rows(i).Item("mo_locked")) = "N", True, False)
                            End If
                        End With

                    Case "SytaVan.NTSGrid"
                        With DirectCast(oControl, NTSGrid)
                            ' The grid's DataSource is cast to a BindingSource whose own
                            ' DataSource is a DataTable.
                            Dim dttGrid As DataTable = DirectCast(.DataSource, BindingSource).DataSource

                            ' The grid row is found by its key column, with the saved key placed
                            ' in single quotes. If no grid row matches, the saved value is
                            ' dropped.
                            Dim dtrCurr() As DataRow = dttGrid.Select(NTSCStr(dttControl.Rows(i).Item("mo_colkeyname")) & " = '" & NTSCStr(dttControl.Rows(i).Item("mo_colkeyvalue")) & "'")
                            If dtrCurr.Length > 0 Then
                                Dim dtrCampi() As DataRow = dttCampi.Select("cb_nomcampo = " & CStrSQL(dttControl.Rows(i).Item("mo_colkeyvalue")))
                                ' Type 8 is converted with ConvertiInData. Every other type is
                                ' written as a string and left to the column type to convert.
                                Select Case NTSCInt(dtrCampi(0).Item("cb_tipocampo"))
                                    Case 8 '"Data" 'in base alla griglia di origine  occhio!
                                        dtrCurr(0).Item(NTSCStr(dttControl.Rows(i).Item("mo_colvalue"))) = ConvertiInData(NTSCStr(dttControl.Rows(i).Item("mo_valore")))
                                    Case Else 'Tutti gli altri casi possiamo trattarli come stringa e il tipo della colonna lo gestisce
                                        dtrCurr(0).Item(NTSCStr(dttControl.Rows(i).Item("mo_colvalue"))) = NTSCStr(dttControl.Rows(i).Item("mo_valore"))
                                End Select
                            End If
                        End With

                End Select

            Next i

            ' True is returned once every row has been processed, including rows that were
            ' skipped.
            Return True

        Catch ex As Exception
            ' Controls updated before the exception keep their new values, so the form may be
            ' partly restored when False is returned.
            Dim strErrore As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Function

End Class
