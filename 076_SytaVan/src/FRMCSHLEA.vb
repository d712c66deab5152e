' Shows a two-week operator calendar in a read-only grid and lets the user pick an hour row or
' open the details of the activities listed in a day cell. The caller runs Init and then
' InitEntity with the shared CLECSCAOP entity before the form loads. Load then sets up the grid,
' writes the operator heading, reserves the TTHLEA temporary table id and calls Carica. Carica
' asks the entity to fill the temporary table, captions the fourteen day columns and binds the
' resulting table to the grid. Results go back only through the entity: bAnnullato, strOra and,
' for the detail form, strDaatElenco.
Partial Public Class FRMCSHLEA
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Entity shared with the caller and with FRMCSDAAT. Only InitEntity sets it, and it must run
    ''' before Load, because Load and Carica use it without a Nothing check.
    ''' </summary>
    Public oCleCaop As CLECSCAOP

    ''' <summary>
    ''' Parameters handed in by the caller to Init; nothing else in this form reads them.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    '
    Public Overloads Function Init(ByRef Menu As SytaVan.CLE__MENU, _
                        ByRef Param As SytaVan.CLE__CLDP, _
                        Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu 'setta il menu dell'applicazione
        oApp = oMenu.App

        oCallParams = Param

        ' An empty Ditta falls back to the application's company code.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()
        ' The size right after InitializeComponent is the designer size, so the form can be
        ' enlarged but not shrunk below it.
        Me.MinimumSize = Me.Size
        Return True

    End Function

    Public Overridable Sub InitControls()
        ' Controls are configured between a begin (False) and an end (True) call. The end call
        ' sits after the Try, so it still runs when setup throws and the error is logged.
        Me.InitControlsBeginEndInit(Me, False)
        Try
            grvHlea.NTSSetParam(oMenu, oApp.Tr(Me, 129484775048201341, "Calendario"))
            ckAncheNonConfermati.NTSSetParam(oMenu, oApp.Tr(Me, 130511778639616101, "Anche non confermati"), "S", "N")

            codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775048357557, "codditt"), 0, True)

            instid.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775048513773, "instid"), "0", 9, 0, 999999999)

            tt_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775048669989, "tt_riga"), "0", 9, 0, 999999999)

            xx_ora.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484786526513473, "Ora"), 0, True)
            tt_ora.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775048982421, "Ora"), "#,##0.00", 15)

            ' These design-time captions of the day columns are replaced by Carica with the real
            ' dates of the loaded period.
            tt_testo01.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775049138637, "28/04/2011 0.00.00 gio"), 0, True)
            tt_ncol01.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775049294853, "Col1"), "0", 9, 0, 999999999)

            tt_testo02.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775049451069, "29/04/2011 0.00.00 ven"), 0, True)
            tt_ncol02.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775049607285, "Col2"), "0", 9, 0, 999999999)

            tt_testo03.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775049763501, "30/04/2011 0.00.00 sab"), 0, True)
            tt_ncol03.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775049919717, "Col3"), "0", 9, 0, 999999999)

            tt_testo04.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775050075933, "01/05/2011 0.00.00 dom"), 0, True)
            tt_ncol04.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775050232149, "Col4"), "0", 9, 0, 999999999)

            tt_testo05.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775050388365, "02/05/2011 0.00.00 lun"), 0, True)
            tt_ncol05.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775050544581, "Col5"), "0", 9, 0, 999999999)

            tt_testo06.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775050700797, "03/05/2011 0.00.00 mar"), 0, True)
            tt_ncol06.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775050857013, "Col6"), "0", 9, 0, 999999999)

            tt_testo07.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775051013229, "04/05/2011 0.00.00 mer"), 0, True)
            tt_ncol07.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775051169445, "Col7"), "0", 9, 0, 999999999)

            tt_testo08.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775051325661, "05/05/2011 0.00.00 gio"), 0, True)
            tt_ncol08.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775051481877, "Col8"), "0", 9, 0, 999999999)

            tt_testo09.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775051638093, "06/05/2011 0.00.00 ven"), 0, True)
            tt_ncol09.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775051794309, "Col9"), "0", 9, 0, 999999999)

            tt_testo10.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775051950525, "07/05/2011 0.00.00 sab"), 0, True)
            tt_ncol10.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775052106741, "Col10"), "0", 9, 0, 999999999)

            tt_testo11.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775052262957, "08/05/2011 0.00.00 dom"), 0, True)
            tt_ncol11.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775052419173, "Col11"), "0", 9, 0, 999999999)

            tt_testo12.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775052575389, "09/05/2011 0.00.00 lun"), 0, True)
            tt_ncol12.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775052731605, "Col12"), "0", 9, 0, 999999999)

            tt_testo13.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775052887821, "10/05/2011 0.00.00 mar"), 0, True)
            tt_ncol13.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775053044037, "Col13"), "0", 9, 0, 999999999)

            tt_testo14.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484775053200253, "11/05/2011 0.00.00 mer"), 0, True)
            tt_ncol14.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484775053356469, "Col14"), "0", 9, 0, 999999999)

            'non permette inserimenti in questo oggetto
            grvHlea.Enabled = False 'disattiva la grid
            grvHlea.NTSAllowInsert = False

            ' Lets a script hook customise the controls after the standard setup.
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception

            Dim sErrore As String

            sErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub InitEntity(ByRef cleCaop As SytaVan.CLECSCAOP)
        oCleCaop = cleCaop

        ' Each InitEntity call adds one more handler, so calling it twice would deliver every
        ' remote event twice.
        AddHandler oCleCaop.RemoteEvent, AddressOf GestisciEventiEntity 'intercetta gli eventi remoti dell'entità

    End Sub

    ''' <summary>
    ''' Order matters here. InitControls must precede Carica, because Carica sets captions on grid
    ''' columns. bAnnullato is set to True last, so any close that does not pass through the OK
    ''' button reports a cancellation.
    ''' </summary>
    Public Overridable Sub FRMCSHLEA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As DataSet = Nothing
        '
        Try
            '
            InitControls()
            '
            oCleCaop.GetOrganig(ds)
            ' The heading is filled from the first ORGANIG row only; with no rows the label keeps
            ' its previous text.
            If ds.Tables("ORGANIG").Rows.Count > 0 Then
                lbDescr.Text = " OPERATORE '" & oCleCaop.lHleaCodorga & "' - " & CLN__STD.NTSCStr(ds.Tables("ORGANIG").Rows(0).Item("og_descont")) & " " & CLN__STD.NTSCStr(ds.Tables("ORGANIG").Rows(0).Item("og_descont2"))
            End If
            '
            oCleCaop.lIITthlea = oMenu.GetTblInstId("TTHLEA", False)

            ' Carica returns False when it has caught an error, and then the form closes instead
            ' of showing an empty calendar.
            If Not Carica() Then
                Me.Close()
                Exit Sub
            End If
            '
            GctlSetRoules()
            '
            oCleCaop.bAnnullato = True
            '
        Catch ex As Exception

            Dim sErrore As String

            sErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Confirms the choice. strOra takes the xx_ora text of the focused row, or keeps its previous
    ''' value when no row is focused. bAnnullato becomes False, so the caller sees a confirmation.
    ''' </summary>
    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click

        Try

            If grvHlea.NTSGetCurrentDataRow() IsNot Nothing Then
                oCleCaop.strOra = CLN__STD.NTSCStr(grvHlea.NTSGetCurrentDataRow()("xx_ora"))
            End If

            oCleCaop.bAnnullato = False

            Me.Close()
        Catch ex As Exception

            Dim sErrore As String

            sErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Closing here leaves bAnnullato at the True set in Load, which the caller reads as a cancel.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click

        Try

            Me.Close()
        Catch ex As Exception

            Dim sErrore As String

            sErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Collects the codes written in square brackets in the focused day cell and passes them to
    ''' FRMCSDAAT through the entity.
    ''' </summary>
    Public Overridable Sub cmdDettaglio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDettaglio.Click
        Dim oFrm As FRMCSDAAT = Nothing
        Dim intApice1 As Integer
        Dim intApice2 As Integer
        Dim voCallParams As New CLE__CLDP()
        Dim strRet As String
        Dim strElencoDataAtt As String = ""

        strRet = ""

        Try

            If LCase(Strings.Left(grvHlea.FocusedColumn.Name, 8)) <> "tt_testo" Then
                ' cosi scorro solo sulle colonne dei testi sui giorni
                Exit Sub
            End If

            If Trim(grvHlea.FocusedColumn.Name) = "" Then Exit Sub
            ' The focused cell text is one day's activity list; a cell without '[' holds no
            ' activity and is rejected with a message.
            strElencoDataAtt = Trim(grvHlea.FocusedValue.ToString)

            If InStr(1, strElencoDataAtt, "[") = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130511821712954440, "Posizionarsi sulla cella dell'attività di cui evidenziare il dettaglio"))
                Exit Sub
            End If

            strRet = ""

            ' Each pass takes the text between the first '[' and the first ']', appends it plus a
            ' comma, then cuts the string after that ']'. For example, 'x [12] y [34]' gives
            ' '12,34,' after two passes, and the loop stops when no '[' is left.
            Do
                intApice1 = InStr(1, strElencoDataAtt, "[")
                intApice2 = InStr(1, strElencoDataAtt, "]")

                If intApice1 <> 0 Then

                    strRet = strRet & Mid(strElencoDataAtt, intApice1 + 1, intApice2 - intApice1 - 1) & ","

                    strElencoDataAtt = Mid(strElencoDataAtt, intApice2 + 1)
                End If

            Loop Until intApice1 = 0

            If Trim(strRet) = "" Then

                Exit Sub

            End If

            'solo se non è vuoto levo l'ultima virgola
            strRet = Mid(strRet, 1, Len(strRet) - 1)

            ' The list reaches FRMCSDAAT only through the shared entity; voCallParams is a fresh,
            ' empty parameter object.
            oCleCaop.strDaatElenco = strRet
            oFrm = CType(NTSNewFormModal("FRMCSDAAT"), FRMCSDAAT)
            oFrm.Init(oMenu, voCallParams, DittaCorrente, Nothing)
            oFrm.InitEntity(oCleCaop)
            oFrm.ShowDialog()
            Exit Sub

        Catch ex As Exception

            Dim sErrore As String

            sErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            ' Finally also runs after the Exit Sub above, so the modal detail form is disposed
            ' once ShowDialog returns.
            If oFrm IsNot Nothing Then oFrm.Dispose()
            oFrm = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the grid so that unconfirmed entries are included or dropped according to the new
    ''' check state. The return value of Carica is not used here.
    ''' </summary>
    Public Overridable Sub ckAncheNonConfermati_CheckedChanged(sender As Object, e As EventArgs) Handles ckAncheNonConfermati.CheckedChanged
        Try

            Carica()

            Exit Sub

        Catch ex As Exception

            Dim sErrore As String

            sErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the calendar: it resets and refills the TTHLEA temporary table, captions the day
    ''' columns, then binds the table. It returns True on success. After a caught error it falls out
    ''' of the Try with no Return, so VB yields the default False.
    ''' </summary>
    Public Overridable Function Carica() As Boolean
        Dim strDate As String = ""
        Dim intColonna As Integer
        Dim dsTmp As DataSet = Nothing
        Dim strColonna As String
        Dim strData As String

        Try
            oMenu.ResetTblInstId("TTHLEA", False, oCleCaop.lIITthlea)

            ' strDate starts empty, and the caption loop below converts it to the first day, so
            ' the first column's date comes from what this call leaves in strDate. The check box
            ' decides whether unconfirmed entries are loaded.
            oCleCaop.RiempiTmpTableHlea(strDate, ckAncheNonConfermati.Checked)

            For intColonna = 1 To 14

                ' This builds a two-digit suffix: 1 gives '01', and 14 gives '014' cut to '14',
                ' matching tt_testo01 to tt_testo14.
                strColonna = "tt_testo" & Strings.Right("0" & CLN__STD.NTSCStr(intColonna), 2)
                strData = CLN__STD.NTSCDate(strDate).ToShortDateString

                ' Weekday counts from Sunday as 1, so subtracting 1 gives 0 for Sunday up to 6 for
                ' Saturday. A Thursday gives 5 - 1 = 4, and the caption gets ' gio'.
                Select Case Weekday(CLN__STD.NTSCDate(strDate), FirstDayOfWeek.Sunday) - 1
                    Case 0
                        strData &= " dom"
                    Case 1
                        strData &= " lun"
                    Case 2
                        strData &= " mar"
                    Case 3
                        strData &= " mer"
                    Case 4
                        strData &= " gio"
                    Case 5
                        strData &= " ven"
                    Case 6
                        strData &= " sab"

                End Select
                grvHlea.Columns(strColonna).Caption = strData

                ' Moves to the next day and stores it back as a string, so the fourteen columns
                ' cover fourteen consecutive days.
                strDate = CLN__STD.NTSCStr(DateAdd("d", 1, strDate))

            Next intColonna

            ' The grid rows come from this second dataset, which is read after the temporary table
            ' was refilled above.
            oCleCaop.ApriFilesAziendaHlea(dsTmp)
            dcHlea.DataSource = dsTmp.Tables("TTHLEA")

            ' Marks the loaded rows as unchanged, so the bound data starts with no pending
            ' changes.
            dsTmp.AcceptChanges()

            grHlea.DataSource = dcHlea

            Return True
        Catch ex As Exception

            Dim sErrore As String

            sErrore = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

End Class
