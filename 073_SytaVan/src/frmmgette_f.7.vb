' Sends labels straight to a thermal printer port through CLE__PORT, using printer command strings
' read from the Bsmgette settings via oMenu.GetSettingBus. StampaDiretta writes one command block
' for each row that oCleEtte.DatiTermica returns: a reset, a header setup, up to three text lines,
' a barcode from tt_matric and a copy count from nrec. StampaDirettaPeldatra fills one label
' template per piece for the first row that DatiTermicaPeldatra returns. Both routines open the
' port and start the document and page before fetching data. If the fetch fails, or an exception
' occurs, they close the port without calling EndDocPort.
Imports System.Data.OleDb
Imports System.Drawing.Printing


Partial Public Class FRMMGETTE_F
  Inherits FRM__CHIL

#Region " Dichiarazioni "
#End Region

  ''' <summary>
  ''' Reads and validates the settings, opens the port, loads the rows, then writes one label
  ''' sequence per row; any exception goes to GestError and the port is closed if it was reached.
  ''' </summary>
  Public Overridable Sub StampaDiretta()

    '-------------------------------------------------------------------
    ' Stampa diretta su stampante thermal-line (FBL-402)
    '-------------------------------------------------------------------

    Dim oPort As New CLE__PORT
    Dim oTabella As New DataTable
    Dim lIndice As Integer
    Dim bIvaeuro As Boolean
    Dim lLen1 As Integer
    Dim lLen2 As Integer
    Dim lLen3 As Integer
    ' Set right after OpenPort so that the Catch block closes the port only when opening was
    ' attempted.
    Dim bPortaAperta As Boolean = False

    Try

      Dim sStpTermNome As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermNome", "", ".", ""))            'Nome Porta
      Dim sStpTermSetStd As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermSetStd", "", ".", ""))           'Setup intestazione
      Dim sStpTermSetBarcode As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermSetBarcode", "", ".", ""))     'Setup Barcode
      Dim sStpTermSetCopie As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermSetCopie", "", ".", ""))      'Setup ripetizioni del Barcode
      Dim sStpTermNReset As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermNReset", "", ".", ""))         'Setup reset
      Dim sStpTermAsciiEnter As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermAsciiEnter", "", ".", ""))    'Setup Enter
      Dim sStpTermSetTesto As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermSetTesto", "", ".", ""))       'Setup Testo standard
      ' The text selectors default to "D", so an unset selector prints the article description.
      Dim sStpTermTestoCosa As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermTestoCosa", "D", ".", "D"))        'Testo supplementare da stampare (codice, desc,matr,cliente)
      Dim sStpTermSetTesto2 As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermSetTesto2", "", ".", ""))      'Setup Testo standard 2
      Dim sStpTermTestoCosa2 As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermTestoCosa2", "D", ".", "D"))       'Testo supplementare 2 da stampare
      Dim sStpTermSetTesto3 As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermSetTesto3", "", ".", ""))      'Setup Testo standard 3
      Dim sStpTermTestoCosa3 As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermTestoCosa3", "D", ".", "D"))       'Testo supplementare 3 da stampare
      ' The maximum text lengths come from the settings; 0, including a non-numeric value
      ' converted by NTSCInt, means the text is printed without padding or truncation.
      lLen1 = NTSCInt(Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "STPTestoMaxLen", "0", "0", "0")))
      lLen2 = NTSCInt(Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "STPTestoMaxLen2", "0", "0", "0")))
      lLen3 = NTSCInt(Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "STPTestoMaxLen3", "0", "0", "0")))
      ' Any setting whose Val is nonzero turns on the "€ " prefix for prices, e.g. "1" gives True
      ' and "abc" gives 0, which is False.
      bIvaeuro = (Val(Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermTestoAnteponiEuro", "0", "0", "0"))) <> 0)

      ' The setup and selector for the second and third lines are optional; an empty SetTesto2 or
      ' SetTesto3 just skips that block further down.
      If sStpTermNome = "" Or sStpTermSetStd = "" Or sStpTermSetTesto = "" Or sStpTermSetBarcode = "" Or
        sStpTermSetCopie = "" Or sStpTermNReset = "" Or sStpTermAsciiEnter = "" Or sStpTermTestoCosa = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128675113879110500, "Impossibile stampare: non tutte le opzioni di registro sono state settate!"))
        Exit Sub
      End If

      ' Each element is a character code sent through Val and Chr, e.g. "13;10" becomes CR
      ' followed by LF after every block.
      Dim asEnter As String() = Split(sStpTermAsciiEnter, ";")

      oPort.OpenPort(sStpTermNome)                                       'Apertura della porta di Stampa (es: LPT1)
      bPortaAperta = True
      oPort.StartDocPort(Text, Nothing, Nothing)                         'Start Stampa
      oPort.StartPagePort()

      ' The data is fetched only after the port is open, so a failed fetch must close it; nothing
      ' is printed and EndDocPort is not called.
      If Not oCleEtte.DatiTermica(bUsaTtstmatr, cbOrigine.SelectedValue, lIIstMatr, lIIstMats, oTabella) Then
        oPort.ClosePort()
        Exit Sub
      End If

      ' With zero rows, only the document start, end and port close are sent.
      For lIndice = 0 To oTabella.Rows.Count - 1                                        'Ciclo di stampa
        Dim lRec As String = "."
        Dim lPre As String = "."
        Dim lPos As String = "."
        ' A maps to code plus description, B to PrezzoCriptato of tt_valore, tt_valcar and the
        ' code, C to the code, D to the description, E to code, description and price, F to
        ' description and price, and P to price alone; prices use oApp.FormatImporti. Any other
        ' selector value is printed literally as the text.
        Select Case UCase(sStpTermTestoCosa)
          Case "A" : lRec = NTSCStr(oTabella.Rows(lIndice).Item("tt_codart")) & " " & NTSCStr(oTabella.Rows(lIndice).Item("ar_descr"))
          Case "B" : lRec = PrezzoCriptato(NTSCDec(oTabella.Rows(lIndice).Item("tt_valore")), NTSCDec(oTabella.Rows(lIndice).Item("tt_valcar")), NTSCStr(oTabella.Rows(lIndice).Item("tt_codart")))
          Case "C" : lRec = NTSCStr(oTabella.Rows(lIndice).Item("tt_codart"))
          Case "D" : lRec = NTSCStr(oTabella.Rows(lIndice).Item("ar_descr"))
          Case "E" : lRec = NTSCStr(oTabella.Rows(lIndice).Item("tt_codart")) & " " & NTSCStr(oTabella.Rows(lIndice).Item("ar_descr")) & " " & NTSCStr(IIf(bIvaeuro, "€ ", "")) & Format(oTabella.Rows(lIndice).Item("tt_valore"), oApp.FormatImporti)
          Case "F" : lRec = NTSCStr(oTabella.Rows(lIndice).Item("ar_descr")) & " " & NTSCStr(IIf(bIvaeuro, "€ ", "")) & Format(oTabella.Rows(lIndice).Item("tt_valore"), oApp.FormatImporti)
          Case "P" : lRec = NTSCStr(IIf(bIvaeuro, "€ ", "")) & Format(oTabella.Rows(lIndice).Item("tt_valore"), oApp.FormatImporti)
          Case Else : lRec = sStpTermTestoCosa
        End Select
        ' The second text uses the same selector mapping, driven by StpTermTestoCosa2.
        Select Case UCase(sStpTermTestoCosa2)
          Case "A" : lPre = NTSCStr(oTabella.Rows(lIndice).Item("tt_codart")) & " " & NTSCStr(oTabella.Rows(lIndice).Item("ar_descr"))
          Case "B" : lPre = PrezzoCriptato(NTSCDec(oTabella.Rows(lIndice).Item("tt_valore")), NTSCDec(oTabella.Rows(lIndice).Item("tt_valcar")), NTSCStr(oTabella.Rows(lIndice).Item("tt_codart")))
          Case "C" : lPre = NTSCStr(oTabella.Rows(lIndice).Item("tt_codart"))
          Case "D" : lPre = NTSCStr(oTabella.Rows(lIndice).Item("ar_descr"))
          Case "E" : lPre = NTSCStr(oTabella.Rows(lIndice).Item("tt_codart")) & " " & NTSCStr(oTabella.Rows(lIndice).Item("ar_descr")) & " " & NTSCStr(IIf(bIvaeuro, "€ ", "")) & Format(oTabella.Rows(lIndice).Item("tt_valore"), oApp.FormatImporti)
          Case "F" : lPre = NTSCStr(oTabella.Rows(lIndice).Item("ar_descr")) & " " & NTSCStr(IIf(bIvaeuro, "€ ", "")) & Format(oTabella.Rows(lIndice).Item("tt_valore"), oApp.FormatImporti)
          Case "P" : lPre = NTSCStr(IIf(bIvaeuro, "€ ", "")) & Format(oTabella.Rows(lIndice).Item("tt_valore"), oApp.FormatImporti)
          Case Else : lPre = sStpTermTestoCosa2
        End Select
        ' The third text uses the same selector mapping, driven by StpTermTestoCosa3.
        Select Case UCase(sStpTermTestoCosa3)
          Case "A" : lPos = NTSCStr(oTabella.Rows(lIndice).Item("tt_codart")) & " " & NTSCStr(oTabella.Rows(lIndice).Item("ar_descr"))
          Case "B" : lPos = PrezzoCriptato(NTSCDec(oTabella.Rows(lIndice).Item("tt_valore")), NTSCDec(oTabella.Rows(lIndice).Item("tt_valcar")), NTSCStr(oTabella.Rows(lIndice).Item("tt_codart")))
          Case "C" : lPos = NTSCStr(oTabella.Rows(lIndice).Item("tt_codart"))
          Case "D" : lPos = NTSCStr(oTabella.Rows(lIndice).Item("ar_descr"))
          Case "E" : lPos = NTSCStr(oTabella.Rows(lIndice).Item("tt_codart")) & " " & NTSCStr(oTabella.Rows(lIndice).Item("ar_descr")) & " " & NTSCStr(IIf(bIvaeuro, "€ ", "")) & Format(oTabella.Rows(lIndice).Item("tt_valore"), oApp.FormatImporti)
          Case "F" : lPos = NTSCStr(oTabella.Rows(lIndice).Item("ar_descr")) & " " & NTSCStr(IIf(bIvaeuro, "€ ", "")) & Format(oTabella.Rows(lIndice).Item("tt_valore"), oApp.FormatImporti)
          Case "P" : lPos = NTSCStr(IIf(bIvaeuro, "€ ", "")) & Format(oTabella.Rows(lIndice).Item("tt_valore"), oApp.FormatImporti)
          Case Else : lPos = sStpTermTestoCosa3
        End Select
        ' Each row's label starts and ends with the reset string, so printer effects do not carry
        ' over from one label to the next.
        oPort.WritePort(sStpTermNReset)                                                             'Reset stamp. e rimozione effetti

        For k As Integer = 0 To UBound(asEnter)                                                     'Ciclo di stampa della VT
          oPort.WritePort(Chr(NTSCInt(Val(asEnter(k)))))
        Next

        oPort.WritePort(sStpTermSetStd)

        For k As Integer = 0 To UBound(asEnter)                                                     'Ciclo di stampa della VT
          oPort.WritePort(Chr(NTSCInt(Val(asEnter(k)))))
        Next

        If sStpTermSetTesto <> "" Then
          oPort.WritePort(sStpTermSetTesto)                                                           'Impostazioni Testo 
          ' PadLeft followed by Left right-aligns short text and keeps the leftmost characters of
          ' long text, e.g. with lLen1=8, "ABC" becomes "     ABC" and "ABCDEFGHIJ" becomes
          ' "ABCDEFGH".
          If Not lLen1 = 0 Then lRec = Strings.Left(lRec.PadLeft(lLen1), lLen1)
          ' The text is wrapped in double quotes and written right after its setup command.
          oPort.WritePort("""" + lRec + """")
          For k As Integer = 0 To UBound(asEnter)                                                     'Ciclo di stampa della VT
            oPort.WritePort(Chr(NTSCInt(Val(asEnter(k)))))
          Next
        End If

        If sStpTermSetTesto2 <> "" Then
          oPort.WritePort(sStpTermSetTesto2)                                                           'Impostazioni Testo 
          ' Same padding and truncation as the first text, using lLen2.
          If Not lLen2 = 0 Then lPre = Strings.Left(lPre.PadLeft(lLen2), lLen2)
          oPort.WritePort("""" + lPre + """")
          For k As Integer = 0 To UBound(asEnter)                                                     'Ciclo di stampa della VT
            oPort.WritePort(Chr(NTSCInt(Val(asEnter(k)))))
          Next
        End If

        If sStpTermSetTesto3 <> "" Then
          oPort.WritePort(sStpTermSetTesto3)                                                           'Impostazioni Testo 
          ' Same padding and truncation as the first text, using lLen3.
          If Not lLen3 = 0 Then lPos = Strings.Left(lPos.PadLeft(lLen3), lLen3)
          oPort.WritePort("""" + lPos + """")
          For k As Integer = 0 To UBound(asEnter)                                                     'Ciclo di stampa della VT
            oPort.WritePort(Chr(NTSCInt(Val(asEnter(k)))))
          Next
        End If
        oPort.WritePort(sStpTermSetBarcode)                                                         'Impostazioni Codici a Barre
        ' The barcode content is the row's tt_matric, quoted like the texts.
        oPort.WritePort("""" + NTSCStr(oTabella.Rows(lIndice).Item("tt_matric")) + """")           'Stampa codice a barre

        For k As Integer = 0 To UBound(asEnter)                                                     'Ciclo di stampa della VT
          oPort.WritePort(Chr(NTSCInt(Val(asEnter(k)))))
        Next

        ' The copy count from nrec is appended directly to the copies command string, with no
        ' separator.
        oPort.WritePort(sStpTermSetCopie & NTSCStr(oTabella.Rows(lIndice).Item("nrec")))            'Impostazioni numero di copie del muovo codice a barre

        For k As Integer = 0 To UBound(asEnter)                                                     'Ciclo di stampa della VT
          oPort.WritePort(Chr(NTSCInt(Val(asEnter(k)))))
        Next

        oPort.WritePort(sStpTermNReset)                                                             'RESET

        For k As Integer = 0 To UBound(asEnter)                                                     'Ciclo di stampa della VT
          oPort.WritePort(Chr(NTSCInt(Val(asEnter(k)))))
        Next

      Next

      ' EndDocPort is reached only when every row has been written.
      oPort.EndDocPort()                                                                          'Fine Stampa
      oPort.ClosePort()                                                                           'Chiusura Porta

    Catch ex As Exception
      ' The exception is passed to GestError together with the error info and log file, and then
      ' the port is closed if it had been opened.
      Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      If bPortaAperta Then oPort.ClosePort()
    End Try

  End Sub

  ''' <summary>
  ''' Prints nrec labels for the first row of DatiTermicaPeldatra by filling the STPTermEtichetta
  ''' template with article data and a per-piece id.
  ''' </summary>
  Public Overridable Sub StampaDirettaPeldatra()

    '-------------------------------------------------------------------
    ' Stampa diretta per Peldatra (FL220)
    '-------------------------------------------------------------------

    Dim oPort As New CLE__PORT
    Dim oTabella As New DataTable
    Dim oTabellaAR As New DataTable
    Dim sIdPz As String
    Dim lIResult As Integer
    Dim sStpTermNome As String
    Dim sStpTermAsciiEnter As String
    Dim sSTPTermEtichetta As String
    Dim sARCodalt As String
    Dim sARDescr As String
    Dim sARCodart As String
    ' Defaults to 0, so when the table has no rows the loop below does not run and only an empty
    ' document is sent.
    Dim nrows As Integer
    Dim iindicepz As Integer
    Dim bPortaAperta As Boolean = False

    Try

      sStpTermNome = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermNome", "", ".", ""))
      sStpTermAsciiEnter = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermAsciiEnter", "", ".", ""))
      sSTPTermEtichetta = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "STPTermEtichetta", "", ".", ""))
      sIdPz = ""

      ' Only the port name and the label template are required here; the other command settings
      ' used by StampaDiretta are not read.
      If sStpTermNome = "" Or sSTPTermEtichetta = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128677754664062500, "Impossibile stampare: non tutte le opzioni di registro necessarie sono state settate!"))
        Exit Sub
      End If

      Dim asEnter As String() = Split(sStpTermAsciiEnter, ";")

      lIResult = oPort.OpenPort(sStpTermNome)                            'Apertura della porta di Stampa (es: LPT1)
      bPortaAperta = True
      lIResult = oPort.StartDocPort(Text, Nothing, Nothing)              'Start Stampa
      oPort.StartPagePort()

      ' The argument order differs from DatiTermica: the origin comes before bUsaTtstmatr.
      If Not oCleEtte.DatiTermicaPeldatra(cbOrigine.SelectedValue, bUsaTtstmatr, lIIstMatr, lIIstMats, oTabella) Then
        oPort.ClosePort()
        Exit Sub
      End If

      ' A piece counter starting at 1; it becomes part of each label's id, so each printed piece
      ' gets a distinct value.
      iindicepz = 1

      If oTabella.Rows.Count <> 0 Then
        nrows = NTSCInt(oTabella.Rows(0).Item("nrec"))
      End If

      ' Prints one label per piece, nrec times, always from row 0 of the table.
      Do While nrows <> 0

        ' The article is looked up on every pass by the same tt_codart; if the lookup fails, the
        ' port is closed and the remaining labels are skipped.
        If Not oCleEtte.LeggiArtico(NTSCStr(oTabella.Rows(0).Item("tt_codart")), oTabellaAR) Then
          oPort.ClosePort()
          Exit Sub
        End If

        sARCodalt = NTSCStr(oTabellaAR.Rows(0).Item("ar_codalt"))

        ' Descriptions longer than 35 characters are cut to their first 35; the PadLeft has no
        ' effect at that length.
        If NTSCStr(oTabellaAR.Rows(0).Item("ar_descr")).Length > 35 Then
          sARDescr = Strings.Left(NTSCStr(oTabellaAR.Rows(0).Item("ar_descr")).PadLeft(35), 35)
        Else
          sARDescr = NTSCStr(oTabellaAR.Rows(0).Item("ar_descr"))
        End If

        sARCodart = NTSCStr(oTabella.Rows(0).Item("tt_codart"))

        ' The id is "H" + year (4 digits, zero-padded) + last character of the series + doc number
        ' (6 digits) + row (2 digits) + piece index (4 digits) + last 4 characters of codalt,
        ' space-padded, giving 22 characters in total. For example, numdoc 123, riga 5, piece 1
        ' and codalt "AB" give "000123", "05", "0001" and "  AB"; Right keeps the low digits of
        ' longer values.
        sIdPz = "H" & Strings.Right(NTSCStr(oTabella.Rows(0).Item("tt_anno")).PadLeft(4, "0"c), 4) & Strings.Right(NTSCStr(oTabella.Rows(0).Item("tt_serie")).PadLeft(1), 1) & Strings.Right(NTSCStr(oTabella.Rows(0).Item("tt_numdoc")).PadLeft(6, "0"c), 6) & Strings.Right(NTSCStr(oTabella.Rows(0).Item("tt_riga")).PadLeft(2, "0"c), 2) & Strings.Right(NTSCStr(iindicepz).PadLeft(4, "0"c), 4) & Strings.Right(sARCodalt.PadLeft(4), 4)
        ' The placeholders are replaced in a fresh copy of the template on each pass; a
        ' placeholder missing from the template simply leaves the text unchanged.
        Dim sEtichetta As String = sSTPTermEtichetta
        sEtichetta = Replace(sEtichetta, "[@CODART]", sARCodart)
        sEtichetta = Replace(sEtichetta, "[@CODALT]", sARCodalt)
        sEtichetta = Replace(sEtichetta, "[@DESCR]", sARDescr)
        sEtichetta = Replace(sEtichetta, "[@IDPZ]", sIdPz)
        ' The whole filled template is written as one quoted string, with no terminator characters
        ' after it.
        oPort.WritePort("""" + sEtichetta + """")

        iindicepz = iindicepz + 1
        nrows = nrows - 1

      Loop

      ' Reached only after all nrec labels are written without error.
      oPort.EndDocPort()                                                                          'Fine Stampa
      oPort.ClosePort()                                                                           'Chiusura Porta

    Catch ex As Exception
      Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      If bPortaAperta Then oPort.ClosePort()
    End Try

  End Sub

End Class
