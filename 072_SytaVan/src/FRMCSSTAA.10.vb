' Each handler here runs after one of the form's code fields passes validation. It looks the typed
' code up for the current company (DittaCorrente) through oMenu.ValCodiceDb, or through
' oCleStaa.GetAttprevc for one field, and writes the matching description into a paired label. The
' fields come in groups by prefix (Ap, Ac, Rl, Nnc, Nnr), and several groups check against the
' same tables, such as TABTACO, TABCENA, TABTCHI, ORGANIG and NNPREPAG. A code typed as "0" means
' no code and skips the lookup. A failed lookup shows a translated error through oApp, and any
' exception is passed to GestError. The handlers share only the form's controls and the oMenu,
' oApp and oCleStaa objects, so they can run in any order.
Imports System
Imports System.Windows.Forms

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLIENTE
Imports SytaVan.CLE__STAMPA
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports BaseFunzionale
Imports SytaVan.CLN__APP


Partial Public Class FRMCSSTAA
    Inherits FRM__CHIL

#Region "Validated"

    ''' <summary>
    ''' Most handlers follow this pattern. If the field is "0", the label is cleared. Otherwise the
    ''' code is checked against TABTACO with the "N" flag, and cSDe, as it stands after ValCodiceDb
    ''' returns, goes into the label. Because the method is Overridable and wired with Handles, a
    ''' derived form can replace its behaviour.
    ''' </summary>
    Overridable Sub edAp_Codtaco_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edAp_Codtaco.Validated
        Dim cSDe As String = ""
        Try
            ' "0" is compared as the exact raw text, so "00" or " 0" does not count as empty and
            ' still goes to the database lookup.
            If edAp_Codtaco.Text = "0" Then lbXx_codtaco.Text = "" : Exit Sub
            ' Validated fires after the control has already been accepted, so this message cannot
            ' keep focus on the field. The invalid code stays in the field, and the label keeps
            ' whatever description it showed before.
            If Not oMenu.ValCodiceDb(edAp_Codtaco.Text, DittaCorrente, "TABTACO", "N", cSDe) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455237854542289, "Tipo attività inesistente.")) : Exit Sub
            lbXx_codtaco.Text = cSDe
        Catch ex As Exception
            Dim StrErr As String
            ' Any exception, whether from the lookup or from filling the label, ends here.
            ' GestError receives the form and the logging settings from oApp, so the handler never
            ' rethrows.
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Operator lookups pass a DataTable to ValCodiceDb and build the label from its first row
    ''' instead of from the returned string. The row is read only after the lookup has succeeded.
    ''' </summary>
    Overridable Sub edAp_Opinc_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edAp_Opinc.Validated
        Dim mTbDOrg As New DataTable
        Try
            If edAp_Opinc.Text = "0" Then lbXx_OpincAp.Text = "" : Exit Sub
            Dim cSRet As String = ""
            If Not oMenu.ValCodiceDb(edAp_Opinc.Text, DittaCorrente, "ORGANIG", "N", cSRet, mTbDOrg) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455238245839993, "Operatore inesistente.")) : Exit Sub
            ' The two name columns are joined with one space, so "A" and "B" give "A B". If the
            ' second column is empty, the text still ends with a trailing space.
            lbXx_OpincAp.Text = NTSCStr(mTbDOrg.Rows(0).Item("og_descont")) & " " & NTSCStr(mTbDOrg.Rows(0).Item("og_descont2"))
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    Overridable Sub edAp_Codcena_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edAp_Codcena.Validated
        Dim cSDe As String = ""
        Try
            If edAp_Codcena.Text = "0" Then lbXx_codcenaAp.Text = "" : Exit Sub
            If Not oMenu.ValCodiceDb(edAp_Codcena.Text, DittaCorrente, "TABCENA", "N", cSDe) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455241918225521, "Centro inesistente.")) : Exit Sub
            lbXx_codcenaAp.Text = cSDe
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Overridable Sub edAp_Codtchi_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edAp_Codtchi.Validated
        Dim cSDe As String = ""
        Try
            If edAp_Codtchi.Text = "0" Then lbXx_codtchi.Text = "" : Exit Sub
            If Not oMenu.ValCodiceDb(edAp_Codtchi.Text, DittaCorrente, "TABTCHI", "N", cSDe) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455425725498385, "Tipo chiamata inesistente.")) : Exit Sub
            lbXx_codtchi.Text = cSDe
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one has no label to update. "0" just returns, and a valid ID
    ''' leaves the field unchanged.
    ''' </summary>
    Overridable Sub edAp_Idprepag_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edAp_Idprepag.Validated
        Dim mTbApp As New DataTable
        Try
            If edAp_Idprepag.Text = "0" Then Exit Sub
            Dim cSRet As String = ""
            ' After the error message, an unknown ID is replaced with "0". The field never keeps
            ' an invalid ID, and validating it again returns at once.
            If Not oMenu.ValCodiceDb(edAp_Idprepag.Text, DittaCorrente, "NNPREPAG", "N", cSRet, mTbApp) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455242840445629, "ID Prepagato inesistente.")) : edAp_Idprepag.Text = "0" : Exit Sub
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' This lookup goes through oCleStaa.GetAttprevc into a DataSet instead of ValCodiceDb.
    ''' Existence is decided by the row count of the ATTPREVC table that the call leaves in mTbAtC.
    ''' </summary>
    Overridable Sub edAc_Codattp_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edAc_Codattp.Validated

        Dim mTbAtC As DataSet = Nothing
        Try
            If edAc_Codattp.Text = "0" Then lbXx_Codattp.Text = "" : Exit Sub
            oCleStaa.GetAttprevc(edAc_Codattp.Text, mTbAtC)
            ' If ATTPREVC has no rows, the code does not exist. The label then keeps its previous
            ' text, as in the ValCodiceDb handlers.
            If mTbAtC.Tables("ATTPREVC").Rows.Count = 0 Then oApp.MsgBoxErr(oApp.Tr(Me, 129455348558528764, "Commmessa inesistente.")) : Exit Sub
            ' The description comes from the ap_oggetto column of the first returned row.
            lbXx_Codattp.Text = NTSCStr(mTbAtC.Tables("ATTPREVC").Rows(0).Item("ap_oggetto"))

        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' This is the same pattern checked against COMMESS, and the description goes to the Ac label
    ''' for that field.
    ''' </summary>
    Overridable Sub edAc_Commeca_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edAc_Commeca.Validated
        Dim cSDe As String = ""
        Try
            If edAc_Commeca.Text = "0" Then lbXx_CommecaAc.Text = "" : Exit Sub
            If Not oMenu.ValCodiceDb(edAc_Commeca.Text, DittaCorrente, "COMMESS", "N", cSDe) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455348631003664, "Commmessa inesistente.")) : Exit Sub
            lbXx_CommecaAc.Text = cSDe
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' The Ac handlers from here on repeat the Ap checks against the same tables, but each writes
    ''' to its own Ac label. A change to one group's rule usually needs the same change in the other
    ''' group.
    ''' </summary>
    Overridable Sub edAc_Codtaco_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edAc_Codtaco.Validated
        Dim cSDe As String = ""
        Try
            If edAc_Codtaco.Text = "0" Then lbXx_codtacoAc.Text = "" : Exit Sub
            If Not oMenu.ValCodiceDb(edAc_Codtaco.Text, DittaCorrente, "TABTACO", "N", cSDe) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455348826919684, "Tipo attività inesistente.")) : Exit Sub
            lbXx_codtacoAc.Text = cSDe
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' This operator check for the Ac group uses the same ORGANIG lookup and two-column name as the
    ''' Ap operator field.
    ''' </summary>
    Overridable Sub edAc_Opinc_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edAc_Opinc.Validated
        Dim mTbDOrg As New DataTable
        Try
            If edAc_Opinc.Text = "0" Then lbXx_opincAc.Text = "" : Exit Sub
            Dim cSRet As String = ""
            If Not oMenu.ValCodiceDb(edAc_Opinc.Text, DittaCorrente, "ORGANIG", "N", cSRet, mTbDOrg) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455348877418324, "Operatore inesistente.")) : Exit Sub
            lbXx_opincAc.Text = NTSCStr(mTbDOrg.Rows(0).Item("og_descont")) & " " & NTSCStr(mTbDOrg.Rows(0).Item("og_descont2"))
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    Overridable Sub edAc_Codcena_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edAc_Codcena.Validated
        Dim cSDe As String = ""
        Try
            If edAc_Codcena.Text = "0" Then lbXx_codcenaAc.Text = "" : Exit Sub
            If Not oMenu.ValCodiceDb(edAc_Codcena.Text, DittaCorrente, "TABCENA", "N", cSDe) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455349054319424, "Centro inesistente.")) : Exit Sub
            lbXx_codcenaAc.Text = cSDe
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Overridable Sub edAc_Codtchi_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edAc_Codtchi.Validated
        Dim cSDe As String = ""
        Try
            If edAc_Codtchi.Text = "0" Then lbXx_CodtchiAc.Text = "" : Exit Sub
            If Not oMenu.ValCodiceDb(edAc_Codtchi.Text, DittaCorrente, "TABTCHI", "N", cSDe) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455349222648224, "Tipo chiamata inesistente.")) : Exit Sub
            lbXx_CodtchiAc.Text = cSDe
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' This handler mirrors the Ap prepaid-ID handler, including the reset of an unknown ID to "0".
    ''' </summary>
    Overridable Sub edAc_Idprepag_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edAc_Idprepag.Validated
        Dim mTbApp As New DataTable
        Try
            If edAc_Idprepag.Text = "0" Then Exit Sub
            Dim cSRet As String = ""
            If Not oMenu.ValCodiceDb(edAc_Idprepag.Text, DittaCorrente, "NNPREPAG", "N", cSRet, mTbApp) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455425971823865, "ID Prepagato inesistente.")) : edAc_Idprepag.Text = "0" : Exit Sub
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Article codes are the only ones checked with the "S" flag, and the only ones whose text is
    ''' changed before the lookup.
    ''' </summary>
    Overridable Sub edRl_Codart_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edRl_Codart.Validated
        Dim cSRe As String = ""
        Try

            ' The "0" test runs on the text as typed, before it is converted to uppercase.
            If edRl_Codart.Text = "0" Then lbXx_codartRl.Text = "" : Exit Sub
            ' The field is rewritten in uppercase first, so the lookup and the value left in the
            ' field both use the uppercase form. For example, "ab12" becomes "AB12".
            edRl_Codart.Text = UCase(edRl_Codart.Text)
            If Not oMenu.ValCodiceDb(edRl_Codart.Text, DittaCorrente, "ARTICO", "S", cSRe) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455375282128504, "Articolo inesistente.")) : Exit Sub
            lbXx_codartRl.Text = cSRe

        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' This handler fills the label with the operator's two name columns from ORGANIG, joined with
    ''' a space, as the other operator fields do.
    ''' </summary>
    Overridable Sub edRl_Incarass_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edRl_Incarass.Validated
        Dim mTbDOrg As New DataTable
        Try
            If edRl_Incarass.Text = "0" Then lbXx_incarass.Text = "" : Exit Sub
            Dim cSRet As String = ""
            If Not oMenu.ValCodiceDb(edRl_Incarass.Text, DittaCorrente, "ORGANIG", "N", cSRet, mTbDOrg) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455377054724284, "Operatore inesistente.")) : Exit Sub
            lbXx_incarass.Text = NTSCStr(mTbDOrg.Rows(0).Item("og_descont")) & " " & NTSCStr(mTbDOrg.Rows(0).Item("og_descont2"))
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' This second article field repeats the steps above: uppercase, then an ARTICO check with "S".
    ''' It writes to its own label.
    ''' </summary>
    Overridable Sub edRl_Codartp_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edRl_Codartp.Validated
        Dim cSRe As String = ""
        Try

            If edRl_Codartp.Text = "0" Then lbXx_codartp.Text = "" : Exit Sub
            edRl_Codartp.Text = UCase(edRl_Codartp.Text)
            If Not oMenu.ValCodiceDb(edRl_Codartp.Text, DittaCorrente, "ARTICO", "S", cSRe) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455379232400204, "Articolo inesistente.")) : Exit Sub
            lbXx_codartp.Text = cSRe

        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' The contract-type code is checked against TABNNTC, and its description goes to lbXx_codnntc.
    ''' </summary>
    Overridable Sub edNnc_Codnntc_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edNnc_Codnntc.Validated
        Dim cSDe As String = ""
        Try
            If edNnc_Codnntc.Text = "0" Then lbXx_codnntc.Text = "" : Exit Sub
            If Not oMenu.ValCodiceDb(edNnc_Codnntc.Text, DittaCorrente, "TABNNTC", "N", cSDe) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455430029588060, "Tipo contratto inesistente.")) : Exit Sub
            lbXx_codnntc.Text = cSDe
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    ''' <summary>
    ''' This is a third centre field, on the same TABCENA table as the Ap and Ac centre fields, with
    ''' its own label.
    ''' </summary>
    Overridable Sub edNnc_Codcena_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edNnc_Codcena.Validated
        Dim cSDe As String = ""
        Try
            If edNnc_Codcena.Text = "0" Then lbXx_codcenaNnc.Text = "" : Exit Sub
            If Not oMenu.ValCodiceDb(edNnc_Codcena.Text, DittaCorrente, "TABCENA", "N", cSDe) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455431747201288, "Centro inesistente.")) : Exit Sub
            lbXx_codcenaNnc.Text = cSDe
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' This operator field uses the ORGANIG lookup and two-column name described above, writing to
    ''' lbXx_opabitNnc.
    ''' </summary>
    Overridable Sub edNnc_Opabit_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edNnc_Opabit.Validated
        Dim mTbDOrg As New DataTable
        Try
            If edNnc_Opabit.Text = "0" Then lbXx_opabitNnc.Text = "" : Exit Sub
            Dim cSRet As String = ""
            If Not oMenu.ValCodiceDb(edNnc_Opabit.Text, DittaCorrente, "ORGANIG", "N", cSRet, mTbDOrg) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455433484232638, "Operatore inesistente.")) : Exit Sub
            lbXx_opabitNnc.Text = NTSCStr(mTbDOrg.Rows(0).Item("og_descont")) & " " & NTSCStr(mTbDOrg.Rows(0).Item("og_descont2"))
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    ''' <summary>
    ''' The agent code is checked against TABCAGE.
    ''' </summary>
    Overridable Sub edNnr_Codcage_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edNnr_Codcage.Validated
        Dim cSDe As String = ""
        Try
            If edNnr_Codcage.Text = "0" Then lbXx_codcage.Text = "" : Exit Sub
            If Not oMenu.ValCodiceDb(edNnr_Codcage.Text, DittaCorrente, "TABCAGE", "N", cSDe) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455435896941632, "Agente inesistente.")) : Exit Sub
            lbXx_codcage.Text = cSDe
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    ''' <summary>
    ''' This second agent field uses the same TABCAGE table but has its own message text and label.
    ''' Nothing here checks that the two agent codes are different.
    ''' </summary>
    Overridable Sub edNnr_Codcage2_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edNnr_Codcage2.Validated
        Dim cSDe As String = ""
        Try
            If edNnr_Codcage2.Text = "0" Then lbXx_codcage2.Text = "" : Exit Sub
            If Not oMenu.ValCodiceDb(edNnr_Codcage2.Text, DittaCorrente, "TABCAGE", "N", cSDe) Then oApp.MsgBoxErr(oApp.Tr(Me, 129455435918027470, "Agente 2 inesistente.")) : Exit Sub
            lbXx_codcage2.Text = cSDe
        Catch ex As Exception
            Dim StrErr As String
            StrErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


#End Region ' Fine regione Validated

End Class
