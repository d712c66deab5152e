' Grid event handlers for the row grid grvRighe, with SytaVan.CLN__STD and CLE__BASE imported so
' helpers such as NTSCDec, NTSCStr, ArrDbl and GestErr can be called unqualified. When a cell
' changes, the handler branches on the edited column: it either asks the form and oCleBoll to
' recompute the row, or works backwards from a typed total to a unit price and then lets
' oCleBoll.SettaValoriRiga refresh the rest of the row. Before a row is committed, the second
' handler offers order fulfilment and then has oCleBoll save the row at the binding position,
' cancelling the commit when the save fails.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__BASE

Imports System.Data.SqlClient

Partial Public Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

#Region " Dichiarazioni "

#End Region

#Region " Events GRID "

    Public Overridable Sub grvRighe_NTSCellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvRighe.NTSCellValueChanged

        Dim szColumn As String = ""
        Dim szTabella As String = ""
        Dim PrezzoTis As Decimal = 0
        Dim dSconto As Decimal = 0

        Try
            ' Column names are compared in upper case, so the Case labels must be written in upper
            ' case.
            szColumn = grvRighe.FocusedColumn.Name.ToUpper
            Select Case szColumn
                Case "EC_CODART"
                    ' A new item code needs the row recalculation for its row number (ec_riga)
                    ' first, and then the CONAI values are updated on the same data row.
                    Me.CalcolaSceffAppl(NTSCInt(grvRighe.GetFocusedRowCellValue(Me.ec_riga).ToString))
                    oCleBoll.AggiornaConai(grvRighe.NTSGetCurrentDataRow)

                Case "EC_FASE"
                    oCleBoll.AggiornaConaiFase(grvRighe.NTSGetCurrentDataRow)

                ' Any change to a discount, price, VAT code or EC_STASINO only triggers the row
                ' recalculation, with no CONAI update.
                Case "EC_SCONT1", "EC_SCONT2", "EC_SCONT3", "EC_SCONT4", "EC_SCONT5", "EC_SCONT6", "EC_PREZZO", "EC_PREZVALC", "EC_PREZIVA", "EC_STASINO", "EC_CODIVA"
                    Me.CalcolaSceffAppl(NTSCInt(grvRighe.GetFocusedRowCellValue(Me.ec_riga).ToString))

                Case "EC_VALORE"
                    With grvRighe.NTSGetCurrentDataRow
                        ' The total is turned back into a unit price only when edEt_valuta is 0
                        ' and ckEt_scorpo is unchecked; in any other case nothing happens for this
                        ' column.
                        If Me.edEt_valuta.TextInt = 0 AndAlso Me.ckEt_scorpo.Checked = False Then '2016-03-18
                            ' When the header has et_scorpo = "S" and the row has a value
                            ' discount, ec_scontv goes through oCleBoll.Scorporo together with the
                            ' row VAT code, and dSconto is passed along; otherwise ec_scontv is
                            ' used as it is.
                            If NTSCDec(.Item("ec_scontv")) <> 0 And NTSCStr(oCleBoll.dttET.rows(0).Item("et_scorpo")) = "S" Then 'Scorporo
                                oCleBoll.Scorporo(NTSCDec(.Item("ec_scontv")), NTSCInt(.Item("ec_codiva")), dSconto, 0, -1)
                            Else
                                dSconto = NTSCDec(.Item("ec_scontv"))
                            End If
                            ' Unless ec_umprz is "S", the divisor is the quantity ec_quant; with
                            ' "S" it is ec_colli. A zero divisor gives a price of 0 instead of a
                            ' division error.
                            If .Item("ec_umprz").ToString <> "S" Then 'no UM prezzo
                                If NTSCDec(.Item("ec_quant")) = 0 Then
                                    PrezzoTis = 0
                                Else
                                    ' Each discount is undone in order: divide by quantity,
                                    ' multiply by ec_perqta, divide by (100 - s)/100 for
                                    ' ec_scont1..6 and ec_scontp, subtract dSconto, then divide by
                                    ' the same factor for the header et_scont1, et_scont2 and
                                    ' et_scopag. The result is rounded to the unit-price decimals.
                                    ' Example: value 90, quantity 1, ec_perqta 1, ec_scont1 10 and
                                    ' every other discount 0 gives 90 / 0.9 = 100.
                                    PrezzoTis = ArrDbl((((((((((((((NTSCDec(.Item("ec_valore")) / NTSCDec(.Item("ec_quant"))) * NTSCDec(.Item("ec_perqta"))) / ((100 - NTSCDec(.Item("ec_scont1"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont2"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont3"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont4"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont5"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont6"))) / 100)) / ((100 - NTSCDec(.Item("ec_scontp"))) / 100)) - dSconto) / ((100 - NTSCDec(oCleBoll.dttET.rows(0).Item("et_scont1"))) / 100)) / ((100 - NTSCDec(oCleBoll.dttET.rows(0).Item("et_scont2"))) / 100)) / ((100 - NTSCDec(oCleBoll.dttET.rows(0).Item("et_scopag"))) / 100)), oMenu.TrovaNdecSuPrzUn(0))
                                End If
                            Else
                                If NTSCDec(.Item("ec_colli")) = 0 Then
                                    PrezzoTis = 0
                                Else '2015-10-23
                                    ' Same reverse calculation as above, but per package
                                    ' (ec_colli).
                                    PrezzoTis = ArrDbl((((((((((((((NTSCDec(.Item("ec_valore")) / NTSCDec(.Item("ec_colli"))) * NTSCDec(.Item("ec_perqta"))) / ((100 - NTSCDec(.Item("ec_scont1"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont2"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont3"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont4"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont5"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont6"))) / 100)) / ((100 - NTSCDec(.Item("ec_scontp"))) / 100)) - dSconto) / ((100 - NTSCDec(oCleBoll.dttET.rows(0).Item("et_scont1"))) / 100)) / ((100 - NTSCDec(oCleBoll.dttET.rows(0).Item("et_scont2"))) / 100)) / ((100 - NTSCDec(oCleBoll.dttET.rows(0).Item("et_scopag"))) / 100)), oMenu.TrovaNdecSuPrzUn(0))
                                End If
                            End If
                            ' The price is written only when it differs, so an unchanged value
                            ' does not raise another change on the row.
                            If NTSCDec(.Item("ec_prezzo")) <> PrezzoTis Then
                                .Item("ec_prezzo") = PrezzoTis
                            End If
                            ' SettaValoriRiga then recomputes the row from the new price, which
                            ' keeps the price in step with the value the user typed.
                            oCleBoll.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)
                        End If
                    End With


                ' Same reverse calculation starting from xxo_valoreiva, with the result written to
                ' ec_preziva. This branch is not limited by the edEt_valuta or ckEt_scorpo
                ' conditions.
                Case "XXO_VALOREIVA"
                    With grvRighe.NTSGetCurrentDataRow
                        If NTSCDec(.Item("ec_scontv")) <> 0 And NTSCStr(oCleBoll.dttET.rows(0).Item("et_scorpo")) = "S" Then 'Scorporo
                            oCleBoll.Scorporo(NTSCDec(.Item("ec_scontv")), NTSCInt(.Item("ec_codiva")), dSconto, 0, -1)
                        Else
                            dSconto = NTSCDec(.Item("ec_scontv"))
                        End If
                        If .Item("ec_umprz").ToString <> "S" Then 'no UM prezzo
                            If NTSCDec(.Item("ec_quant")) = 0 Then
                                PrezzoTis = 0
                            Else '2015-10-23
                                PrezzoTis = ArrDbl((((((((((((((NTSCDec(.Item("xxo_valoreiva")) / NTSCDec(.Item("ec_quant"))) * NTSCDec(.Item("ec_perqta"))) / ((100 - NTSCDec(.Item("ec_scont1"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont2"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont3"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont4"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont5"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont6"))) / 100)) / ((100 - NTSCDec(.Item("ec_scontp"))) / 100)) - dSconto) / ((100 - NTSCDec(oCleBoll.dttET.rows(0).Item("et_scont1"))) / 100)) / ((100 - NTSCDec(oCleBoll.dttET.rows(0).Item("et_scont2"))) / 100)) / ((100 - NTSCDec(oCleBoll.dttET.rows(0).Item("et_scopag"))) / 100)), oMenu.TrovaNdecSuPrzUn(0))
                            End If
                        Else
                            If NTSCDec(.Item("ec_colli")) = 0 Then
                                PrezzoTis = 0
                            Else '2015-10-23
                                PrezzoTis = ArrDbl((((((((((((((NTSCDec(.Item("xxo_valoreiva")) / NTSCDec(.Item("ec_colli"))) * NTSCDec(.Item("ec_perqta"))) / ((100 - NTSCDec(.Item("ec_scont1"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont2"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont3"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont4"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont5"))) / 100)) / ((100 - NTSCDec(.Item("ec_scont6"))) / 100)) / ((100 - NTSCDec(.Item("ec_scontp"))) / 100)) - dSconto) / ((100 - NTSCDec(oCleBoll.dttET.rows(0).Item("et_scont1"))) / 100)) / ((100 - NTSCDec(oCleBoll.dttET.rows(0).Item("et_scont2"))) / 100)) / ((100 - NTSCDec(oCleBoll.dttET.rows(0).Item("et_scopag"))) / 100)), oMenu.TrovaNdecSuPrzUn(0))
                            End If
                        End If
                        If NTSCDec(.Item("ec_preziva")) <> PrezzoTis Then
                            .Item("ec_preziva") = PrezzoTis
                        End If
                        oCleBoll.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)
                    End With

                ' The gross value only has the quantity (or ec_colli) and ec_perqta reversed. No
                ' discount is applied. Example: gross value 50, quantity 5, ec_perqta 1 gives a
                ' price of 10.
                Case "XXO_VALLORDO"
                    With grvRighe.NTSGetCurrentDataRow
                        If .Item("ec_umprz").ToString <> "S" Then 'no UM prezzo
                            If NTSCDec(.Item("ec_quant")) = 0 Then
                                PrezzoTis = 0
                            Else '2015-10-23
                                PrezzoTis = ArrDbl(((NTSCDec(.Item("xxo_vallordo")) / NTSCDec(.Item("ec_quant"))) * NTSCDec(.Item("ec_perqta"))), oMenu.TrovaNdecSuPrzUn(0))
                            End If
                        Else
                            If NTSCDec(.Item("ec_colli")) = 0 Then
                                PrezzoTis = 0
                            Else '2015-10-23
                                PrezzoTis = ArrDbl(((NTSCDec(.Item("xxo_vallordo")) / NTSCDec(.Item("ec_colli"))) * NTSCDec(.Item("ec_perqta"))), oMenu.TrovaNdecSuPrzUn(0))
                            End If
                        End If
                        If NTSCDec(.Item("ec_prezzo")) <> PrezzoTis Then
                            .Item("ec_prezzo") = PrezzoTis
                        End If
                        oCleBoll.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)
                    End With
            End Select

        Catch ex As Exception
            ' Any error is handed to GestErr with this form, so a failed recalculation does not
            ' escape the grid event.
            GestErr(ex, Me, "")
        End Try

    End Sub

    Public Overridable Sub grvRighe_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate

        Try

            Try
                ' Rows are not saved while tsBoll is hidden or while a row delete is in progress.
                If Me.tsBoll.Visible = False Then Exit Sub 'fix 2018-12-29
                If Me.bInDeleteRow = True Then Exit Sub

                ' Order fulfilment is proposed before the save, so that whatever it changes is
                ' part of the row that gets saved.
                Me.ProponiEvasioneOrdini() '2022-04-13

                Me.Cursor = Cursors.WaitCursor

                Dim bNuovo As Boolean = False

                If Me.grvRighe.NTSGetCurrentDataRow Is Nothing = False Then bNuovo = Me.grvRighe.NTSGetCurrentDataRow.RowState = DataRowState.Added

                ' A failed RecordSalva sets e.Allow to False, so the grid keeps the row in edit
                ' instead of committing it.
                If oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) = False Then
                    e.Allow = False
                End If

            Catch ex As Exception
                GestErr(ex, Me, "")
            End Try

        Finally
            ' The outer Finally restores the cursor on every path out of the method, including the
            ' early Exit Sub lines and the exceptions caught inside.
            Me.Cursor = Cursors.Default

        End Try

    End Sub

#End Region

End Class
