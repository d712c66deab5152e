' Toolbar handlers for a record-editing child form over the TABSCPR rows in dsScpr, shown through
' the dcScpr binding and persisted through oCleScpr. Navigation and exit go through one gate
' first: if the save button is enabled and visible they call Salva and stop when it returns False;
' otherwise they call tlbRipristina_ItemClick with a Nothing sender, which discards changes
' without asking. When delete or restore would leave no record to show, bindings are cleared, a
' new record is started through tlbNuovo_ItemClick, and bindings are added back. edTb_codscpr is
' editable only on that fresh record, and edTb_lisscpr follows the listino option.
Imports System.Resources

Imports SytaVan.CLN__STD
Imports SytaVan.CLN__ZOO
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__BASE
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__LOG

Imports SytaVan.CLE__PATB
Imports SytaVan.CLN__ENV

Imports SytaVan.BEPRSCPR

Partial Public Class FRMPRSCPR
    Inherits FRM__CHIL


#Region " tlbSalva_ItemClick "
''' <summary>
''' The Boolean from Salva is ignored here; any exception is reported through GestError.
''' </summary>
Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, _
                                            ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try

            Salva()


        Catch ex As Exception
            Dim strLogMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
  End Sub
#End Region
#Region " tlbCancella_ItemClick "
Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, _
                                               ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        ' Records whether bindings were cleared, so the catch block knows it must add them back.
        Dim Pulito_All As Boolean = False
        Dim intAnswer As System.Windows.Forms.DialogResult
     Try
            intAnswer = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128589410075156250, "Confermare la cancellazione del record?"))

            Select Case intAnswer
                Case System.Windows.Forms.DialogResult.Yes
                    ' Deleting the only row would leave controls bound to an empty list, so
                    ' bindings are cleared before RemoveAt and restored after a new blank record
                    ' exists.
                    If dsScpr.Tables("TABSCPR").Rows.Count = 1 Then
                Pulito_All = True
                NTSFormClearDataBinding(CType(Me, Windows.Forms.Control))
                    End If
        dcScpr.RemoveAt(dcScpr.Position)
                    ' The row is removed from the binding first, then oCleScpr.Salva(True) writes
                    ' the deletion.
                    oCleScpr.Salva(True)
                    ' The code field is editable only on the new blank record; a surviving
                    ' existing record keeps its key locked.
                    If Pulito_All Then
            tlbNuovo_ItemClick(tlbNuovo, Nothing)
            NTSFormAddDataBinding(Me.dcScpr, CType(Me, Windows.Forms.Control))
            Pulito_All = False
                        edTb_codscpr.Enabled = True
                    Else
                        edTb_codscpr.Enabled = False
                    End If
                Case Else
            Exit Sub
    End Select

        Catch ex As Exception
            ' If the failure came after the bindings were cleared, they are added back so the form
            ' does not stay unbound.
            If Pulito_All Then
                NTSFormAddDataBinding(Me.dcScpr, CType(Me, Windows.Forms.Control))
            End If
            Dim strLogMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
  End Sub
#End Region
#Region " tlbRipristina_ItemClick "
Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, _
                                                 ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Dim Pulito_All As Boolean = False
        Dim intAnswer As System.Windows.Forms.DialogResult

        Try
            ValidaLastControl()
            ' A Nothing sender means a navigation or exit handler is calling, so the question is
            ' skipped and the answer is treated as Yes.
            If Not sender Is Nothing Then
                intAnswer = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128589410346250000, "Ripristinare le modifiche apportate al record?"))
            Else
                intAnswer = Windows.Forms.DialogResult.Yes
            End If
            Select Case intAnswer
                Case System.Windows.Forms.DialogResult.Yes
                    ' Only a single row in the Added state triggers clearing, because restoring it
                    ' discards the row and leaves nothing to display. And evaluates both sides, so
                    ' Rows(0) is read even when the count is not 1.
                    If dsScpr.Tables("TABSCPR").Rows.Count = 1 And dsScpr.Tables("TABSCPR").Rows(0).RowState = DataRowState.Added Then
                Pulito_All = True
                NTSFormClearDataBinding(CType(Me, Windows.Forms.Control))
                    End If
            ' The current position and the binding filter are both passed, so the restore acts on
            ' the row the user sees.
            oCleScpr.Ripristina(dcScpr.Position, dcScpr.Filter)
                    If Pulito_All Then
            tlbNuovo_ItemClick(tlbNuovo, Nothing)
            NTSFormAddDataBinding(Me.dcScpr, CType(Me, Windows.Forms.Control))
            Pulito_All = False
                        edTb_codscpr.Enabled = True
                    Else
                        edTb_codscpr.Enabled = False
                    End If

                Case Else
                    Exit Sub
    End Select

        Catch ex As Exception
            If Pulito_All Then
                NTSFormAddDataBinding(Me.dcScpr, CType(Me, Windows.Forms.Control))
            End If
            Dim strLogMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

  End Sub
#End Region
#Region " tlbZoom_ItemClick "
Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, _
                                           ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim k As Integer
        Dim Cz As CLE__PATB
        Try
            k = 0
            ' The custom lookup runs only when the description field has focus; any other control
            ' gets the standard zoom.
            If edTb_desscpr.Focused Then
                Cz = New CLE__PATB
                ValidaLastControl()
      ' Moving to another record with pending edits would lose them, so the lookup is refused
      ' until the user saves or restores.
      If oCleScpr.RecordIsChanged Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128589411616718750, "Salvare o ripristinare le modifiche prima di selezionare un nuovo record"))
                    Exit Sub
                End If
                ' strIn seeds the lookup and holds the chosen code afterwards. For example, with
                ' current code "A" and "B" picked at list index 3, the loop sets Position to 3.
                ' With no match, the position stays where it was.
                NTSZOOM.strIn = edTb_codscpr.Text
                NTSZOOM.ZoomStrIn("ZOOMTABSCPR", DittaCorrente, Cz)
                If Not NTSZOOM.strIn = edTb_codscpr.Text Then
        For k = 0 To dcScpr.List.Count - 1
          If CType(dcScpr.Item(k), DataRowView)("tb_codScpr").ToString = NTSZOOM.strIn Then
            dcScpr.Position = k
            Exit For
                    End If
        Next
                End If
            Else
      Call NTSCallStandardZoom()
    End If

        Catch ex As Exception
            Dim strLogMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
  End Sub
#End Region
#Region " tlbGuida_ItemClick "
Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, _
                                            ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
    ' Help is opened by simulating an F1 key press on the form.
    System.Windows.Forms.SendKeys.SendWait("{F1}")
  End Sub
#End Region
#Region " tlbEsci_ItemClick "
Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, _
                                           ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
      If tlbSalva.Enabled And tlbSalva.Visible Then
        ' When Salva returns False (a check failed, the user declined, or the write failed), the
        ' form stays open with its changes.
        If Not Salva() Then Exit Sub
            Else
                tlbRipristina_ItemClick(Nothing, Nothing)
            End If

            Me.Close()

        Catch ex As Exception
            Dim strLogMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
  End Sub
#End Region
#Region " tlbPrimo_ItemClick "
Public Overridable Sub tlbPrimo_ItemClick(ByVal sender As System.Object, _
                                            ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
        Try

            If tlbSalva.Enabled And tlbSalva.Visible Then
                If Not Salva() Then Exit Sub
            Else
                tlbRipristina_ItemClick(Nothing, Nothing)
            End If
            dcScpr.MoveFirst()

      ' The shown row has changed, so the enabled state of edTb_lisscpr is refreshed from its new
      ' value.
      Call ModificaOpt()

        Catch ex As Exception
            Dim strLogMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
  End Sub
#End Region
#Region " tlbPrecedente_ItemClick "
Public Overridable Sub tlbPrecedente_ItemClick(ByVal sender As System.Object, _
                                                 ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
        Try

      If tlbSalva.Enabled And tlbSalva.Visible Then
        If Not Salva() Then Exit Sub
            Else
                tlbRipristina_ItemClick(Nothing, Nothing)
            End If
            ' The save-or-restore gate runs before moving, so edits are never carried onto another
            ' row.
            dcScpr.MovePrevious()

      Call ModificaOpt()

        Catch ex As Exception
            Dim strLogMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
  End Sub
#End Region
#Region " tlbSuccessivo_ItemClick "
Public Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As System.Object, _
                                                 ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
        Try

            If tlbSalva.Enabled And tlbSalva.Visible Then
                If Not Salva() Then Exit Sub
            Else
                tlbRipristina_ItemClick(Nothing, Nothing)
            End If
            ' The move happens only after Salva succeeded or the changes were restored.
            dcScpr.MoveNext()

      Call ModificaOpt()

        Catch ex As Exception
            Dim strLogMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
  End Sub
#End Region
#Region " tlbUltimo_ItemClick "
Public Overridable Sub tlbUltimo_ItemClick(ByVal sender As System.Object, _
                                             ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
        Try

            If tlbSalva.Enabled And tlbSalva.Visible Then
                If Not Salva() Then Exit Sub
            Else
                tlbRipristina_ItemClick(Nothing, Nothing)
            End If
            ' Same gate as the other navigation buttons, then the move, then the option refresh.
            dcScpr.MoveLast()

      Call ModificaOpt()

        Catch ex As Exception
            Dim strLogMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
  End Sub
#End Region
#Region " Salva "
''' <summary>
''' Returns True when nothing changed or the save succeeded. It returns False when
''' GctlControllaOutNotEqual fails, the user answers No, or oCleScpr.Salva fails. After an exception
''' no Return runs, so the function yields the default False and callers abort.
''' </summary>
Public Overridable Function Salva() As Boolean
        Dim intAnswer As System.Windows.Forms.DialogResult
        Try
            ValidaLastControl()
      If oCleScpr.RecordIsChanged Then
        If GctlControllaOutNotEqual() = False Then
          Return False
        End If
        intAnswer = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128589412364687500, "Salvo le relazioni sconti/provvigioni?"))
        ' No is a refusal: callers stop navigating or closing, and the changes stay pending.
        If intAnswer = Windows.Forms.DialogResult.No Then
          Return False
        ElseIf intAnswer = Windows.Forms.DialogResult.Yes Then
          If Not oCleScpr.Salva(False) Then
            Return False
          ElseIf dsScpr.Tables("TABSCPR").Rows.Count > 0 Then
            edTb_codscpr.Enabled = False
          End If
        End If
      End If
      Return True

        Catch ex As Exception
            Dim strLogMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
  End Function
#End Region
#Region " ModificaOpt"
Public Overridable Sub ModificaOpt()
    ' A value of "0" in edTb_lisscpr is taken as no list, so the field is disabled.
    If edTb_lisscpr.Text = "0" Then
      edTb_lisscpr.Enabled = False
    Else
      edTb_lisscpr.Enabled = True
    End If
  End Sub
#End Region
#Region " opXx_listino_Click "
Public Overridable Sub opXx_listino_Click(sender As Object, e As System.EventArgs) Handles opXx_listino.Click
    ' Choosing the listino option makes the list field editable.
    edTb_lisscpr.Enabled = True
  End Sub
#End Region
#Region " opXx_ultcos_Click "
Public Overridable Sub opXx_ultcos_Click(sender As Object, e As System.EventArgs) Handles opXx_ultcos.Click
    ' Choosing the ultcos option disables the list field.
    edTb_lisscpr.Enabled = False
  End Sub
#End Region

End Class
