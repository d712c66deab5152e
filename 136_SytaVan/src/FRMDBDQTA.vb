' Child form that splits one quantity of an article across up to 24 size slots and hands the split
' back through a shared object. The caller runs Init, then InitEntity to supply the CLEDBSTDB
' object and the quantity, and then shows the form. InitEntity must come before loading, because
' the Load handler reads both. Load either restores the per-slot quantities stored on the object
' or puts the whole quantity into the slot returned by CercaPrimaTaglia, then hides slots whose
' TABTAGL label is blank. Each field's Validated event re-sums the fields into dQuant and the
' title, and FormClosed writes the fields, labels and article code back into the object.
Partial Public Class FRMDBDQTA
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Shared object the form reads on load and writes on close; the caller sees the result only
    ''' through its dQuantTaglie, strDescrTaglie and strCodartTaglie members, and both its ARTICO
    ''' and TABTAGL tables must have a first row.
    ''' </summary>
    Public oCleDqta As CLEDBSTDB
    ''' <summary>
    ''' Holds the quantity passed to InitEntity until Calcola first runs, then the sum of the 24
    ''' fields; after the form closes it holds the entered total.
    ''' </summary>
    Public dQuant As Decimal

    ''' <summary>
    ''' Stores the menu and application, chooses the company code and builds the controls; Param and
    ''' SharedControls are not read here, and the method returns True unless InitializeComponent
    ''' throws.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""


        ' Inizializzo il ciclo di inserimento
        InitializeComponent()
        ' Taken after InitializeComponent so the designer size becomes the smallest size the form
        ' can be reduced to.
        MinimumSize = Size

        '
        Return True

    End Function

    '
    Public Overridable Sub InitControls()
        '
        InitControlsBeginEndInit(Me, False)
        '
        Try
            '
            Try
                ' Each glyph assignment has its own empty Catch so a missing image file leaves the
                ' button without an icon instead of stopping the rest of the setup.
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
            Catch
            End Try
            Try
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch
            End Try
            tlbMain.NTSSetToolTip()

            ' All 24 fields get the same parameters apart from their caption, so a change to one
            ' field's setup should be repeated on the others to keep them behaving alike.
            edQuant01.NTSSetParam(oMenu, oApp.Tr(Me, 130070376774824332, "Quantità 1"), "0", 5, 0, 99999)
            edQuant02.NTSSetParam(oMenu, oApp.Tr(Me, 129309303559433594, "Quantità 2"), "0", 5, 0, 99999)
            edQuant03.NTSSetParam(oMenu, oApp.Tr(Me, 129309303596103516, "Quantità 3"), "0", 5, 0, 99999)
            edQuant04.NTSSetParam(oMenu, oApp.Tr(Me, 129309303615576172, "Quantità 4"), "0", 5, 0, 99999)
            edQuant05.NTSSetParam(oMenu, oApp.Tr(Me, 129309303631484375, "Quantità 5"), "0", 5, 0, 99999)
            edQuant06.NTSSetParam(oMenu, oApp.Tr(Me, 129309303648525391, "Quantità 6"), "0", 5, 0, 99999)
            edQuant07.NTSSetParam(oMenu, oApp.Tr(Me, 129309303665458985, "Quantità 7"), "0", 5, 0, 99999)
            edQuant08.NTSSetParam(oMenu, oApp.Tr(Me, 129309303713437500, "Quantità 8"), "0", 5, 0, 99999)
            edQuant09.NTSSetParam(oMenu, oApp.Tr(Me, 129309303731259766, "Quantità 9"), "0", 5, 0, 99999)
            edQuant10.NTSSetParam(oMenu, oApp.Tr(Me, 129309303747294922, "Quantità 10"), "0", 5, 0, 99999)
            edQuant11.NTSSetParam(oMenu, oApp.Tr(Me, 129309303762675781, "Quantità 11"), "0", 5, 0, 99999)
            edQuant12.NTSSetParam(oMenu, oApp.Tr(Me, 129309303779472656, "Quantità 12"), "0", 5, 0, 99999)
            edQuant13.NTSSetParam(oMenu, oApp.Tr(Me, 129309303797265625, "Quantità 13"), "0", 5, 0, 99999)
            edQuant14.NTSSetParam(oMenu, oApp.Tr(Me, 129309303812656250, "Quantità 14"), "0", 5, 0, 99999)
            edQuant15.NTSSetParam(oMenu, oApp.Tr(Me, 129309303827812500, "Quantità 15"), "0", 5, 0, 99999)
            edQuant16.NTSSetParam(oMenu, oApp.Tr(Me, 129309303844189453, "Quantità 16"), "0", 5, 0, 99999)
            edQuant17.NTSSetParam(oMenu, oApp.Tr(Me, 129309303860302735, "Quantità 17"), "0", 5, 0, 99999)
            edQuant18.NTSSetParam(oMenu, oApp.Tr(Me, 129309303878154297, "Quantità 18"), "0", 5, 0, 99999)
            edQuant19.NTSSetParam(oMenu, oApp.Tr(Me, 129309303895400391, "Quantità 19"), "0", 5, 0, 99999)
            edQuant20.NTSSetParam(oMenu, oApp.Tr(Me, 129309303911103516, "Quantità 20"), "0", 5, 0, 99999)
            edQuant21.NTSSetParam(oMenu, oApp.Tr(Me, 129309303927324219, "Quantità 21"), "0", 5, 0, 99999)
            edQuant22.NTSSetParam(oMenu, oApp.Tr(Me, 129309303943017578, "Quantità 22"), "0", 5, 0, 99999)
            edQuant23.NTSSetParam(oMenu, oApp.Tr(Me, 129309303958271485, "Quantità 23"), "0", 5, 0, 99999)
            edQuant24.NTSSetParam(oMenu, oApp.Tr(Me, 129309303973701172, "Quantità 24"), "0", 5, 0, 99999)

            ' The script hook runs after the standard setup; if it throws, the error goes to
            ' GestError and InitControlsBeginEndInit(Me, True) still runs after the Try.
            NTSScriptExec("InitControls", Me, Nothing)
            '
        Catch oErr As Exception
            GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        '
        InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Parameter names shadow the fields, hence Me.; returns False only if the assignment throws,
    ''' after the error has been reported.
    ''' </summary>
    Public Overridable Function InitEntity(ByRef oCleDqta As CLEDBSTDB, ByVal dQuant As Decimal) As Boolean
        Dim bRet As Boolean
        '
        Try

            Me.oCleDqta = oCleDqta
            Me.dQuant = dQuant
            bRet = True

        Catch oErr As Exception
            GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        '
        Return bRet
        '
    End Function

    ''' <summary>
    ''' Fills the fields and labels once controls exist; any exception is reported through GestError
    ''' and leaves the form partly filled.
    ''' </summary>
    Public Overridable Sub FRMDBDQTA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Used only by the loop that clears the stored quantities.
        Dim i As Integer

        Try

            ' Controls are configured before any field text is set, so the values below go into
            ' fields that already have their parameters.
            InitControls()

            'controllo se quant.inserita è una
            'quantità globale (questo va gestito da chiamante)
            'oppure delle sole taglie inserite
            If dQuant = oCleDqta.CalcolaQuatitaTaglie() And _
                   oCleDqta.strCodartTaglie = NTSCStr(oCleDqta.dsShared.Tables("ARTICO").Rows(0).Item("ar_codart")) Then 'aggiunto controllo codart
                'reimposto le quantità inserite
                edQuant01.Text = NTSCStr(oCleDqta.dQuantTaglie(0))
                ' Reached only when dQuant equals what CalcolaQuatitaTaglie returns and
                ' strCodartTaglie matches the current article code, a code that FormClosed stamps;
                ' slot i of dQuantTaglie feeds edQuant(i+1). For example, reopening for the same
                ' article with dQuant 5 when that method returns 5 restores the earlier split,
                ' while dQuant 7 takes the other branch.
                edQuant02.Text = NTSCStr(oCleDqta.dQuantTaglie(1))
                edQuant03.Text = NTSCStr(oCleDqta.dQuantTaglie(2))
                edQuant04.Text = NTSCStr(oCleDqta.dQuantTaglie(3))
                edQuant05.Text = NTSCStr(oCleDqta.dQuantTaglie(4))
                edQuant06.Text = NTSCStr(oCleDqta.dQuantTaglie(5))
                edQuant07.Text = NTSCStr(oCleDqta.dQuantTaglie(6))
                edQuant08.Text = NTSCStr(oCleDqta.dQuantTaglie(7))
                edQuant09.Text = NTSCStr(oCleDqta.dQuantTaglie(8))
                edQuant10.Text = NTSCStr(oCleDqta.dQuantTaglie(9))
                edQuant11.Text = NTSCStr(oCleDqta.dQuantTaglie(10))
                edQuant12.Text = NTSCStr(oCleDqta.dQuantTaglie(11))
                edQuant13.Text = NTSCStr(oCleDqta.dQuantTaglie(12))
                edQuant14.Text = NTSCStr(oCleDqta.dQuantTaglie(13))
                edQuant15.Text = NTSCStr(oCleDqta.dQuantTaglie(14))
                edQuant16.Text = NTSCStr(oCleDqta.dQuantTaglie(15))
                edQuant17.Text = NTSCStr(oCleDqta.dQuantTaglie(16))
                edQuant18.Text = NTSCStr(oCleDqta.dQuantTaglie(17))
                edQuant19.Text = NTSCStr(oCleDqta.dQuantTaglie(18))
                edQuant20.Text = NTSCStr(oCleDqta.dQuantTaglie(19))
                edQuant21.Text = NTSCStr(oCleDqta.dQuantTaglie(20))
                edQuant22.Text = NTSCStr(oCleDqta.dQuantTaglie(21))
                edQuant23.Text = NTSCStr(oCleDqta.dQuantTaglie(22))
                edQuant24.Text = NTSCStr(oCleDqta.dQuantTaglie(23))
            Else
                'pulisco l'array delle quantità per taglia
                For i = 0 To 23
                    ' Clears all 24 stored quantities so values left from another article or
                    ' another total cannot survive; the fields are copied back into this array on
                    ' close anyway.
                    oCleDqta.dQuantTaglie(i) = 0
                Next
                'recupero la prima taglia della scala taglie
                'e imposto la quantità passata in quella corretta
                Dim nPos As Integer = 0
                ' CercaPrimaTaglia receives the article's size-scale code as an integer and
                ' returns the slot position through nPos; on False the user sees the size code and
                ' article code, and the form closes without filling anything.
                If Not oCleDqta.CercaPrimaTaglia(NTSCInt(oCleDqta.dsShared.Tables("ARTICO").Rows(0).Item("ar_codtagl")), "", nPos) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128776288150781250, "Errore durante l'elaborazione del codice taglia |" & NTSCStr(oCleDqta.dsShared.Tables("ARTICO").Rows(0).Item("ar_codtagl")) & "| indicato nell'articolo |" & NTSCStr(oCleDqta.dsShared.Tables("ARTICO").Rows(0).Item("ar_codart")) & "|."))
                    Me.Close()
                    Exit Sub
                End If

                ' nPos is read as 1-based: nPos 3 with dQuant 10 puts 10 in edQuant03 and leaves
                ' the other fields untouched; a value outside 1 to 24 matches no case, so no field
                ' receives the quantity.
                Select Case nPos
                    Case 1
                        edQuant01.Text = NTSCStr(dQuant)
                    Case 2
                        edQuant02.Text = NTSCStr(dQuant)
                    Case 3
                        edQuant03.Text = NTSCStr(dQuant)
                    Case 4
                        edQuant04.Text = NTSCStr(dQuant)
                    Case 5
                        edQuant05.Text = NTSCStr(dQuant)
                    Case 6
                        edQuant06.Text = NTSCStr(dQuant)
                    Case 7
                        edQuant07.Text = NTSCStr(dQuant)
                    Case 8
                        edQuant08.Text = NTSCStr(dQuant)
                    Case 9
                        edQuant09.Text = NTSCStr(dQuant)
                    Case 10
                        edQuant10.Text = NTSCStr(dQuant)
                    Case 11
                        edQuant11.Text = NTSCStr(dQuant)
                    Case 12
                        edQuant12.Text = NTSCStr(dQuant)
                    Case 13
                        edQuant13.Text = NTSCStr(dQuant)
                    Case 14
                        edQuant14.Text = NTSCStr(dQuant)
                    Case 15
                        edQuant15.Text = NTSCStr(dQuant)
                    Case 16
                        edQuant16.Text = NTSCStr(dQuant)
                    Case 17
                        edQuant17.Text = NTSCStr(dQuant)
                    Case 18
                        edQuant18.Text = NTSCStr(dQuant)
                    Case 19
                        edQuant19.Text = NTSCStr(dQuant)
                    Case 20
                        edQuant20.Text = NTSCStr(dQuant)
                    Case 21
                        edQuant21.Text = NTSCStr(dQuant)
                    Case 22
                        edQuant22.Text = NTSCStr(dQuant)
                    Case 23
                        edQuant23.Text = NTSCStr(dQuant)
                    Case 24
                        edQuant24.Text = NTSCStr(dQuant)
                End Select
            End If

            ' Labels come from the first row of TABTAGL, whose columns tb_dest01 to tb_dest24 line
            ' up with fields 1 to 24.
            With oCleDqta.dsShared.Tables("TABTAGL").Rows(0)
                lbDest01.Text = NTSCStr(.Item("tb_dest01"))
                lbDest02.Text = NTSCStr(.Item("tb_dest02"))
                lbDest03.Text = NTSCStr(.Item("tb_dest03"))
                lbDest04.Text = NTSCStr(.Item("tb_dest04"))
                lbDest05.Text = NTSCStr(.Item("tb_dest05"))
                lbDest06.Text = NTSCStr(.Item("tb_dest06"))
                lbDest07.Text = NTSCStr(.Item("tb_dest07"))
                lbDest08.Text = NTSCStr(.Item("tb_dest08"))
                lbDest09.Text = NTSCStr(.Item("tb_dest09"))
                lbDest10.Text = NTSCStr(.Item("tb_dest10"))
                lbDest11.Text = NTSCStr(.Item("tb_dest11"))
                lbDest12.Text = NTSCStr(.Item("tb_dest12"))
                lbDest13.Text = NTSCStr(.Item("tb_dest13"))
                lbDest14.Text = NTSCStr(.Item("tb_dest14"))
                lbDest15.Text = NTSCStr(.Item("tb_dest15"))
                lbDest16.Text = NTSCStr(.Item("tb_dest16"))
                lbDest17.Text = NTSCStr(.Item("tb_dest17"))
                lbDest18.Text = NTSCStr(.Item("tb_dest18"))
                lbDest19.Text = NTSCStr(.Item("tb_dest19"))
                lbDest20.Text = NTSCStr(.Item("tb_dest20"))
                lbDest21.Text = NTSCStr(.Item("tb_dest21"))
                lbDest22.Text = NTSCStr(.Item("tb_dest22"))
                lbDest23.Text = NTSCStr(.Item("tb_dest23"))
                lbDest24.Text = NTSCStr(.Item("tb_dest24"))
            End With

            ' A label that is blank after Trim hides both its field and label, so only slots with
            ' a label in the scale are shown; hidden fields still count in Calcola and are still
            ' copied back on close.
            If Trim(lbDest01.Text) = "" Then
                edQuant01.Visible = False : lbDest01.Visible = False
            End If
            If Trim(lbDest02.Text) = "" Then
                edQuant02.Visible = False : lbDest02.Visible = False
            End If
            If Trim(lbDest03.Text) = "" Then
                edQuant03.Visible = False : lbDest03.Visible = False
            End If
            If Trim(lbDest04.Text) = "" Then
                edQuant04.Visible = False : lbDest04.Visible = False
            End If
            If Trim(lbDest05.Text) = "" Then
                edQuant05.Visible = False : lbDest05.Visible = False
            End If
            If Trim(lbDest06.Text) = "" Then
                edQuant06.Visible = False : lbDest06.Visible = False
            End If
            If Trim(lbDest07.Text) = "" Then
                edQuant07.Visible = False : lbDest07.Visible = False
            End If
            If Trim(lbDest08.Text) = "" Then
                edQuant08.Visible = False : lbDest08.Visible = False
            End If
            If Trim(lbDest09.Text) = "" Then
                edQuant09.Visible = False : lbDest09.Visible = False
            End If
            If Trim(lbDest10.Text) = "" Then
                edQuant10.Visible = False : lbDest10.Visible = False
            End If
            If Trim(lbDest11.Text) = "" Then
                edQuant11.Visible = False : lbDest11.Visible = False
            End If
            If Trim(lbDest12.Text) = "" Then
                edQuant12.Visible = False : lbDest12.Visible = False
            End If
            If Trim(lbDest13.Text) = "" Then
                edQuant13.Visible = False : lbDest13.Visible = False
            End If
            If Trim(lbDest14.Text) = "" Then
                edQuant14.Visible = False : lbDest14.Visible = False
            End If
            If Trim(lbDest15.Text) = "" Then
                edQuant15.Visible = False : lbDest15.Visible = False
            End If
            If Trim(lbDest16.Text) = "" Then
                edQuant16.Visible = False : lbDest16.Visible = False
            End If
            If Trim(lbDest17.Text) = "" Then
                edQuant17.Visible = False : lbDest17.Visible = False
            End If
            If Trim(lbDest18.Text) = "" Then
                edQuant18.Visible = False : lbDest18.Visible = False
            End If
            If Trim(lbDest19.Text) = "" Then
                edQuant19.Visible = False : lbDest19.Visible = False
            End If
            If Trim(lbDest20.Text) = "" Then
                edQuant20.Visible = False : lbDest20.Visible = False
            End If
            If Trim(lbDest21.Text) = "" Then
                edQuant21.Visible = False : lbDest21.Visible = False
            End If
            If Trim(lbDest22.Text) = "" Then
                edQuant22.Visible = False : lbDest22.Visible = False
            End If
            If Trim(lbDest23.Text) = "" Then
                edQuant23.Visible = False : lbDest23.Visible = False
            End If
            If Trim(lbDest24.Text) = "" Then
                edQuant24.Visible = False : lbDest24.Visible = False
            End If

            ' Both header lines are built by concatenating the article and scale values into the
            ' text passed to Tr.
            lbDescr.Text = oApp.Tr(Me, 128776309761562500, "Articolo: |" & NTSCStr(oCleDqta.dsShared.Tables("ARTICO").Rows(0).Item("ar_codart")) & _
                "| - |" & NTSCStr(oCleDqta.dsShared.Tables("ARTICO").Rows(0).Item("ar_descr")) & "|")
            lbDescr1.Text = oApp.Tr(Me, 128776309784375000, "Scala taglie: |" & NTSCStr(oCleDqta.dsShared.Tables("ARTICO").Rows(0).Item("ar_codtagl")) & _
                "| - |" & NTSCStr(oCleDqta.dsShared.Tables("TABTAGL").Rows(0).Item("tb_destagl")) & "|")

            ' The title shows the quantity as passed in; edQuant_Validated replaces it with the
            ' running total after each edit.
            Me.Text = oApp.Tr(Me, 128776291998281250, "DETTAGLIO QUANTITA' PER TAGLIA [Q.TA' INDICATE: |" & CStr(dQuant) & "|]")

            ' Runs last, after values and visibility are settled.
            GctlSetRoules()

        Catch oErr As Exception
            GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

    ''' <summary>
    ''' Runs whenever the form closes, including through tlbEsci. Calcola first brings dQuant in
    ''' line with the fields, then the quantities, labels and article code are copied into oCleDqta.
    ''' The stamped article code is what lets Load restore this split the next time the same article
    ''' is opened with a matching total.
    ''' </summary>
    Public Overridable Sub FRMMGELCT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try
            Calcola()

            ' Field n goes to index n - 1; text in each field is converted with NTSCDec.
            oCleDqta.dQuantTaglie(0) = NTSCDec(edQuant01.Text)
            oCleDqta.dQuantTaglie(1) = NTSCDec(edQuant02.Text)
            oCleDqta.dQuantTaglie(2) = NTSCDec(edQuant03.Text)
            oCleDqta.dQuantTaglie(3) = NTSCDec(edQuant04.Text)
            oCleDqta.dQuantTaglie(4) = NTSCDec(edQuant05.Text)
            oCleDqta.dQuantTaglie(5) = NTSCDec(edQuant06.Text)
            oCleDqta.dQuantTaglie(6) = NTSCDec(edQuant07.Text)
            oCleDqta.dQuantTaglie(7) = NTSCDec(edQuant08.Text)
            oCleDqta.dQuantTaglie(8) = NTSCDec(edQuant09.Text)
            oCleDqta.dQuantTaglie(9) = NTSCDec(edQuant10.Text)
            oCleDqta.dQuantTaglie(10) = NTSCDec(edQuant11.Text)
            oCleDqta.dQuantTaglie(11) = NTSCDec(edQuant12.Text)
            oCleDqta.dQuantTaglie(12) = NTSCDec(edQuant13.Text)
            oCleDqta.dQuantTaglie(13) = NTSCDec(edQuant14.Text)
            oCleDqta.dQuantTaglie(14) = NTSCDec(edQuant15.Text)
            oCleDqta.dQuantTaglie(15) = NTSCDec(edQuant16.Text)
            oCleDqta.dQuantTaglie(16) = NTSCDec(edQuant17.Text)
            oCleDqta.dQuantTaglie(17) = NTSCDec(edQuant18.Text)
            oCleDqta.dQuantTaglie(18) = NTSCDec(edQuant19.Text)
            oCleDqta.dQuantTaglie(19) = NTSCDec(edQuant20.Text)
            oCleDqta.dQuantTaglie(20) = NTSCDec(edQuant21.Text)
            oCleDqta.dQuantTaglie(21) = NTSCDec(edQuant22.Text)
            oCleDqta.dQuantTaglie(22) = NTSCDec(edQuant23.Text)
            oCleDqta.dQuantTaglie(23) = NTSCDec(edQuant24.Text)

            ' Label texts are copied as shown, so hidden slots pass back a blank description.
            oCleDqta.strDescrTaglie(0) = lbDest01.Text
            oCleDqta.strDescrTaglie(1) = lbDest02.Text
            oCleDqta.strDescrTaglie(2) = lbDest03.Text
            oCleDqta.strDescrTaglie(3) = lbDest04.Text
            oCleDqta.strDescrTaglie(4) = lbDest05.Text
            oCleDqta.strDescrTaglie(5) = lbDest06.Text
            oCleDqta.strDescrTaglie(6) = lbDest07.Text
            oCleDqta.strDescrTaglie(7) = lbDest08.Text
            oCleDqta.strDescrTaglie(8) = lbDest09.Text
            oCleDqta.strDescrTaglie(9) = lbDest10.Text
            oCleDqta.strDescrTaglie(10) = lbDest11.Text
            oCleDqta.strDescrTaglie(11) = lbDest12.Text
            oCleDqta.strDescrTaglie(12) = lbDest13.Text
            oCleDqta.strDescrTaglie(13) = lbDest14.Text
            oCleDqta.strDescrTaglie(14) = lbDest15.Text
            oCleDqta.strDescrTaglie(15) = lbDest16.Text
            oCleDqta.strDescrTaglie(16) = lbDest17.Text
            oCleDqta.strDescrTaglie(17) = lbDest18.Text
            oCleDqta.strDescrTaglie(18) = lbDest19.Text
            oCleDqta.strDescrTaglie(19) = lbDest20.Text
            oCleDqta.strDescrTaglie(20) = lbDest21.Text
            oCleDqta.strDescrTaglie(21) = lbDest22.Text
            oCleDqta.strDescrTaglie(22) = lbDest23.Text
            oCleDqta.strDescrTaglie(23) = lbDest24.Text

            ' Stamps the split with the current article code, which is the second condition Load
            ' checks before restoring.
            oCleDqta.strCodartTaglie = NTSCStr(oCleDqta.dsShared.Tables("ARTICO").Rows(0).Item("ar_codart"))

        Catch oErr As Exception
            GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Sends an F1 keystroke so the help opens through the form's normal F1 handling instead of a
    ''' separate call.
    ''' </summary>
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' Processes the value being edited before closing, so the last field typed into is
        ' included in what FormClosed copies back.
        ValidaLastControl()
        Close()
    End Sub

    ''' <summary>
    ''' Adds the 24 fields, visible or hidden, into dQuant; fields holding 2 and 3 with the rest at
    ''' 0 give 5. If a conversion throws, the error is reported and dQuant keeps its previous value.
    ''' </summary>
    Public Overridable Sub Calcola()
        Try
            dQuant = NTSCDec(edQuant01.Text) + NTSCDec(edQuant02.Text) + NTSCDec(edQuant03.Text) + NTSCDec(edQuant04.Text) + _
                    NTSCDec(edQuant05.Text) + NTSCDec(edQuant06.Text) + NTSCDec(edQuant07.Text) + NTSCDec(edQuant08.Text) + _
                    NTSCDec(edQuant09.Text) + NTSCDec(edQuant10.Text) + NTSCDec(edQuant11.Text) + NTSCDec(edQuant12.Text) + _
                    NTSCDec(edQuant13.Text) + NTSCDec(edQuant14.Text) + NTSCDec(edQuant15.Text) + NTSCDec(edQuant16.Text) + _
                    NTSCDec(edQuant17.Text) + NTSCDec(edQuant18.Text) + NTSCDec(edQuant19.Text) + NTSCDec(edQuant20.Text) + _
                    NTSCDec(edQuant21.Text) + NTSCDec(edQuant22.Text) + NTSCDec(edQuant23.Text) + NTSCDec(edQuant24.Text)
        Catch oErr As Exception
            GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' One handler for all 24 fields: after any field passes validation the total is recomputed and
    ''' the title is refreshed with it.
    ''' </summary>
    Public Overridable Sub edQuant_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles edQuant01.Validated, edQuant02.Validated, edQuant03.Validated, edQuant04.Validated, _
           edQuant05.Validated, edQuant06.Validated, edQuant07.Validated, edQuant08.Validated, edQuant09.Validated, edQuant10.Validated, edQuant11.Validated, _
           edQuant12.Validated, edQuant13.Validated, edQuant14.Validated, edQuant15.Validated, edQuant16.Validated, edQuant17.Validated, edQuant18.Validated, _
           edQuant19.Validated, edQuant20.Validated, edQuant21.Validated, edQuant22.Validated, edQuant23.Validated, edQuant24.Validated
        Try

            Calcola()
            Me.Text = oApp.Tr(Me, 128776325732656250, "DETTAGLIO QUANTITA' PER TAGLIA [Q.TA' INDICATE: |" & CStr(dQuant) & "|]")

        Catch oErr As Exception
            GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
