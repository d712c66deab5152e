' Partial form code that turns the spare-parts filter controls into an SQL condition on nnricambi,
' puts each filter group back to its default values, and reacts when one of the opTipoStampa
' option buttons is selected. ComponiWhereNnricambi reads the ckRi_ and edRi_ controls, and
' cmdReset3_Click sets those same controls so that the condition keeps only the company clause.
' The other cmdReset handlers each restore one group of controls: codes become "0", text and
' description labels become empty, ranges are opened to their widest bounds, and most checkboxes
' are ticked. Each opTipoStampa handler passes True or False to six group methods (Chiamate,
' Ricambi, Attprevc, Attconsc, Matricole, Contratti) and then calls EnableDisable with its own
' index. Every handler sends exceptions to CLN__STD.GestError with the form, oApp.InfoError and
' oApp.ErrorLogFile.
Partial Public Class FRMCSSTAA
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Builds the condition by exclusion: every unchecked box appends "AND field &lt;&gt; value",
    ''' so a ticked box leaves its value allowed. For example, if only ckRi_Tipoadde1 is unchecked,
    ''' the article text is blank and the warehouse is 0, the result is " nnricambi.codditt =
    ''' &lt;quoted DittaCorrente&gt; AND ri_tipoadde &lt;&gt; 'P'". The string starts with a space
    ''' and has no WHERE keyword. An empty string comes back both when the option test fails and
    ''' when an exception is caught.
    ''' </summary>
    Public Overridable Function ComponiWhereNnricambi() As String
        Try

            ' The condition is built only for opTipoStampa4, 5 or 12. For any other option the
            ' function returns "" and the later filters are skipped entirely.
            If Not opTipoStampa4.Checked And Not opTipoStampa5.Checked And Not opTipoStampa12.Checked Then Return ""

            ' The company clause always comes first, quoted through CStrSQL, so every appended
            ' part can safely begin with " AND".
            ComponiWhereNnricambi = " nnricambi.codditt = " + CLN__STD.CStrSQL(DittaCorrente)
            ' The nine ri_tipoadde boxes each exclude one value. If all nine are unchecked, nine
            ' exclusions pile up, but rows whose ri_tipoadde holds a value outside the nine listed
            ' still pass.
            If Not ckRi_Tipoadde0.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_tipoadde <> ' '"
            End If

            If Not ckRi_Tipoadde1.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_tipoadde <> 'P'"
            End If

            If Not ckRi_Tipoadde2.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_tipoadde <> 'Q'"
            End If

            If Not ckRi_Tipoadde3.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_tipoadde <> 'G'"
            End If

            If Not ckRi_Tipoadde4.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_tipoadde <> 'C'"
            End If

            If Not ckRi_Tipoadde5.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_tipoadde <> 'A'"
            End If

            If Not ckRi_Tipoadde6.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_tipoadde <> 'R'"
            End If

            If Not ckRi_Tipoadde7.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_tipoadde <> 'F'"
            End If

            If Not ckRi_Tipoadde8.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_tipoadde <> 'D'"
            End If

            ' Each N/S pair works the same way: ticking both adds nothing, and unticking both
            ' excludes both 'N' and 'S' for that field.
            If Not ckRi_Genimp0.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_genimp <> 'N'"
            End If

            If Not ckRi_Genimp1.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_genimp <> 'S'"
            End If

            If Not ckRi_Fatturato0.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_fatturato <> 'N'"
            End If

            If Not ckRi_Fatturato1.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_fatturato <> 'S'"
            End If

            If Not ckRi_Scamat0.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_scamat <> 'N'"
            End If

            If Not ckRi_Scamat1.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_scamat <> 'S'"
            End If

            If Not ckRi_Conferm0.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_conferm <> 'N'"
            End If

            If Not ckRi_Conferm1.Checked Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_conferm <> 'S'"
            End If

            ' The article filter is added only when the box holds something other than blanks. It
            ' is an exact match on the quoted text.
            If Not Trim(edRi_Codart.Text) = "" Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_codart = " + CLN__STD.CStrSQL(edRi_Codart.Text)
            End If

            ' A warehouse of 0 means no warehouse filter. A non-zero value is written unquoted, as
            ' the integer returned by NTSCInt, so no text from the box reaches the SQL directly.
            If Not CLN__STD.NTSCInt(edRi_Codmaga.Text) = 0 Then
                ComponiWhereNnricambi = ComponiWhereNnricambi + " AND ri_codmaga = " + CStr(CLN__STD.NTSCInt(edRi_Codmaga.Text))
            End If


        Catch ex As Exception

            Dim mErr As String
            ' GestError shows or logs the error (its last argument is True), and its return value
            ' is not used further here.
            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            ' Resetting the result makes a failure look the same to the caller as "no filter".
            ComponiWhereNnricambi = ""

        End Try
    End Function

    ''' <summary>
    ''' Restores the Op filter group. Code boxes go to "0" and their description labels are cleared,
    ''' every status, flag and priority checkbox is ticked, and the two date-option checkboxes are
    ''' unticked. Focus then goes back to the first field.
    ''' </summary>
    Public Overridable Sub cmdReset2_Click( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReset2.Click
        '--- Gestione errori
        Dim mErr As String
        Try

            edOp_Codart.Text = ""
            lbXx_codartOp.Text = ""
            edOp_Matric1.Text = ""
            edOp_Oggetto.Text = ""
            edOp_Opresp.Text = "0"
            lbXx_opresp.Text = ""
            edOp_Opinc.Text = "0"
            lbXx_opincOp.Text = ""
            edOp_Opricc.Text = "0"
            lbXx_opricc.Text = ""
            ' The closing-date range is widened to 01/01/1900 through 31/12/2099, converted by
            ' IntSetDate into the format the date boxes expect.
            edOp_Datchiaini.Text = CLN__STD.IntSetDate("01/01/1900")
            edOp_Datchiafin.Text = CLN__STD.IntSetDate("31/12/2099")
            edOp_Numcontr.Text = "0"
            edOp_Idprepag.Text = "0"
            edOp_Numcontrp.Text = "0"
            ckOp_Status0.Checked = True
            ckOp_Status1.Checked = True
            ckOp_Status2.Checked = True
            ckOp_Status3.Checked = True
            ckOp_Status4.Checked = True
            ckOp_Status5.Checked = True
            ckOp_Status6.Checked = True
            ckOp_Status7.Checked = True
            ckOp_Status8.Checked = True
            ckOp_Status9.Checked = True
            ckOp_Status10.Checked = True
            ckOp_Status11.Checked = True
            ckOp_Assegnato0.Checked = True
            ckOp_Rma0.Checked = True
            ckOp_Arrmat0.Checked = True
            ckOp_Restmat0.Checked = True
            ckOp_Apcomm0.Checked = True
            ckOp_Assegnato1.Checked = True
            ckOp_Rma1.Checked = True
            ckOp_Arrmat1.Checked = True
            ckOp_Restmat1.Checked = True
            ckOp_Apcomm1.Checked = True
            edOp_Commecaini.Text = "0"
            ' Together with the "0" start value, this upper bound opens the range across all
            ' nine-digit numbers.
            edOp_Commecafin.Text = "999999999"
            ckOp_Prior0.Checked = True
            ckOp_Prior1.Checked = True
            ckOp_Prior2.Checked = True
            ckOp_Datchiu.Checked = False
            ckOp_Datscad.Checked = False

            edOp_Codart.Focus()
            Exit Sub

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Restores exactly the controls that ComponiWhereNnricambi reads. With every box ticked, the
    ''' article blank and the warehouse "0", that function adds no exclusions and returns only the
    ''' codditt clause (when option 4, 5 or 12 is selected).
    ''' </summary>
    Public Overridable Sub cmdReset3_Click( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReset3.Click
        '--- Gestione errori
        Dim mErr As String
        Try

            ckRi_Tipoadde0.Checked = True
            ckRi_Tipoadde1.Checked = True
            ckRi_Tipoadde2.Checked = True
            ckRi_Tipoadde3.Checked = True
            ckRi_Tipoadde4.Checked = True
            ckRi_Tipoadde5.Checked = True
            ckRi_Tipoadde6.Checked = True
            ckRi_Tipoadde7.Checked = True
            ckRi_Tipoadde8.Checked = True
            ckRi_Genimp0.Checked = True
            ckRi_Fatturato0.Checked = True
            ckRi_Scamat0.Checked = True
            ckRi_Conferm0.Checked = True
            ckRi_Genimp1.Checked = True
            ckRi_Fatturato1.Checked = True
            ckRi_Scamat1.Checked = True
            ckRi_Conferm1.Checked = True
            edRi_Codart.Text = ""
            lbXx_CodartRi.Text = ""
            ' "0" is the value that makes ComponiWhereNnricambi skip the ri_codmaga condition.
            edRi_Codmaga.Text = "0"
            lbXx_codmaga.Text = ""
            ckRi_Tipoadde0.Focus()
            Exit Sub

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Restores the Ap filter group: codes to "0", labels and subject cleared, both Flevas boxes
    ''' ticked, and the date option unticked.
    ''' </summary>
    Public Overridable Sub cmdReset4_Click( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReset4.Click
        '--- Gestione errori
        Dim mErr As String
        Try

            edAp_Commeca.Text = "0"
            lbXx_commeca.Text = ""
            edAp_Codtaco.Text = "0"
            lbXx_codtaco.Text = ""
            edAp_Opinc.Text = "0"
            lbXx_OpincAp.Text = ""
            edAp_Codcena.Text = "0"
            lbXx_codcenaAp.Text = ""
            edAp_Codtchi.Text = "0"
            lbXx_codtchi.Text = ""
            edAp_Idprepag.Text = "0"
            ' The combo is reset by value rather than by index, so the item list must contain an
            ' entry whose value is "E".
            cbAp_confermato.SelectedValue = "E"
            edAp_Oggetto.Text = ""
            ckAp_Flevas0.Checked = True
            ckAp_Flevas1.Checked = True
            ckAp_Dataprev.Checked = False

            edAp_Commeca.Focus()
            Exit Sub

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Restores the Ac filter group in the same way as cmdReset4_Click. It clears the same
    ''' description labels lbXx_commeca, lbXx_codtaco, lbXx_OpincAp, lbXx_codcenaAp and
    ''' lbXx_codtchi, so these labels are shared by both groups, and resetting either group blanks
    ''' them.
    ''' </summary>
    Public Overridable Sub cmdReset5_Click( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReset5.Click
        '--- Gestione errori
        Dim mErr As String
        Try

            edAc_Codattp.Text = "0"
            lbXx_Codattp.Text = ""
            edAc_Commeca.Text = "0"
            lbXx_commeca.Text = ""
            edAc_Codtaco.Text = "0"
            lbXx_codtaco.Text = ""
            edAc_Opinc.Text = "0"
            lbXx_OpincAp.Text = ""
            edAc_Codcena.Text = "0"
            lbXx_codcenaAp.Text = ""
            edAc_Codtchi.Text = "0"
            lbXx_codtchi.Text = ""
            edAc_Idprepag.Text = "0"
            edAc_Oggetto.Text = ""
            ' The execution-date option is unticked, while both Salcon and Fatturato pairs are
            ' ticked so that neither value of those pairs is excluded.
            ckAc_Dataesec.Checked = False
            ckAc_Salcon0.Checked = True
            ckAc_Fatturato0.Checked = True
            ckAc_Salcon1.Checked = True
            ckAc_Fatturato1.Checked = True

            edAc_Codattp.Focus()
            Exit Sub

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Restores the Rl filter group: the article selection and extension options are unticked, the
    ''' date options are cleared, and all status and type boxes are ticked.
    ''' </summary>
    Public Overridable Sub cmdReset6_Click( _
        ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReset6.Click
        '--- Gestione errori
        Dim mErr As String
        Try

            ckRl_SelCodart.Checked = False
            ckRl_Estensioni.Checked = False
            edRl_Codart.Text = ""
            lbXx_codartRl.Text = ""
            ' The serial-number range runs from 30 spaces to 30 'z' characters: a low and a high
            ' text bound, each 30 characters long.
            edRl_Matricini.Text = "".PadLeft(30, " "c)
            edRl_Matricfin.Text = "".PadLeft(30, "z"c)
            edRl_Incarass.Text = "0"
            lbXx_incarass.Text = ""
            ckRl_Dtrilascio.Checked = False
            ckRl_dtacqf.Checked = False
            ckRl_Datman1.Checked = False
            ckRl_Datman2.Checked = False
            ckRl_Dtdisin.Checked = False
            ckRl_Status0.Checked = True
            ckRl_Status1.Checked = True
            ckRl_Status2.Checked = True
            ckRl_Status3.Checked = True
            ckRl_Status4.Checked = True
            ckRl_Tipomatr0.Checked = True
            ckRl_Tipomatr1.Checked = True
            ckRl_Codartp.Checked = False

            ' Focus goes to the article-selection button rather than to an edit box, because
            ' ckRl_SelCodart has just been unticked.
            cmdRl_Selcodart.Focus()
            Exit Sub

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Restores the Nnc filter group: the number range is 0 to 999999999, codes are "0", and every
    ''' status, type and flag pair is ticked.
    ''' </summary>
    Public Overridable Sub cmdReset7_Click( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReset7.Click
        '--- Gestione errori
        Dim mErr As String
        Try

            edNnc_Numcontrini.Text = "0"
            edNnc_Numcontrfin.Text = "999999999"
            edNnc_Codnntc.Text = "0"
            lbXx_codnntc.Text = ""
            ' Three date ranges (stipulation, decorrence, expiry by field name) all get the same
            ' 1900–2099 bounds through IntSetDate.
            edNnc_Datastipini.Text = CLN__STD.IntSetDate("01/01/1900")
            edNnc_Datastipfin.Text = CLN__STD.IntSetDate("31/12/2099")
            edNnc_Datadec1ini.Text = CLN__STD.IntSetDate("01/01/1900")
            edNnc_Datadec1fin.Text = CLN__STD.IntSetDate("31/12/2099")
            edNnc_Datascanini.Text = CLN__STD.IntSetDate("01/01/1900")
            edNnc_Datascanfin.Text = CLN__STD.IntSetDate("31/12/2099")
            edNnc_Codcena.Text = "0"
            lbXx_codcenaNnc.Text = ""
            edNnc_Opabit.Text = "0"
            lbXx_opabitNnc.Text = ""
            ckNnc_Status0.Checked = True
            ckNnc_Status1.Checked = True
            ckNnc_Status2.Checked = True
            ckNnc_Status3.Checked = True
            ckNnc_Status4.Checked = True
            ckNnc_Status5.Checked = True
            ckNnc_Tipocon0.Checked = True
            ckNnc_Tipocon1.Checked = True
            ckNnc_Tipocon2.Checked = True
            ckNnc_Assbloc0.Checked = True
            ckNnc_Flag10.Checked = True
            ckNnc_Flag20.Checked = True
            ckNnc_Clifor0.Checked = True
            ckNnc_Assnol0.Checked = True
            ckNnc_Assbloc1.Checked = True
            ckNnc_Flag11.Checked = True
            ckNnc_Flag21.Checked = True
            ckNnc_Clifor1.Checked = True
            ckNnc_Assnol1.Checked = True
            ' Unlike the other boxes in this group, ckRinnovi is reset to unticked.
            ckRinnovi.Checked = False

            edNnc_Numcontrini.Focus()
            Exit Sub

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when the button becomes checked and when it becomes unchecked. The
    ''' If lets only the newly selected option act, so the deselected one does nothing. Option 0
    ''' enables only Chiamate.
    ''' </summary>
    Public Overridable Sub opTipoStampa0_CheckedChanged( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles opTipoStampa0.CheckedChanged
        Dim mErr As String
        Try

            ' All six group methods are called every time, with an explicit True or False. The
            ' result therefore never depends on which option was selected before. EnableDisable
            ' always runs last.
            If opTipoStampa0.Checked Then
                Chiamate(True)
                Ricambi(False)
                Attprevc(False)
                Attconsc(False)
                Matricole(False)
                Contratti(False)
                EnableDisable(0)
            End If

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub opTipoStampa1_CheckedChanged( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles opTipoStampa1.CheckedChanged
        Dim mErr As String
        Try

            ' Option 1 adds Attprevc to Chiamate.
            If opTipoStampa1.Checked Then
                Chiamate(True)
                Ricambi(False)
                Attprevc(True)
                Attconsc(False)
                Matricole(False)
                Contratti(False)
                EnableDisable(1)
            End If

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub opTipoStampa2_CheckedChanged( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles opTipoStampa2.CheckedChanged
        Dim mErr As String
        Try

            ' Option 2 passes the same six values as option 1 and differs only in the index given
            ' to EnableDisable.
            If opTipoStampa2.Checked Then
                Chiamate(True)
                Ricambi(False)
                Attprevc(True)
                Attconsc(False)
                Matricole(False)
                Contratti(False)
                EnableDisable(2)
            End If

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub opTipoStampa3_CheckedChanged( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles opTipoStampa3.CheckedChanged
        Dim mErr As String
        Try

            ' Option 3 pairs Chiamate with Attconsc instead of Attprevc.
            If opTipoStampa3.Checked Then
                Chiamate(True)
                Ricambi(False)
                Attprevc(False)
                Attconsc(True)
                Matricole(False)
                Contratti(False)
                EnableDisable(3)
            End If

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub opTipoStampa4_CheckedChanged( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles opTipoStampa4.CheckedChanged
        Dim mErr As String
        Try

            ' Option 4 is one of the two handlers here that pass True to Ricambi, matching
            ' ComponiWhereNnricambi, which builds its condition for this option.
            If opTipoStampa4.Checked Then
                Chiamate(True)
                Ricambi(True)
                Attprevc(True)
                Attconsc(False)
                Matricole(False)
                Contratti(False)
                EnableDisable(4)
            End If

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub opTipoStampa5_CheckedChanged( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles opTipoStampa5.CheckedChanged
        Dim mErr As String
        Try

            ' Option 5 also enables Ricambi, but pairs it with Attconsc rather than Attprevc.
            If opTipoStampa5.Checked Then
                Chiamate(True)
                Ricambi(True)
                Attprevc(False)
                Attconsc(True)
                Matricole(False)
                Contratti(False)
                EnableDisable(5)
            End If

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub opTipoStampa6_CheckedChanged( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles opTipoStampa6.CheckedChanged
        Dim mErr As String
        Try

            ' Option 6 turns Chiamate off and enables only Matricole.
            If opTipoStampa6.Checked Then
                Chiamate(False)
                Ricambi(False)
                Attprevc(False)
                Attconsc(False)
                Matricole(True)
                Contratti(False)
                EnableDisable(6)
            End If

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub opTipoStampa7_CheckedChanged( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles opTipoStampa7.CheckedChanged
        Dim mErr As String
        Try

            ' Option 7 passes the same values as option 6, and only the EnableDisable index
            ' differs.
            If opTipoStampa7.Checked Then
                Chiamate(False)
                Ricambi(False)
                Attprevc(False)
                Attconsc(False)
                Matricole(True)
                Contratti(False)
                EnableDisable(7)
            End If

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    Public Overridable Sub opTipoStampa8_CheckedChanged( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles opTipoStampa8.CheckedChanged
        Dim mErr As String
        Try

            ' Option 8 enables Matricole together with Chiamate.
            If opTipoStampa8.Checked Then
                Chiamate(True)
                Ricambi(False)
                Attprevc(False)
                Attconsc(False)
                Matricole(True)
                Contratti(False)
                EnableDisable(8)
            End If

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub opTipoStampa9_CheckedChanged( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles opTipoStampa9.CheckedChanged
        Dim mErr As String
        Try

            ' Option 9 enables three groups: Chiamate, Attconsc and Matricole.
            If opTipoStampa9.Checked Then
                Chiamate(True)
                Ricambi(False)
                Attprevc(False)
                Attconsc(True)
                Matricole(True)
                Contratti(False)
                EnableDisable(9)
            End If

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub opTipoStampa10_CheckedChanged( _
                       ByVal sender As Object, ByVal e As System.EventArgs) Handles opTipoStampa10.CheckedChanged
        Dim mErr As String
        Try

            ' Option 10 disables every other group and enables only Contratti before calling
            ' EnableDisable(10).
            If opTipoStampa10.Checked Then
                Chiamate(False)
                Ricambi(False)
                Attprevc(False)
                Attconsc(False)
                Matricole(False)
                Contratti(True)
                EnableDisable(10)
            End If

        Catch ex As Exception

            mErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
