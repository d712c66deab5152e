' Validates and holds the selection criteria of a filter form derived from FRM__CHIL: public
' fields keep flags, SQL WHERE strings and from/to bounds for the data filter. CheckSelection
' walks every range typed on the form, and at the first whose start exceeds its end it shows a
' translated error, in most cases resets both bounds to their widest values, focuses the start
' field and returns False. True means every checked range is ordered. Zoom opens the standard zoom
' for whichever control has focus and hands focus back to it.
Imports SytaVan.CLN__STD

Partial Public Class FRMDBFXOR
    Inherits FRM__CHIL

    Public strMsg As String = ""

    Public bInit As Boolean = False
    ''' <summary>
    ''' Starts True, so the selection counts as cancelled until something sets it to False.
    ''' </summary>
    Public bCancel As Boolean = True


    'Variabili per il filtro dei dati
    Public bAll As Boolean = False
    Public strSQLWHERE As String = ""
    Public strSQLWHEREODBC As String = ""
    Public strSQLWHEREIP As String = ""
    Public strSQLWHEREIPODBC As String = ""

    Public nOpzClienti As Integer = 0
    Public lClientiDal As Integer = 0
    Public lClientiAl As Integer = 0

    Public nOpzArticoli As Integer = 0
    Public strArticoliDal As String = ""
    Public strArticoliAl As String = ""

    Public nOpzDataEmiss As Integer = 0

    Public nOpzDataCons As Integer = 0

    Public nOpzNumeroOrdini As Integer = 0
    Public nAnnoDal As Integer = 0
    Public nAnnoAl As Integer = 0

    Public strSerieDal As String = ""
    Public strSerieAl As String = ""

    Public lNumeroDal As Integer = 0
    Public lNumeroAl As Integer = 0
    Public lRigaDal As Integer = 0
    Public lRigaAl As Integer = 0

    Public nOpzTpbf As Integer = 0
    Public nTpbfDal As Integer = 0
    Public nTpbfAl As Integer = 0

    Public nOpzMagaz As Integer = 0
    Public nMagazDal As Integer = 0
    Public nMagazAl As Integer = 0

    Public bOrdiniConfermati As Boolean = False
    Public bRigheConfermate As Boolean = False

    Public nAnnoStagioneIni As Integer = 0
    Public nAnnoStagioneFin As Integer = 0
    Public nCodiceStagioneIni As Integer = 0
    Public nCodiceStagioneFin As Integer = 0
    Public bModTCO As Boolean = False

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, so at most one message appears
    ''' per call. The single-field range checks apply only when their Alcuni option is checked,
    ''' while the composite year/series/number/row check and both season checks always run. If an
    ''' exception is caught, GestError logs it and the function reaches End Function without a
    ''' Return, yielding the Boolean default False.
    ''' </summary>
    Public Overridable Function CheckSelection() As Boolean
        Try
            ValidaLastControl()

            If optContoAlcuni.Checked Then
                ' Bounds are compared after NTSCInt conversion, so a start of 500 with an end of
                ' 40 fails. The reset restores the range 0 to 999999999, nine nines.
                If NTSCInt(edContoIni.Text) > NTSCInt(edContoFin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128789226025782212, "Attenzione!" & vbCrLf & _
                        "Il codice conto iniziale non può essere superiore a quello finale."))
                    edContoIni.Text = "0"
                    edContoFin.Text = "".PadLeft(9, "9"c)
                    edContoIni.Focus()
                    Return False
                End If
            End If

            If optArticoloAlcuni.Checked Then
                ' Article codes compare as strings, not numbers. On failure the start becomes
                ' CodartMaxLen spaces and the end CodartMaxLen 'z' characters, spanning the codes
                ' that sort between them.
                If edCodartIni.Text > edCodartFin.Text Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128789226064063462, "Attenzione!" & vbCrLf & _
                        "Il codice articolo iniziale non può essere superiore a quello finale."))
                    edCodartIni.Text = "".PadLeft(CodartMaxLen)
                    edCodartFin.Text = "".PadLeft(CodartMaxLen, "z"c)
                    edCodartIni.Focus()
                    Return False
                End If
            End If

            If optDatordAlcuni.Checked Then
                ' Dates are compared after NTSCDate conversion. The reset widens the range to
                ' 01/01/1900 through 31/12/2099 via IntSetDate, and the delivery-date check below
                ' follows the same pattern.
                If NTSCDate(edDatordIni.Text) > NTSCDate(edDatordFin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128789226108125962, "Attenzione!" & vbCrLf & _
                        "La data di emissione ordine/impegno iniziale non può essere superiore a quella finale."))
                    edDatordIni.Text = IntSetDate("01/01/1900")
                    edDatordFin.Text = IntSetDate("31/12/2099")
                    edDatordIni.Focus()
                    Return False
                End If
            End If

            If optDatconsAlcuni.Checked Then
                If NTSCDate(edDatconsIni.Text) > NTSCDate(edDatconsFin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128789226146563462, "Attenzione!" & vbCrLf & _
                        "La data di consegna righe iniziale non può essere superiore a quella finale."))
                    edDatconsIni.Text = IntSetDate("01/01/1900")
                    edDatconsFin.Text = IntSetDate("31/12/2099")
                    edDatconsIni.Focus()
                    Return False
                End If
            End If

            If optTipoBFAlcuni.Checked Then
                ' Same pattern as the account check but with a four-digit ceiling: the reset gives
                ' 0 to 9999, as the warehouse check below does too.
                If NTSCInt(edTipoBFIni.Text) > NTSCInt(edTipoBFFin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128789226179219712, "Attenzione!" & vbCrLf & _
                        "Il tipo bolla/fattura iniziale non può essere superiore a quello finale."))
                    edTipoBFIni.Text = "0"
                    edTipoBFFin.Text = "".PadLeft(4, "9"c)
                    edTipoBFIni.Focus()
                    Return False
                End If
            End If

            If optMagazAlcuni.Checked Then
                If NTSCInt(edMagazIni.Text) > NTSCInt(edMagazFin.Text) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128789226210938462, "Attenzione!" & vbCrLf & _
                        "Il magazzino iniziale non può essere superiore a quello finale."))
                    edMagazIni.Text = "0"
                    edMagazFin.Text = "".PadLeft(4, "9"c)
                    edMagazIni.Focus()
                    Return False
                End If
            End If

            ' Compares year, series, number and row in order, where a later field decides only
            ' when all earlier ones are equal. Example: 2023/A/10/5 to 2023/A/10/3 fails on the
            ' row, while 2022/Z/1/1 to 2023/A/1/1 passes because the year already orders them.
            ' Series compare as strings. Unlike the other checks, no bound is reset here.
            If NTSCInt(edAnnoIni.Text) > NTSCInt(edAnnoFin.Text) _
            Or (NTSCInt(edAnnoIni.Text) = NTSCInt(edAnnoFin.Text) And edSerieIni.Text > edSerieFin.Text) _
            Or (NTSCInt(edAnnoIni.Text) = NTSCInt(edAnnoFin.Text) And edSerieIni.Text = edSerieFin.Text And NTSCInt(edNumordIni.Text) > NTSCInt(edNumordFin.Text)) _
            Or (NTSCInt(edAnnoIni.Text) = NTSCInt(edAnnoFin.Text) And edSerieIni.Text = edSerieFin.Text And NTSCInt(edNumordIni.Text) = NTSCInt(edNumordFin.Text) And NTSCInt(edRigaIni.Text) > NTSCInt(edRigaFin.Text)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128789226242188462, "Attenzione!" & vbCrLf & _
                    "La combinazione 'anno/serie/numero/riga' iniziale supera quello finale."))
                edAnnoIni.Focus()
                Return False
            End If

            ' Runs regardless of any option. The season year resets to 0 through 2099, and the
            ' season code check below resets to 0 through 9999.
            If NTSCInt(edAnnoStagioneIni.Text) > NTSCInt(edAnnoStagioneFin.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130247411288542570, "Attenzione!" & vbCrLf & _
                    "L'anno stagione iniziale supera quello finale."))
                edAnnoStagioneIni.Text = "0"
                edAnnoStagioneFin.Text = "2099"
                edAnnoStagioneIni.Focus()
                Return False
            End If

            If NTSCInt(edCodiceStagioneIni.Text) > NTSCInt(edCodiceStagioneFin.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130247418827593567, "Attenzione!" & vbCrLf & _
                    "Il codice stagione iniziale supera quello finale."))
                edCodiceStagioneIni.Text = "0"
                edCodiceStagioneFin.Text = "".PadLeft(4, "9"c)
                edCodiceStagioneIni.Focus()
                Return False
            End If

            Return True

        Catch ex As Exception
            ' The local strMsg hides the strMsg field, so the field keeps its value and
            ' GestError's result is not stored on the form.
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    Public Overridable Sub Zoom()
        Try
            ' Exits quietly when no control has focus, so the zoom opens only for a field. Focus
            ' is put back on that same control once the zoom call returns.
            Dim ctl As Control = NTSFindControlFocused(Me)
            If ctl Is Nothing Then Exit Sub
            NTSCallStandardZoom()
            ctl.Focus()

        Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
