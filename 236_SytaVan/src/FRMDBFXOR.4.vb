' Drives a filter form whose option buttons and from/to edit boxes select ranges of customers,
' items, issue and delivery dates, order numbers, TipoBF values and warehouses. On first
' activation it checks two bit flags of the current company's extension modules to decide whether
' the season fields stay usable, then applies default values. On each load it restores the
' previously saved selections into the controls, but only once bInit is already True, and then
' applies the control rules. The Validated handlers normalise the range boxes, and several copy
' the start value into an end box that still holds its default.
Imports SytaVan.CLN__STD

Partial Public Class FRMDBFXOR
    Inherits FRM__CHIL

#Region "Dichiarazioni"

    ' Opzioni clienti
    ' Opzioni articoli
    ' Opzioni data emissione
    ' Opzioni data consegna
    ' Opzioni sul numero degli ordini
    ' Opzioni su TipoBF
    ' Opzioni sul magazzino

#End Region

    ' *************************
    ' ** dichiarazione dei controlli

    Public Overridable Sub FRMDBFXOR_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try
            ' Each flag is tested with a bitwise And on the value returned by ModuliExtDittaDitt;
            ' the season fields are disabled only when both bits are clear, and bModTCO is set
            ' when either bit is present.
            If Not CBool(oCleGnof.ModuliExtDittaDitt(DittaCorrente) And 2097152) And Not CBool(oCleGnof.ModuliExtDittaDitt(DittaCorrente) And 4) Then
                'se non è caricato il modulo di estensione lascio gli oggetti non attivi 
                fmAnnoStagione.Enabled = False
                fmCodiceStagione.Enabled = False
            Else
                bModTCO = True
            End If
            ' Defaults are applied on both branches, after the season fields have been enabled or
            ' disabled.
            GctlApplicaDefaultValue(False)
        Catch ex As Exception
            ' Every handler in this class routes exceptions to GestError with the application's
            ' error info and log file, and does not rethrow them.
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub FRMDBFXOR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Inizializza tutti i controlli visibili sul form corrente
            InitControls()
            ' On the first load bInit is still False, so nothing is restored and the flag is only
            ' switched on below; later loads refill the controls from the saved fields.
            If bInit Then
                ' opzioni sui clienti
                Select Case nOpzClienti
                    ' Customers use case 2 for a partial range, while the other groups use case 1;
                    ' any other value leaves the option buttons as InitControls set them.
                    Case 0 ' tutti
                        optContoTutti.Checked = True
                    Case 2 ' alcuni dall'elenco
                        optContoAlcuni.Checked = True
                        edContoIni.Text = lClientiDal.ToString
                        edContoFin.Text = lClientiAl.ToString

                End Select
                ' opzioni sui articoli
                Select Case nOpzArticoli
                    Case 0 ' tutti
                        optArticoloTutti.Checked = True
                    Case 2 ' alcuni dall'elenco
                        optArticoloAlcuni.Checked = True
                        edCodartIni.Text = strArticoliDal
                        edCodartFin.Text = strArticoliAl
                End Select
                ' opzioni su data di emissione
                Select Case nOpzDataEmiss
                    Case 0 ' tutti
                        optDatordTutti.Checked = True
                    Case 1 ' alcuni dall'elenco
                        optDatordAlcuni.Checked = True
                        edDatordIni.Text = dtDataEmissDal.ToString
                        edDatordFin.Text = dtDataEmissAl.ToString
                End Select
                ' opzioni su data di consegna
                Select Case nOpzDataCons
                    Case 0 ' tutti
                        optDatconsTutti.Checked = True
                    Case 1 ' alcuni dall'elenco
                        optDatconsAlcuni.Checked = True
                        edDatconsIni.Text = dtDataConsDal.ToString
                        edDatconsFin.Text = dtDataConsAl.ToString
                End Select
                ' opzioni sul numero degli ordini ( annoordine/serieordine/numordine/ rigaord dal/al )
                Select Case nOpzNumeroOrdini
                    Case 0 ' tutti
                        optNumordTutti.Checked = True
                    Case 1 ' alcuni dall'elenco
                        optNumordAlcuni.Checked = True
                        edAnnoIni.Text = nAnnoDal.ToString
                        edAnnoFin.Text = nAnnoAl.ToString
                        edSerieIni.Text = strSerieDal.ToString
                        edSerieFin.Text = strSerieAl.ToString
                        edNumordIni.Text = lNumeroDal.ToString
                        edNumordFin.Text = lNumeroAl.ToString
                        edRigaIni.Text = lRigaDal.ToString
                        edRigaFin.Text = lRigaAl.ToString
                End Select
                ' opzioni sui Tipobf
                Select Case nOpzTpbf
                    Case 0 ' tutti
                        optTipoBFTutti.Checked = True
                    Case 1 ' alcuni dall'elenco
                        optTipoBFAlcuni.Checked = True
                        edTipoBFIni.Text = nTpbfDal.ToString
                        edTipoBFFin.Text = nTpbfAl.ToString
                End Select
                ' opzioni sui magazzini
                Select Case nOpzMagaz
                    Case 0 ' tutti
                        optMagazTutti.Checked = True
                    Case 1 ' alcuni dall'elenco
                        optMagazAlcuni.Checked = True
                        edMagazIni.Text = nMagazDal.ToString
                        edMagazFin.Text = nMagazAl.ToString
                End Select
                ' utilizzo solo ordini confermati
                ckImpConfermati.Checked = bOrdiniConfermati
                ckRigConfermate.Checked = bRigheConfermate
            End If
            If Not bInit Then bInit = True
            ' Setto la roules
            GctlSetRoules()
        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub FRMDBFXOR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Only a plain F5 opens the zoom; with Ctrl, Alt or Shift held the key is left
            ' unhandled.
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then
                ' Gestione dello zoom
                Zoom()
                e.Handled = True
            End If
        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edContoIni_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edContoIni.Validated
        Try
            If Not edContoIni.Enabled Then Exit Sub

            ' The end box counts as untouched when it is "0" or nine 9s ("".PadLeft(9, "9"c) =
            ' "999999999"), and only then is it overwritten. For example, a start of 150 with an
            ' end of 999999999 becomes 150 to 150, while an end of 300 is kept.
            If edContoIni.Text <> "0" And (edContoFin.Text = "0" Or edContoFin.Text = "".PadLeft(9, "9"c)) Then
                edContoFin.Text = edContoIni.Text
            End If

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edCodartIni_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodartIni.Validated
        Try

            If Not edCodartIni.Enabled Then Exit Sub

            ' Preparo e formatto la stringa
            If edCodartIni.Text.Trim = "" Then
                ' A blank start is stored as CodartMaxLen spaces, so its Trim is empty and the
                ' copy test below is skipped.
                edCodartIni.Text = "".PadLeft(CodartMaxLen)
            Else
                ' Rendo in maiuscolo
                edCodartIni.Text = edCodartIni.Text.ToUpper
            End If

            ' The end box is treated as a default when it is blank or CodartMaxLen lowercase "z"
            ' characters; in either case the start code is copied into it so the range covers a
            ' single item.
            If edCodartIni.Text.Trim <> "" And (edCodartFin.Text.Trim = "" Or edCodartFin.Text = "".PadLeft(CodartMaxLen, "z"c)) Then
                edCodartFin.Text = edCodartIni.Text
            End If

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edCodartFin_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodartFin.Validated
        Try

            If Not edCodartFin.Enabled Then Exit Sub

            ' Preparo e formatto la stringa
            If edCodartFin.Text.Trim <> "" And edCodartFin.Text <> "".PadLeft(CodartMaxLen, "z"c) Then
                edCodartFin.Text = edCodartFin.Text.ToUpper
            End If

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edSerieIni_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSerieIni.Validated
        Dim strTmp As String = ""
        Try
            If Not edSerieIni.Enabled Then Exit Sub

            ' The text is replaced only when TestSerieMaxLen returns something different, which
            ' avoids reassigning an unchanged value.
            strTmp = TestSerieMaxLen(edSerieIni.Text, False)
            If strTmp <> edSerieIni.Text Then edSerieIni.Text = strTmp

            ' A blank start series becomes a single space before uppercasing.
            If edSerieIni.Text.Trim = "" Then edSerieIni.Text = " "
            edSerieIni.Text = edSerieIni.Text.ToUpper

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edSerieFin_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSerieFin.Validated
        Dim strTmp As String = ""
        Try
            If Not edSerieFin.Enabled Then Exit Sub

            strTmp = TestSerieMaxLen(edSerieFin.Text, False)
            If strTmp <> edSerieFin.Text Then edSerieFin.Text = strTmp

            ' Only an exactly empty string is replaced, so a text made of spaces is kept. The
            ' filler is SerieMaxLen "z" characters, which the following ToUpper immediately turns
            ' into "Z".
            If edSerieFin.Text = "" Then edSerieFin.Text = "z".PadRight(SerieMaxLen, "z"c)
            edSerieFin.Text = edSerieFin.Text.ToUpper

        Catch ex As Exception
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
