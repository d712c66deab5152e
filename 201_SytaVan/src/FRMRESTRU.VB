Option Strict Off
Option Explicit On 

Imports BEREGSRE
Imports BERECORE
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP



Partial Public Class FRMRESTRU
    ' One window of the customer card (098) and of the point of sale (201), built in BNRECLIE: the members both
    ' copies had, and the customer card's, are in 098's FRMRESTRU.vb.
    Public oCleGsre As CLEREGSRE

    Public Overridable Sub InitEntity(ByVal cleGsre As CLEREGSRE)
        Try
            oCleGsre = cleGsre
            ' The point of sale's buttons: the customer card's are hidden.
            For Each cmd As NTSButton In New NTSButton() {cmdStorico, cmdMovPunti, cmdPremi, cmdClie, cmdDestDiv, cmdCalcolaCodFisc}
                cmd.Visible = False
            Next
            Me.MinimumSize = Me.Size
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMRESTRU_LoadGsre(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dttAppoggio As New DataTable
        Try
            pnAll.Visible = False
            bTouchModeManual = True
            oSizeSTD = Me.Size
            '
            Call InitControls()
            Call ModificaMaschera()
            '
            If oCleGsre.strElevaUtente = "" Then
                Try
                    cmdEleva.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_eleva.gif")
                Catch ex As Exception
                End Try
                cmdEleva.ImageText = oApp.Tr(Me, 129466448883367117, "Eleva utente")
            Else
                Try
                    cmdEleva.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_annullaeleva.gif")
                Catch ex As Exception
                End Try
                cmdEleva.ImageText = oApp.Tr(Me, 129466449198647329, "Ripristina")
            End If
            '
            If DirectCast(oCallParams, CLE__CLDP).bPar1 Then
                '
                'Stato Ok in lavorazione da tastiera
                '
                Me.cmdSintesi.Enabled = False
                Me.cmdSalvaCondPart.Enabled = False
                Me.cmdSchedaCliente.Enabled = False
                '
                Me.cmdCreaDest.Enabled = False
                '
                Try
                    cmdCreaClie.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_nuovoclie.gif")
                Catch ex As Exception
                End Try
                cmdCreaClie.ImageText = oApp.Tr(Me, 129564173203906250, "Crea cliente")
            Else
                '
                'Stato o.k. in lavorazione da telefono o terminale fisso
                '
                Me.cmdSintesi.Enabled = True 'solo se habilitato
                Me.cmdSalvaCondPart.Enabled = True 'solo se habilitato
                Me.cmdSchedaCliente.Enabled = True
                '
                Me.cmdCreaDest.Enabled = True
                '
                Try
                    cmdCreaClie.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_modificaclie.gif")
                Catch ex As Exception
                End Try
                cmdCreaClie.ImageText = oApp.Tr(Me, 129564173210937500, "Modifica clie.")
            End If
            '
            'Controllo autorizzazioni per manopola
            '
            If oCleGsre.LeggiPers("RetailAccessoSintesi", dttAppoggio) Then
                If dttAppoggio.Rows.Count > 0 Then
                    If NTSCInt(dttAppoggio.Rows(0)("val")) = 0 Then
                        Me.cmdSintesi.Enabled = False
                    End If
                End If
            End If
            If oCleGsre.LeggiPers("RetailCondizioniParticolari", dttAppoggio) Then
                If dttAppoggio.Rows.Count > 0 Then
                    If NTSCInt(dttAppoggio.Rows(0)("val")) = 0 Then
                        Me.cmdSalvaCondPart.Enabled = False
                    End If
                End If
            End If
            If oCleGsre.LeggiPers("RetailGeneraCommessa", dttAppoggio) Then
                If dttAppoggio.Rows.Count > 0 Then
                    If NTSCInt(dttAppoggio.Rows(0)("val")) = 0 Then
                        Me.cmdGenNumComm.Enabled = False
                    End If
                End If
            End If

            Me.cmdGiftCard.Visible = oCleGsre.bModGPE

            'CHIAMA LA GESTIONE DELLE ROULES
            GctlSetRoules()

            If Not IsBis() Then
                Me.cmdEsci.Visible = False
                '
                Me.MinimumSize = New Size(Me.Width, Me.Height - Me.cmdEsci.Height)
                '
                Me.Size = MinimumSize
            End If


        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tmTime_TickGsre(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dM As Point
        '
        Try
            If Not pnAll.Visible Then
                Me.Location = New Point(NTSCInt(CDbl(oCallParams.dPar2) - Me.Width / 2), NTSCInt(oCallParams.dPar1))
                pnAll.Visible = True
                Me.Opacity = 100
            Else
                dM = Me.PointToScreen(New Point(0, 0))
                If Not bEnter And Windows.Forms.Cursor.Position.Y < dM.Y And Windows.Forms.Cursor.Position.X < dM.X + 85 Then
                    Me.Close()
                ElseIf Not bEnter And Windows.Forms.Cursor.Position.Y < dM.Y And Windows.Forms.Cursor.Position.X > dM.X + 170 Then
                    Me.Close()
                ElseIf dM.X - 20 <= Windows.Forms.Cursor.Position.X And dM.X + Width + 20 >= Windows.Forms.Cursor.Position.X And _
                        NTSCInt(IIf(bEnter, dM.Y - 5, 0)) <= Windows.Forms.Cursor.Position.Y And dM.Y + Height + 20 >= Windows.Forms.Cursor.Position.Y Then
                Else
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
