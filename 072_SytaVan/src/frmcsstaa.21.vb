' Builds record-selection filters for a report form from a grid of field ranges, and manages the
' saved filters listed in a combo. Each range row in the FILTRI1 table is matched against dttCampi
' to choose numeric, date or text formatting. The result is either a Crystal-style formula or a
' list of conditions separated by §. ApriZoomTabella fills the grid cell being edited through a
' lookup window chosen per field. The filter button passes a prepared table to a separate child
' form, then CaricaFiltri rebinds the combo, and a change of selection applies the chosen filter
' by its code.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Data
Imports Microsoft.VisualBasic
Imports Microsoft.Win32


Imports SytaVan.CLN__STD










Partial Public Class FRMCSSTAA
    Inherits SytaVan.FRM__CHIL

#Region " Dichiarazione variabili "

#End Region

#Region " Metodi Private, Friend o Public "


    ''' <summary>
    ''' Both branches emit two comparisons per usable row: greater-or-equal to the start value and
    ''' less-or-equal to the end value. In Crystal mode each comparison is prefixed with " AND " and
    ''' the field is wrapped in braces, so the result starts with " AND " and is meant to be
    ''' appended to an existing formula. Otherwise every condition ends in § and the final § is
    ''' removed. Example: two usable rows give four conditions joined by three § signs.
    ''' </summary>
    Public Overridable Function ComponiWhereFiltriEstesi(ByVal bCrystal As Boolean) As String

        Dim k As Integer = 0
        Dim rOrder() As DataRow = Nothing
        Dim strWhere As String = ""

        Try

            If bCrystal Then

                For k = 0 To dsFiltri.Tables("FILTRI1").Rows.Count - 1

                    ' A row is used only when its field name is not "." and both range ends are
                    ' filled; a half-filled range is dropped entirely.
                    If NTSCStr(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome")).Trim <> "." And _
                       NTSCStr(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valoreda")).Trim <> "" And _
                       NTSCStr(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valorea")).Trim <> "" Then

                        ' The field type drives the literal format. If the name is absent from
                        ' dttCampi, rOrder(0) throws and the catch returns an empty string for the
                        ' whole filter.
                        rOrder = dttCampi.Select("cb_nomcampo = " & CStrSQL(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome")))

                        Select Case NTSCInt(rOrder(0).Item("cb_tipocampo").ToString)

                            ' Types 3 to 7 are formatted as numbers, type 8 as a date, and
                            ' anything else as text.
                            Case 3, 4, 5, 6, 7
                                strWhere = strWhere & " AND " & "{" & dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome").ToString & "} >= " & CDblSQL(NTSCDec(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valoreda")))
                                strWhere = strWhere & " AND " & "{" & dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome").ToString & "} <= " & CDblSQL(NTSCDec(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valorea")))

                            Case 8
                                ' Dates pass through the short date string and ConvDataRpt to form
                                ' the report formula's date literal, unlike the CDataSQL form used
                                ' in the other branch.
                                strWhere = strWhere & " AND " & "{" & dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome").ToString & "} >= " & ConvDataRpt(NTSCDate(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valoreda")).ToShortDateString)
                                strWhere = strWhere & " AND " & "{" & dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome").ToString & "} <= " & ConvDataRpt(NTSCDate(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valorea")).ToShortDateString)

                            Case Else
                                strWhere = strWhere & " AND " & "{" & dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome").ToString & "} >= " & CampoTesto(NTSCStr(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valoreda")))
                                strWhere = strWhere & " AND " & "{" & dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome").ToString & "} <= " & CampoTesto(NTSCStr(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valorea")))

                        End Select

                    End If

                Next

            Else

                For k = 0 To dsFiltri.Tables("FILTRI1").Rows.Count - 1

                    If NTSCStr(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome")).Trim <> "." And _
                       NTSCStr(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valoreda")).Trim <> "" And _
                       NTSCStr(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valorea")).Trim <> "" Then

                        rOrder = dttCampi.Select("cb_nomcampo = " & CStrSQL(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome")))

                        Select Case NTSCInt(rOrder(0).Item("cb_tipocampo").ToString)

                            Case 3, 4, 5, 6, 7
                                strWhere = strWhere & dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome").ToString & " >= " & CDblSQL(NTSCDec(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valoreda"))) & "§"
                                strWhere = strWhere & dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome").ToString & " <= " & CDblSQL(NTSCDec(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valorea"))) & "§"

                            Case 8
                                strWhere = strWhere & dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome").ToString & " >= " & CDataSQL(NTSCDate(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valoreda"))) & "§"
                                strWhere = strWhere & dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome").ToString & " <= " & CDataSQL(NTSCDate(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valorea"))) & "§"

                            Case Else
                                strWhere = strWhere & dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome").ToString & " >= " & CampoTesto(NTSCStr(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valoreda"))) & "§"
                                strWhere = strWhere & dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_nome").ToString & " <= " & CampoTesto(NTSCStr(dsFiltri.Tables("FILTRI1").Rows(k).Item("xx_valorea"))) & "§"

                        End Select

                    End If

                Next

                ' Removes only the trailing § so the list splits cleanly on that separator.
                If strWhere.Length > 0 Then strWhere = strWhere.Substring(0, strWhere.Length - 1)

            End If

            Return strWhere

        Catch ex As Exception

            ' Any failure is logged and yields an empty filter rather than a partial one.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Turns a text range bound into a quoted literal, optionally with a trailing percent sign.
    ''' </summary>
    Public Overridable Function CampoTesto(ByVal strTesto As String, Optional ByVal bApplicaPerc As Boolean = False) As String

        Dim strRitorno As String = ""
        Dim strPercent As String = ""

        Try

            If bApplicaPerc Then strPercent = "%"

            ' A single trailing asterisk is removed only when the text is longer than one
            ' character, so "ROSS*" becomes "ROSS" while a lone "*" is kept.
            If strTesto.Length > 1 Then
                If strTesto.Substring(strTesto.Length - 1, 1) = "*" Then strTesto = strTesto.Substring(0, strTesto.Length - 1)
            End If

            strRitorno = CStrSQL(strTesto & strPercent)

            Return strRitorno

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            ' Returns an empty quoted literal so the caller's comparison stays syntactically
            ' complete.
            Return "''"
        End Try

    End Function


    ''' <summary>
    ''' Opens a lookup for the grid cell being edited and writes the chosen value back into that
    ''' cell.
    ''' </summary>
    Public Overridable Sub ApriZoomTabella(ByRef strIn As String, ByVal strCampo As String)

        ' Without a control that can host a zoom there is nothing to fill, so the method returns.
        Dim ctlCorrente As Control = NTSFindControlForZoom()

        If ctlCorrente Is Nothing Then Exit Sub

        Dim oZPar As New CLE__PATB
        Dim strNomeZoom As String = ""

        Try

            ' The lookup name is resolved from the field name through the menu's shared object; an
            ' empty name means no lookup is configured, and the user is told.
            strNomeZoom = CType(oMenu.oCleComm, CLELBMENU).TrovaNomeZoomHlvl(strCampo)

            If strNomeZoom = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128586809070468750, "Zoom per campo |'" & strCampo & "'| non trovato (TrovaNomeZoomHlvl)"))
                Exit Sub
            End If

            ' The generic lookup receives a type and the field name as its description instead of
            ' the fast-zoom preset used for other lookups.
            If strNomeZoom = "ZOOMHLVL" Then
                oZPar.strTipo = "MOVMAG"
                oZPar.strDescr = strCampo
                NTSZOOM.strIn = NTSCStr(grvFiltri1.EditingValue)
                NTSZOOM.ZoomStrIn("ZOOMHLVL", DittaCorrente, oZPar)
                ' The cell is written only if the lookup returned a different value, so an
                ' unchanged value causes no edit.
                If NTSZOOM.strIn <> NTSCStr(grvFiltri1.EditingValue) Then grvFiltri1.SetFocusedValue(NTSZOOM.strIn)

            Else

                SetFastZoom(NTSCStr(grvFiltri1.EditingValue), oZPar)

                NTSZOOM.strIn = NTSCStr(grvFiltri1.EditingValue)
                NTSZOOM.ZoomStrIn(strNomeZoom, DittaCorrente, oZPar)
                If NTSZOOM.strIn <> NTSCStr(grvFiltri1.EditingValue) Then grvFiltri1.SetFocusedValue(NTSZOOM.strIn)

            End If


        Catch ex As Exception

            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub


    Public Overridable Sub CaricaFiltri()

        Dim dttApp As New DataTable

        Try

            ' AcceptChanges marks the loaded rows as unchanged before binding.
            oCleStaa.CaricaFiltri(dttApp)
            dttApp.AcceptChanges()
            ' Binds the combo so that its selected value is the filter code and its visible text
            ' is the description.
            cbFiltro.DataSource = dttApp
            cbFiltro.ValueMember = "cod"
            cbFiltro.DisplayMember = "val"

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

