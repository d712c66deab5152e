' Drives the dialog that sets up a price-list processing run. It reacts to the option buttons and
' check boxes by enabling, hiding and resetting the related input fields, and it fills the two
' combo boxes with fixed code tables. It also writes the promotion choice into the shared oCleElar
' entity. Events raised by that entity reach GestisciEventiEntity, which updates the status label
' or opens the FRMMGINEA and FRMMGVRIS modal forms, each initialised with the same oCleElar.
' Handlers that set cbAppMis.SelectedValue depend on CaricaCombo having bound that combo first.
#Region " Imports "

Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports SytaVan.CLE__CLDP


#End Region
 
Partial Public Class FRMMGELAR

    Inherits FRM__CHIL

#Region " Codice generato dalla Factory "

#End Region

#Region " Funzioni eseguite al variare del valore delle maschere "

    ''' <summary>
    ''' Acts only when this option becomes checked; unchecking does nothing, so the state of the
    ''' fields is set by whichever option was checked last.
    ''' </summary>
    Public Overridable Sub opPercentuale_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opPercentuale.CheckedChanged
        Try

            If opPercentuale.Checked = True Then
                GctlSetVisEnab(lbArrotond, False)
                GctlSetVisEnab(lbRicar1, False)
                GctlSetVisEnab(lbRicar2, False)
                lbValore.Enabled = False
                lbAppMis.Enabled = False
                GctlSetVisEnab(edArrotond, False)
                GctlSetVisEnab(edRicar1, False)
                GctlSetVisEnab(edRicar2, False)
                ' Resets the value to zero and the unit to "P" so that no leftover input from
                ' another option is carried into a percentage run.
                edValore.Text = "0"
                edValore.Enabled = False
                cbAppMis.Enabled = False
                cbAppMis.SelectedValue = "P"
                GctlSetVisEnab(ckAggiungiIVA, False)
            End If

        Catch ex As Exception
            ' Every handler in this file catches its own exceptions and passes them to GestError,
            ' so a failure never escapes the UI event.
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    Public Overridable Sub opQualsiasiFase_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opQualsiasiFase.CheckedChanged
        ' nasconde e disabilita il campo edFase, per default 0=qualsiasi fase
        Try
            ' Hides edFase only if it is visible and resets it to "0", the value the original
            ' comment gives as meaning any phase.
            If (opQualsiasiFase.Checked = True) Then
                If edFase.Visible = True Then
                    edFase.Text = "0"
                    edFase.Enabled = False
                    edFase.Visible = False
                End If
            End If
        Catch ex As Exception
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub opRicarico_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opRicarico.CheckedChanged
        Try

            ' Apart from the rounding field, every numeric field is zeroed and locked, so a markup
            ' run never uses the value, markup or unit inputs.
            If opRicarico.Checked = True Then
                GctlSetVisEnab(lbArrotond, False)
                lbRicar1.Enabled = False
                lbRicar2.Enabled = False
                lbValore.Enabled = False
                lbAppMis.Enabled = False
                ' Refills the rounding field from the entity's current strArroPrx each time this
                ' option is chosen, which discards anything typed there before.
                edArrotond.Text = IntSetNum(oCleElar.strArroPrx)
                GctlSetVisEnab(edArrotond, False)
                edRicar1.Text = "0"
                edRicar1.Enabled = False
                edRicar2.Text = "0"
                edRicar2.Enabled = False
                edValore.Text = "0"
                edValore.Enabled = False
                cbAppMis.Enabled = False
                cbAppMis.SelectedValue = "P"
                GctlSetVisEnab(ckAggiungiIVA, False)
            End If

        Catch ex As Exception
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub opScorporaIva_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opScorporaIva.CheckedChanged
        Try


            ' The fields are cleared before they are disabled; the rounding field is reloaded from
            ' the entity, and add-VAT is forced off so that it cannot be combined with removing
            ' VAT.
            If opScorporaIva.Checked = True Then
                edRicar1.Text = "0"
                edRicar2.Text = "0"
                edValore.Text = "0"
                cbAppMis.SelectedValue = "P"

                lbRicar1.Enabled = False
                lbRicar2.Enabled = False
                lbValore.Enabled = False
                lbAppMis.Enabled = False
                edRicar1.Enabled = False
                edRicar2.Enabled = False
                edValore.Enabled = False
                cbAppMis.Enabled = False

                GctlSetVisEnab(lbArrotond, False)
                GctlSetVisEnab(edArrotond, False)
                edArrotond.Text = IntSetNum(oCleElar.strArroPrx)
                ' Unchecking before disabling ensures a disabled add-VAT box cannot stay checked.
                ckAggiungiIVA.Checked = False
                ckAggiungiIVA.Enabled = False
            End If

        Catch ex As Exception
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    Public Overridable Sub opSoloFase_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opSoloFase.CheckedChanged
        ' visualizza edFase,
        Try
            ' Only acts when edFase is hidden, so checking this option again while the field is
            ' already shown leaves it untouched.
            If (opSoloFase.Checked = True) Then
                If (edFase.Visible = False) Then
                    GctlSetVisEnab(edFase, True)
                    GctlSetVisEnab(edFase, False)
                End If
            End If
        Catch ex As Exception
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    Public Overridable Sub opUltimaFase_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opUltimaFase.CheckedChanged
        ' nasconde e disabilita il campo edFase, per default 0=qualsiasi fase
        Try

            If (opUltimaFase.Checked = True) Then
                If edFase.Visible = True Then
                    edFase.Text = "0"
                    edFase.Enabled = False
                    edFase.Visible = False
                End If
            End If
        Catch ex As Exception
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub opValore_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opValore.CheckedChanged
        Try


            ' Zeroes both markups and restores the default unit "P"; the value, unit and add-VAT
            ' controls are passed to GctlSetVisEnab instead.
            If opValore.Checked = True Then
                lbArrotond.Enabled = False
                lbRicar1.Enabled = False
                lbRicar2.Enabled = False
                lbAppMis.Enabled = True
                GctlSetVisEnab(lbValore, False)
                edArrotond.Text = IntSetNum(oCleElar.strArroPrx)
                edArrotond.Enabled = False
                edRicar1.Text = "0"
                edRicar1.Enabled = False
                edRicar2.Text = "0"
                edRicar2.Enabled = False
                GctlSetVisEnab(edValore, False)
                GctlSetVisEnab(cbAppMis, False)
                cbAppMis.SelectedValue = "P"
                GctlSetVisEnab(ckAggiungiIVA, False)
            End If

        Catch ex As Exception
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves the three promotion options. CheckedChanged fires both on the option
    ''' losing its check and on the one gaining it, so this may run twice per click; the last run
    ''' sees the final state.
    ''' </summary>
    Public Overridable Sub opPromozioni_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opPromoSpecifica.CheckedChanged, opTuttePromo.CheckedChanged, opNoPromo.CheckedChanged
        Try
            ' Select Case True runs the first branch whose Checked is True. Case Else covers
            ' opTuttePromo, and also the moment when no option is checked yet.
            Select Case True
                Case opPromoSpecifica.Checked
                    edPromo.Enabled = True
                    ' Writes the promotion type straight into the shared entity: "S" specific, "N"
                    ' none, "T" all; edCodtpro is locked only for "T".
                    oCleElar.strTipoPromo = "S"
                    edCodtpro.Enabled = True
                Case opNoPromo.Checked
                    edPromo.Enabled = False
                    oCleElar.strTipoPromo = "N"
                    edCodtpro.Enabled = True
                Case Else
                    edPromo.Enabled = False
                    oCleElar.strTipoPromo = "T"
                    edCodtpro.Enabled = False
            End Select
        Catch ex As Exception
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub ckNetto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckNetto.CheckedChanged
        Try
            'se sto settando NETTO a TRUE e SCONTI DA COND. COMM. è checkato, allora levo il check da SCONTI DA COND. COMM.
            If ckNetto.Enabled And ckNetto.Checked And ckScontiDaCondComm.Enabled And ckScontiDaCondComm.Checked Then
                ckScontiDaCondComm.Checked = False
            End If
        Catch ex As Exception
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub ckScontiDaCondComm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckScontiDaCondComm.CheckedChanged
        Try
            'se sto settando SCONTI DA COND. COMM. a TRUE e NETTO è checkato, allora levo il check da NETTO.
            If ckScontiDaCondComm.Enabled And ckScontiDaCondComm.Checked And ckNetto.Enabled And ckNetto.Checked Then
                ckNetto.Checked = False
            End If
        Catch ex As Exception
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Sets up the form for building a special customer list from a generic one. Only the label
    ''' text differs from CampiSpecialeFornitoreDaGenerico.
    ''' </summary>
    Public Overridable Sub CampiSpecialeClienteDaGenerico()

        Try
            GctlSetVisEnab(lbConto, False)
            lbConto.Text = oApp.Tr(Me, 130372807679968794, "Cliente")
            lbListpar1.Enabled = False
            lbListpar2.Enabled = False
            lbListpar3.Enabled = False
            ' The source list is fixed to "1" before its field is passed to GctlSetVisEnab.
            edListpar.Text = "1"
            lbListelab.Enabled = False
            edListelab.Enabled = False
            GctlSetVisEnab(edConto, False)
            GctlSetVisEnab(edCoddest, False)
            GctlSetVisEnab(lbListpar, False)
            GctlSetVisEnab(edListpar, False)
            ckAggiornalistini.Visible = False
            ' Markup is blocked for this kind of run, as the inline comment says; opRicarico's own
            ' handler is not undone here.
            opRicarico.Enabled = False 'NON POSSO ESEGUIRE UN RICARICO SU UN CONTO
            GctlSetVisEnab(ckNetto, False) 'il netto non mi serve se non sto caricando un condcomm
            ckNetto.Enabled = False
            ' ckNetto is cleared before the discount box is disabled, so the mutual-exclusion
            ' handlers find nothing left to change.
            ckNetto.Checked = False
            AbilitaDisabilitaScontiDaCondComm(False)
        Catch ex As Exception
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as CampiSpecialeClienteDaGenerico, with the label set for suppliers.
    ''' </summary>
    Public Overridable Sub CampiSpecialeFornitoreDaGenerico()
        Try
            GctlSetVisEnab(lbConto, False)
            lbConto.Text = oApp.Tr(Me, 130372807582684864, "Fornitore")
            lbListpar1.Enabled = False
            lbListpar2.Enabled = False
            lbListpar3.Enabled = False
            edListpar.Text = "1"
            lbListelab.Enabled = False
            edListelab.Enabled = False
            GctlSetVisEnab(edConto, False)
            GctlSetVisEnab(edCoddest, False)
            GctlSetVisEnab(lbListpar, False)
            GctlSetVisEnab(edListpar, False)
            ckAggiornalistini.Visible = False
            opRicarico.Enabled = False 'NON POSSO ESEGUIRE UN RICARICO SU UN CONTO
            GctlSetVisEnab(ckNetto, False) ' il netto non mi serve se non sto caricando un condcomm
            ckNetto.Enabled = False
            ckNetto.Checked = False
            AbilitaDisabilitaScontiDaCondComm(False)
        Catch ex As Exception
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the lookup tables in memory instead of reading them from the database. cbAppMis gets
    ''' string codes P/C/S and cbTipoElaborazione gets integer codes 1 to 7.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim tabTipoRicarico As DataTable
        Dim tabTipoElaborazione As DataTable

        Try
    
            tabTipoRicarico = New DataTable
            tabTipoRicarico.Columns.Add("cod", GetType(System.String))
            tabTipoRicarico.Columns.Add("val", GetType(System.String))

            tabTipoRicarico.Rows.Add(New Object() {"P", "Principale"})
            tabTipoRicarico.Rows.Add(New Object() {"C", "Confezione"})
            tabTipoRicarico.Rows.Add(New Object() {"S", "Secondaria"})

            tabTipoRicarico.AcceptChanges()
            ' Binding with ValueMember "cod" is what lets the option handlers select the unit by
            ' code, for example SelectedValue = "P" shows "Principale".
            cbAppMis.DataSource = tabTipoRicarico
            cbAppMis.ValueMember = "cod"
            cbAppMis.DisplayMember = "val"

            'TIPO ELABORAZIONE
            tabTipoElaborazione = New DataTable
            ' The code column is Int32, so SelectedValue of this combo is an Integer, not a
            ' string.
            tabTipoElaborazione.Columns.Add("cod", GetType(System.Int32))
            tabTipoElaborazione.Columns.Add("val", GetType(System.String))

            tabTipoElaborazione.Rows.Add(New Object() {1, "Listino Generico"})
            tabTipoElaborazione.Rows.Add(New Object() {2, "Speciale Clienti"})
            tabTipoElaborazione.Rows.Add(New Object() {3, "Speciale Fornitori"})
            tabTipoElaborazione.Rows.Add(New Object() {4, "Generico da Listino Clienti"})
            tabTipoElaborazione.Rows.Add(New Object() {5, "Generico da Listino Fornitori"})
            tabTipoElaborazione.Rows.Add(New Object() {6, "Speciale Clienti da Listino Generico"})
            tabTipoElaborazione.Rows.Add(New Object() {7, "Speciale Fornitori da Listino Generico"})

            tabTipoElaborazione.AcceptChanges()
            cbTipoElaborazione.DataSource = tabTipoElaborazione
            cbTipoElaborazione.ValueMember = "cod"
            cbTipoElaborazione.DisplayMember = "val"
        
        Catch ex As Exception
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Handles events raised by the entity; events not thrown through this form are ignored before
    ''' the base class sees them.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim arrayEventi() As String
        Dim i As Integer
        Dim ss As String

        If Not Me.IsMyThrowRemoteEvent Then

            Exit Sub

        End If

        MyBase.GestisciEventiEntity(sender, e)
        Try

            ' A type of 10 characters is the minimum for one "NAME:" tag to be matched.
            If e.TipoEvento.Length < 10 Then Exit Sub

            ' One event may carry several tags joined by "|". For example, "STATUSBAR:|VISRISULT:"
            ' updates the label and then opens the results form.
            arrayEventi = e.TipoEvento.Split("|"c)

            For i = 0 To arrayEventi.Length() - 1

                ' Only the first 10 characters are compared, so a token may carry extra text after
                ' its tag. A token shorter than 10 characters makes Substring throw; the Catch
                ' below then skips the rest of the tokens.
                ss = arrayEventi(i).Substring(0, 10)

                Select Case ss

                    Case "STATUSBAR:"
                        ' The status text comes from e.Message, and Refresh repaints it at once
                        ' while the processing goes on.
                        lbStatus.Text = e.Message
                        Me.Refresh()

                    Case "SALTALIST:"
                        Me.Salta()
                        Me.Refresh()

                    Case "VISRISULT:"
                        Me.visRisult()

                End Select

            Next

        Catch ex As Exception
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    ''' <summary>
    ''' Opens FRMMGINEA modally on oCleElar. Returns True once the dialog closes, and keeps the
    ''' initial False if opening or initialising it throws.
    ''' </summary>
    Public Overridable Function Salta() As Boolean


        Salta = False
        Dim oCleClnt As New CLE__CLDP()
        Dim oFrm As FRMMGINEA = Nothing
        Try

            Try

                oFrm = NTSNewFormModal("FRMMGINEA")
                ' nIneaRichiesta starts at 0 before Init; after ShowDialog returns, the value left
                ' by the dialog is copied back into oCleElar.nRichiesta.
                oFrm.nIneaRichiesta = 0
                oFrm.Init(oMenu, oCleClnt, DittaCorrente)
                oFrm.InitEntity(oCleElar)
                oFrm.ShowDialog()
                'aggiorno eventuali modifiche
                oCleElar.nRichiesta = oFrm.nIneaRichiesta

                Return True

            Catch ex As Exception
                Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
            End Try
        Finally
            ' The inner Catch logs errors; Finally disposes the modal form whether or not it was
            ' shown.
            If oFrm IsNot Nothing Then oFrm.Dispose()
            oFrm = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows the results form on the same entity. With no explicit assignment, the Boolean result
    ''' stays at its default False when an exception is caught.
    ''' </summary>
    Public Overridable Function visRisult() As Boolean


        Dim oCleClnt As New CLE__CLDP()
        Dim oFrm As FRMMGVRIS = Nothing
        Try

            Try

                oFrm = NTSNewFormModal("FRMMGVRIS")
                oFrm.Init(oMenu, oCleClnt, DittaCorrente)
                oFrm.InitEntity(oCleElar)
                oFrm.ShowDialog()


                Return True

            Catch ex As Exception
                Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
            End Try
        Finally
            If oFrm IsNot Nothing Then oFrm.Dispose()
            oFrm = Nothing
        End Try
    End Function

#Region "SCONTI DA CONDIZIONI COMMERCIALI"
    ''' <summary>
    ''' Enables or disables the commercial-condition discount box. Disabling always clears it;
    ''' enabling restores the last saved choice.
    ''' </summary>
    Public Overridable Sub AbilitaDisabilitaScontiDaCondComm(ByVal bAbilita As Boolean)
        Try
            ckScontiDaCondComm.Enabled = bAbilita
            If bAbilita = False Then
                ckScontiDaCondComm.Checked = False
            Else
                ' The saved setting defaults to "-1" and CBool("-1") is True, so the box starts
                ' checked when nothing has been stored.
                ckScontiDaCondComm.Checked = CBool(oMenu.GetSettingBus("BSMGELAR", "RECENT", ".", "ScontiDaCondComm", "-1", " ", "-1"))
            End If
        Catch ex As Exception
            Dim szMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
#End Region

End Class
