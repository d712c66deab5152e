''' <summary>
''' The toolbar of the VAT codes window (tlbNuovo's handler is in FRM__CIVA.5.vb). The rows are
''' saved, deleted and restored through the grid and dcCiva, the entity writes them.
''' </summary>
Partial Public Class FRM__CIVA
    Inherits FRM__CHIL

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The entity's TestPreCancella refuses reserved codes and codes in use before anything is
    ''' asked; the deletion is written at once with Salva(True).
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            If grvCiva.NTSGetCurrentDataRow Is Nothing Then Return
            If Not oCleCiva.TestPreCancella(grvCiva.NTSGetCurrentDataRow) Then Return
            If grvCiva.NTSDeleteRigaCorrente(dcCiva, True) Then
                oCleCiva.Salva(True)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Drops the edits not saved. Called by Salva with Nothing when the user declines to save: the
    ''' grid then asks no question.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            If grvCiva.NTSRipristinaRigaCorrenteBefore(dcCiva, Not sender Is Nothing) Then
                oCleCiva.Ripristina()
                grvCiva.NTSRipristinaRigaCorrenteAfter()
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the focused code under a new code, asked for and checked by the entity (CheckCod),
    ''' and moves onto the copy. Pending edits are saved first, since the entity's Duplica accepts
    ''' the table's changes.
    ''' </summary>
    Public Overridable Sub tlbDuplica_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDuplica.ItemClick
        Dim strCodOld As String = ""
        Dim strCodNew As String = ""
        Dim i As Integer
        Try
            If Not Salva() Then Return
            If grvCiva.NTSGetCurrentDataRow Is Nothing Then Return
            strCodOld = NTSCStr(grvCiva.NTSGetCurrentDataRow()("tb_codciva"))

            strCodNew = oApp.InputBoxNew("Nuovo codice IVA per la copia del codice " & strCodOld & ":", "").Trim
            If strCodNew = "" Then Return
            If Not oCleCiva.CheckCod(strCodNew) Then Return
            If Not oCleCiva.Duplica(strCodNew, strCodOld) Then Return

            For i = 0 To dcCiva.List.Count - 1
                If NTSCStr(DirectCast(dcCiva.Item(i), System.Data.DataRowView)("tb_codciva")) = strCodNew Then
                    dcCiva.Position = i
                    Exit For
                End If
            Next
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Try
            NTSCallStandardZoom()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        Try
            oMenu.ReportImposta(Me)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>Destination 1: the printer.</summary>
    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            Stampa(1)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>Destination 0: the screen.</summary>
    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            Stampa(0)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>F1 goes to the window, which asks for its help.</summary>
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    ''' <summary>Closing asks FormClosing, which saves pending edits (or keeps the window open).</summary>
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