#End Region


#Region " Gestione eventi "


    Public Overridable Sub cmdApriFiltri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApriFiltri.Click

        Dim dttApp As New DataTable
        Dim oParFIL As New CLE__CLDP
        Dim k As Integer

        Try

            ' Starts from the structure of the filter storage table and adds three working columns
            ' before ComponiDatatable fills the rows; if filling fails, no form is opened.
            oCleStaa.GetTableStructMovIfil(dttApp)

            dttApp.Columns.Add("xx_descr")
            dttApp.Columns.Add("xx_info")
            dttApp.Columns.Add("xx_tipo")
            If ComponiDatatable(dttApp, Me) = False Then Exit Sub

            For k = 0 To dttApp.Rows.Count - 1

                ' Each row is stamped with this program's identifiers, marked unlocked and tied to
                ' the currently selected filter code, so the editing form works on that filter.
                dttApp.Rows(k).Item("mo_child") = "BNCSSTAA"
                dttApp.Rows(k).Item("mo_form") = "FRMCSSTAA"
                dttApp.Rows(k).Item("mo_locked") = "N"
                dttApp.Rows(k).Item("mo_codifil") = NTSCInt(cbFiltro.SelectedValue)

            Next

            '// preparo i parametri per gestire il filtro
            oParFIL.ctlPar1 = dttApp
            oParFIL.strPar1 = "BNCSSTAA"
            oParFIL.dPar1 = NTSCInt(cbFiltro.SelectedValue)
            ' The filter editing form runs as a child; afterwards the combo is reloaded so that
            ' new or renamed filters appear.
            oMenu.RunChild("SytaVan", "FRM__IFIL", oApp.Tr(Me, 129181266305000000, "Impostazione filtri"), DittaCorrente, "", "BN__IFIL", oParFIL, "", True, True)

            CaricaFiltri()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    Public Overridable Sub cbFiltro_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFiltro.SelectedValueChanged

        Try

            ' NTSCInt converts the combo's selected value into the filter code passed to
            ' ApplicaFiltro.
            ApplicaFiltro(NTSCInt(cbFiltro.SelectedValue))

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
#End Region

End Class
