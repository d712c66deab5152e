' Sends labels straight to a thermal printer through a CLE__PORT object. StampaDiretta reads the
' printer command strings and text choices from the Bsmgette options and stops with a list of any
' required ones that are missing. It then opens the port and gets one row per label from
' oCleEtte.DatiTermica. For each row it builds up to three text lines and writes reset, standard
' setup, texts, barcode, copy count and the closing command, each followed by the characters
' listed in StpTermAsciiEnter. The port is opened before the data is fetched, so every exit after
' OpenPort has to close it.
Imports SytaVan.CLN__STD

Partial Public Class FRMMGETTE
    Inherits FRM__CHIL

#Region " Stampa diretta"
    ''' <summary>
    ''' Overridable, so a derived form can replace the whole direct-print flow; problems are
    ''' reported only through oApp.MsgBoxErr or the Catch handler, never to the caller.
    ''' </summary>
    Public Overridable Sub StampaDiretta()
        Dim porta As New CLE__PORT
        Dim strMex As String = ""
        Dim bErr As Boolean
        Dim bMostraDes1 As Boolean
        Dim dtDatiTermica As New DataTable
        Dim vet As String()
        Dim strNome As String
        Dim strStr As String
        Dim strEnter As String
        Dim strTipoStpStandard As String
        Dim strTipoStpBarcode As String
        Dim strTipoStpNumCop As String
        Dim lRec As Int32
        Dim iInd As Int32
        Dim strTipoStpTesto As String
        Dim strTipoStpTesto2 As String
        Dim strTipoStpTesto3 As String
        Dim strOpzStpTesto As String
        Dim strOpzStpTesto2 As String
        Dim strOpzStpTesto3 As String
        Dim strDescriz1 As String
        Dim strDescriz2 As String
        Dim strDescriz3 As String
        Dim iTestoMaxLen As Int32
        Dim iTestoMaxLen2 As Int32
        Dim iTestoMaxLen3 As Int32
        Dim bStpTermTestoAnteponiEuro As Boolean
        ' Set only after OpenPort returns, so the Catch block closes the port only when it was
        ' actually opened.
        Dim bPortaAperta As Boolean = False

        Try

            ' recupera i parametri per la stampa
            strNome = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermNome", "", ".", ""))
            ' All command strings default to empty, which the check below treats as not set; the
            ' text choices default to D, the article description.
            strTipoStpStandard = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermSetStd", "", ".", ""))
            strTipoStpBarcode = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermSetBarcode", "", ".", ""))
            strTipoStpNumCop = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermSetCopie", "", ".", ""))
            strStr = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermNReset", "", ".", ""))
            strEnter = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermAsciiEnter", "", ".", ""))

            strTipoStpTesto = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermSetTesto", "", ".", ""))
            strOpzStpTesto = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermTestoCosa", "D", ".", "D"))

            ' Second and third text lines are optional: they are not in the required-options check
            ' and are skipped at print time when their command string is empty.
            strTipoStpTesto2 = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermSetTesto2", "", ".", ""))
            strOpzStpTesto2 = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermTestoCosa2", "D", ".", "D"))

            strTipoStpTesto3 = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermSetTesto3", "", ".", ""))
            strOpzStpTesto3 = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermTestoCosa3", "D", ".", "D"))

            ' Maximum widths default to 0, which leaves the text as built; NTSCInt turns the
            ' trimmed setting into an integer.
            iTestoMaxLen = NTSCInt(Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "STPTestoMaxLen", "0", "0", "0")))
            iTestoMaxLen2 = NTSCInt(Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "STPTestoMaxLen2", "0", "0", "0")))
            iTestoMaxLen3 = NTSCInt(Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "STPTestoMaxLen3", "0", "0", "0")))

            ' Any setting whose Val is nonzero, such as 1, puts a euro sign and a space before
            ' prices in choices E, F and P; a non-numeric value gives 0 and leaves it off.
            bStpTermTestoAnteponiEuro = Not Val(Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermTestoAnteponiEuro", "0", "0", "0"))) = 0

            ' controlla che non manchino opzioni di registro
            If strNome = "" Or strTipoStpStandard = "" Or strTipoStpTesto = "" Or strTipoStpBarcode = "" Or _
                strTipoStpNumCop = "" Or strStr = "" Or strEnter = "" Or strOpzStpTesto = "" Then

                ' Builds one message naming each missing required option on its own line, shows it
                ' and leaves before any port is opened.
                strMex = oApp.Tr(Me, _
                                130153515480200916, _
                                "ATTENZIONE!" & vbCrLf & vbCrLf & _
                                "Le seguenti opzioni di Registro, necessarie per la stampa diretta, NON sono state impostate:")
                If strNome = "" Then _
                    strMex &= oApp.Tr(Me, _
                                      130153517501936751, _
                                      vbCrLf & " . StpTermNome")
                If strTipoStpStandard = "" Then _
                    strMex &= oApp.Tr(Me, _
                                      130153518007216911, _
                                      vbCrLf & " . StpTermSetStd")
                If strTipoStpTesto = "" Then _
                    strMex &= oApp.Tr(Me, _
                                      130153518023622111, _
                                      vbCrLf & " . StpTermSetTesto")
                If strTipoStpBarcode = "" Then _
                    strMex &= oApp.Tr(Me, _
                                      130153518039197286, _
                                      vbCrLf & " . StpTermSetBarcode")
                If strTipoStpNumCop = "" Then _
                    strMex &= oApp.Tr(Me, _
                                      130153518058951881, _
                                      vbCrLf & " . StpTermSetCopie")
                If strStr = "" Then _
                    strMex &= oApp.Tr(Me, _
                                      130153518076060161, _
                                      vbCrLf & " . StpTermNReset")
                If strEnter = "" Then _
                    strMex &= oApp.Tr(Me, _
                                      130153518094232826, _
                                      vbCrLf & " . StpTermAsciiEnter")
                If strOpzStpTesto = "" Then _
                    strMex &= oApp.Tr(Me, _
                                      130153518109651761, _
                                      vbCrLf & " . StpTermTestoCosa")

                strMex &= oApp.Tr(Me, _
                                  130153519030715856, _
                                  vbCrLf & vbCrLf & "Impossibile continuare.")

                oApp.MsgBoxErr(strMex)
                Exit Sub
            End If

            ' StpTermAsciiEnter holds character codes separated by semicolons; after every command
            ' the loops write Chr of each code, so 13;10 sends the characters with codes 13 and 10
            ' in that order. A piece that Val cannot read becomes code 0.
            vet = Split(strEnter, ";")

            ' Connette la stampante da collegare tramite porta e nome stampante
            porta.OpenPort(strNome)
            bPortaAperta = True
            ' The document and page are started once, so all labels of this run go out inside a
            ' single document.
            porta.StartDocPort(Me.Text, Nothing, Nothing)
            porta.StartPagePort()

            ' Label rows are fetched only after the port is ready; when DatiTermica returns False
            ' the port is closed and nothing is written. Each row must carry tt_codart, ar_descr,
            ' tt_valore, tt_valcar, tt_matric and nrec, the columns read below.
            bErr = Not (oCleEtte.DatiTermica(bUsaTtstmatr, cbOrigine.SelectedValue, _
                                         lIIstMatr, lIIstMats, dtDatiTermica))
            If bErr Then
                porta.ClosePort()
                Exit Sub
            End If

            ' One pass per row; an empty table writes nothing but still ends the document and
            ' closes the port.
            For lRec = 0 To dtDatiTermica.Rows.Count - 1

                strDescriz1 = "."
                strDescriz2 = "."
                strDescriz3 = "."

                ' controlla se impostare un articolo piuttosto che un altro
                Select Case UCase(strOpzStpTesto)

                    ' The choice is upper-cased, so a and A both select code plus description.
                    ' Letters A to F and P pick fields of the row; any other value is printed
                    ' literally, so a choice of SALDI puts the word SALDI on every label.
                    Case "A"
                        strDescriz1 = NTSCStr(dtDatiTermica.Rows(lRec).Item("tt_codart")) & " " & NTSCStr(dtDatiTermica.Rows(lRec).Item("ar_descr"))
                    ' Passes value, tt_valcar and article code to PrezzoCriptato and prints the
                    ' string it returns.
                    Case "B"
                        strDescriz1 = PrezzoCriptato(NTSCDec(dtDatiTermica.Rows(lRec).Item("tt_valore")), _
                                                       NTSCDec(dtDatiTermica.Rows(lRec).Item("tt_valcar")), _
                                                       NTSCStr(dtDatiTermica.Rows(lRec).Item("tt_codart")))
                    Case "C"
                        strDescriz1 = NTSCStr(dtDatiTermica.Rows(lRec).Item("tt_codart"))
                    Case "D"
                        strDescriz1 = NTSCStr(dtDatiTermica.Rows(lRec).Item("ar_descr"))
                    ' Prices are formatted with oApp.FormatImporti, optionally after the euro
                    ' sign; E joins code, description and price with single spaces.
                    Case "E"
                        strDescriz1 = NTSCStr(dtDatiTermica.Rows(lRec).Item("tt_codart")) & " " & NTSCStr(dtDatiTermica.Rows(lRec).Item("ar_descr")) & " " & _
                                NTSCStr(IIf(bStpTermTestoAnteponiEuro, "€ ", "")) & Format(dtDatiTermica.Rows(lRec).Item("tt_valore"), oApp.FormatImporti)
                    Case "F"
                        strDescriz1 = NTSCStr(dtDatiTermica.Rows(lRec).Item("ar_descr")) & _
                                " " & NTSCStr(IIf(bStpTermTestoAnteponiEuro, "€ ", "")) & Format(dtDatiTermica.Rows(lRec).Item("tt_valore"), oApp.FormatImporti)
                    Case "P"
                        strDescriz1 = NTSCStr(IIf(bStpTermTestoAnteponiEuro, "€ ", "")) & Format(dtDatiTermica.Rows(lRec).Item("tt_valore"), oApp.FormatImporti)
                    Case Else
                        strDescriz1 = strOpzStpTesto
                End Select
                ' controlla se impostare un articolo piuttosto che un altro
                Select Case UCase(strOpzStpTesto2)

                    ' Same mapping as the first line, applied to the second text choice; the three
                    ' Select blocks must stay in step when a letter is added.
                    Case "A"
                        strDescriz2 = NTSCStr(dtDatiTermica.Rows(lRec).Item("tt_codart")) & " " & NTSCStr(dtDatiTermica.Rows(lRec).Item("ar_descr"))
                    Case "B"
                        strDescriz2 = PrezzoCriptato(NTSCDec(dtDatiTermica.Rows(lRec).Item("tt_valore")), _
                                               NTSCDec(dtDatiTermica.Rows(lRec).Item("tt_valcar")), _
                                               NTSCStr(dtDatiTermica.Rows(lRec).Item("tt_codart")))
                    Case "C"
                        strDescriz2 = NTSCStr(dtDatiTermica.Rows(lRec).Item("tt_codart"))
                    Case "D"
                        strDescriz2 = NTSCStr(dtDatiTermica.Rows(lRec).Item("ar_descr"))
                    Case "E"
                        strDescriz2 = NTSCStr(dtDatiTermica.Rows(lRec).Item("tt_codart")) & " " & NTSCStr(dtDatiTermica.Rows(lRec).Item("ar_descr")) & " " & _
                                NTSCStr(IIf(bStpTermTestoAnteponiEuro, "€ ", "")) & Format(dtDatiTermica.Rows(lRec).Item("tt_valore"), oApp.FormatImporti)
                    Case "F"
                        strDescriz2 = NTSCStr(dtDatiTermica.Rows(lRec).Item("ar_descr")) & _
                                " " & NTSCStr(IIf(bStpTermTestoAnteponiEuro, "€ ", "")) & Format(dtDatiTermica.Rows(lRec).Item("tt_valore"), oApp.FormatImporti)
                    Case "P"
                        strDescriz2 = NTSCStr(IIf(bStpTermTestoAnteponiEuro, "€ ", "")) & Format(dtDatiTermica.Rows(lRec).Item("tt_valore"), oApp.FormatImporti)
                    Case Else
                        strDescriz2 = strOpzStpTesto2
                End Select

                ' controlla se impostare un articolo piuttosto che un altro
                Select Case UCase(strOpzStpTesto3)

                    ' Same mapping again for the third text choice.
                    Case "A"
                        strDescriz3 = NTSCStr(dtDatiTermica.Rows(lRec).Item("tt_codart")) & " " & NTSCStr(dtDatiTermica.Rows(lRec).Item("ar_descr"))
                    Case "B"
                        strDescriz3 = PrezzoCriptato(NTSCDec(dtDatiTermica.Rows(lRec).Item("tt_valore")), _
                                                      NTSCDec(dtDatiTermica.Rows(lRec).Item("tt_valcar")), _
                                                      NTSCStr(dtDatiTermica.Rows(lRec).Item("tt_codart")))
                    Case "C"
                        strDescriz3 = NTSCStr(dtDatiTermica.Rows(lRec).Item("tt_codart"))
                    Case "D"
                        strDescriz3 = NTSCStr(dtDatiTermica.Rows(lRec).Item("ar_descr"))
                    Case "E"
                        strDescriz3 = NTSCStr(dtDatiTermica.Rows(lRec).Item("tt_codart")) & " " & NTSCStr(dtDatiTermica.Rows(lRec).Item("ar_descr")) & " " & _
                                NTSCStr(IIf(bStpTermTestoAnteponiEuro, "€ ", "")) & Format(dtDatiTermica.Rows(lRec).Item("tt_valore"), oApp.FormatImporti)
                    Case "F"
                        strDescriz3 = NTSCStr(dtDatiTermica.Rows(lRec).Item("ar_descr")) & _
                                " " & NTSCStr(IIf(bStpTermTestoAnteponiEuro, "€ ", "")) & Format(dtDatiTermica.Rows(lRec).Item("tt_valore"), oApp.FormatImporti)
                    Case "P"
                        strDescriz3 = NTSCStr(IIf(bStpTermTestoAnteponiEuro, "€ ", "")) & Format(dtDatiTermica.Rows(lRec).Item("tt_valore"), oApp.FormatImporti)
                    Case Else
                        strDescriz3 = strOpzStpTesto3
                End Select

                ' reset
                porta.WritePort(strStr)
                ' The reset string opens each label and is sent again at the end to launch the
                ' print, so every label is a self-contained command sequence.
                For iInd = 0 To UBound(vet) : porta.WritePort(Chr(NTSCInt(Val(vet(iInd))))) : Next

                ' scrive setup standard
                porta.WritePort(strTipoStpStandard)
                For iInd = 0 To UBound(vet) : porta.WritePort(Chr(NTSCInt(Val(vet(iInd))))) : Next


                ' The printer receives the command string, then the text in double quotes, then
                ' the terminator characters.
                If Not strTipoStpTesto = "" Then
                    porta.WritePort(strTipoStpTesto)
                    ' With a maximum width, short text is padded on the left and long text cut on
                    ' the right: width 5 turns ABC into two spaces plus ABC, and ABCDEFG into
                    ' ABCDE.
                    If Not iTestoMaxLen = 0 Then strDescriz1 = Microsoft.VisualBasic.Left(strDescriz1.PadLeft(iTestoMaxLen), iTestoMaxLen)
                    porta.WritePort("""" & strDescriz1 & """")
                    For iInd = 0 To UBound(vet) : porta.WritePort(Chr(NTSCInt(Val(vet(iInd))))) : Next
                End If

                ' The second and third lines are emitted only when their command strings are set,
                ' whatever their text choice says.
                If Not strTipoStpTesto2 = "" Then
                    porta.WritePort(strTipoStpTesto2)
                    If Not iTestoMaxLen2 = 0 Then strDescriz2 = Microsoft.VisualBasic.Left(strDescriz2.PadLeft(iTestoMaxLen2), iTestoMaxLen2)
                    porta.WritePort("""" & strDescriz2 & """")
                    For iInd = 0 To UBound(vet) : porta.WritePort(Chr(NTSCInt(Val(vet(iInd))))) : Next
                End If

                If Not strTipoStpTesto3 = "" Then
                    porta.WritePort(strTipoStpTesto3)
                    If Not iTestoMaxLen3 = 0 Then strDescriz3 = Microsoft.VisualBasic.Left(strDescriz3.PadLeft(iTestoMaxLen3), iTestoMaxLen3)
                    porta.WritePort("""" & strDescriz3 & """")
                    For iInd = 0 To UBound(vet) : porta.WritePort(Chr(NTSCInt(Val(vet(iInd))))) : Next
                End If

                ' setup del barcode
                porta.WritePort(strTipoStpBarcode)
                ' The barcode value is tt_matric wrapped in double quotes, with no width limit.
                porta.WritePort("""" & NTSCStr(dtDatiTermica.Rows(lRec).Item("tt_matric")) & """")
                For iInd = 0 To UBound(vet) : porta.WritePort(Chr(NTSCInt(Val(vet(iInd))))) : Next

                ' setup del numero di copie             
                porta.WritePort(strTipoStpNumCop & NTSCStr(dtDatiTermica.Rows(lRec).Item("nrec")))
                ' The line above appends nrec directly to the copy command without quotes, so a
                ' command Q with nrec 3 sends Q3.
                For iInd = 0 To UBound(vet) : porta.WritePort(Chr(NTSCInt(Val(vet(iInd))))) : Next

                ' lancia la stampa             
                porta.WritePort(strStr)
                For iInd = 0 To UBound(vet) : porta.WritePort(Chr(NTSCInt(Val(vet(iInd))))) : Next

            Next

            ' chiude la porta e la stampante
            porta.EndDocPort()
            ' EndDocPort is reached only on this normal path, after every row has been written.
            porta.ClosePort()

        Catch ex As Exception
            Dim strRet As String

            ' Any exception is handed to GestError with the form and the application error
            ' settings; the port is closed afterwards only if OpenPort had succeeded, so a failure
            ' while reading settings touches no port.
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            If bPortaAperta Then porta.ClosePort()
        End Try

    End Sub
#End Region

End Class
