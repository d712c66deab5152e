' Exports customers and their delivery destinations as two sections of a pipe-delimited text file,
' one line per record, through the shared writer lw1. Each method fetches a DataSet through
' oCldTras and walks its rows. Each field is padded or truncated to a fixed width, so every line
' of a section has the same layout. Progress goes out through ThrowRemoteEvent messages that start
' with "PROGRCARI:", and the row totals come back through ByRef counters. A False return from
' ScriviSezioneANACLI after a limit check means lw1 has already been closed, so callers must stop
' writing sections.
Imports BDTVTRAS
Imports BEORGSOR
Imports BEMGDOCU
Imports BEVEBOLL


Partial Public Class CLETVTRAS
  Inherits CLE__BASN



  ''' <summary>
  ''' Writes one "anacli" line per customer row of the ANAGRA table. It returns False and closes lw1
  ''' when a limit is exceeded, and True otherwise, including when bExpClie is False or there are no
  ''' rows.
  ''' </summary>
  Public Overridable Function ScriviSezioneANACLI( _
                                            ByRef bExpClie As Boolean, _
                                            ByRef lRk As Integer, _
                                            ByRef lCount As Integer, _
                                            ByRef lMast As Integer, _
                                            ByRef bExpTuttiClienti As Boolean, _
                                            ByRef nAgente As Integer, _
                                            ByRef nVettore As Integer, _
                                            ByRef nCopieDoc As Integer _
                                          ) As Boolean

    ' Set only when rows were read. The Finally block uses it to decide whether to clear and
    ' dispose rsAcquisizione.
    Dim nReturn As Boolean = False
    Dim rsAcquisizione As DataSet = Nothing
    Dim lRigo As String = ""

    Try

      If bExpClie = True Then

        ' ----------------------------
        ' '' Scrittura testeste ''''
        ' ----------------------------
        Me.ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:Rilevazione clienti in corso...", ""))

        ' The counters are ByRef and reset here, so after the call they hold this section's row
        ' total (lRk) and the rows written (lCount).
        lRk = 0
        lCount = 0

        oCldTras.CaricaTerminalePocketPCGetAnagra(strDittaCorrente, _
                                                  lMast, _
                                                  bExpTuttiClienti, _
                                                  nAgente, _
                                                  nVettore, _
                                                  rsAcquisizione)

        If rsAcquisizione.Tables("ANAGRA").Rows.Count > 0 Then
          lRk = rsAcquisizione.Tables("ANAGRA").Rows.Count

        End If

        ' The row limit is checked before anything is written. Writer lw1 is flushed and closed on
        ' abort, so the file ends at the preceding section.
        If lRk > 99999 Then
          Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128890966577484937, "Il numero di record dei CLIENTI supera il valore 99999. Impossibile proseguire.")))
          lw1.Flush()
          lw1.Close()
          Return (False)
        End If

        If rsAcquisizione.Tables("ANAGRA").Rows.Count > 0 Then
          nReturn = True
        End If

        Dim dblCount As Integer = 0
        Dim dsRow As DataRow = Nothing

        For dblCount = 0 To CInt(rsAcquisizione.Tables("ANAGRA").Rows.Count() - 1)

          dsRow = rsAcquisizione.Tables("ANAGRA").Rows(dblCount)

          lCount = lCount + 1
          ' Progress is reported on rows 1, 51, 101 and so on, not on every row.
          If lCount Mod 50 = 1 Then
            Me.ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & _
                                                 oApp.Tr(Me, 128896426916357774, "Rilevazione clienti in corso (|" & lCount & "| di |" & lRk & "|)..."), ""))
          End If

          ' The price list goes into a two-character field at the an_listino column. Formatting
          ' 100 with "00" would give three characters and shift the layout, so the export stops
          ' instead. The same reasoning applies to the three-character exemption field checked
          ' next.
          If NTSCInt(dsRow("an_listino")) > 99 Then
            Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128890967152484937, "Il numero di listino per il cliente |" & (NTSCInt(dsRow("an_conto"))) & "| non può essere oltre il valore 99. Impossibile proseguire.")))
            lw1.Flush()
            lw1.Close()
            Return (False)
          End If

          If NTSCInt(dsRow("an_codese")) > 999 Then
            Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128890967433891187, "Il codice di esenzione per il cliente |" & (NTSCInt(dsRow("an_conto"))) & "| non può essere oltre il valore 999. Impossibile proseguire.")))
            lw1.Flush()
            lw1.Close()
            Return (False)
          End If

          ' Keeps only the last four digits of an_conto, zero-padded to five. For example,
          ' 40012345 becomes 40012345 − 4001×10000 = 2345, written as "02345".
          lRigo = "anacli|I|00|" & Format(Int(NTSCInt(dsRow("an_conto")) - Int((NTSCInt(dsRow("an_conto"))) / 10000) * 10000), "".PadLeft(5, "0"))

          ' Appending spaces and then taking Left pads short text and cuts long text to exactly
          ' the field width, here 40.
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_descr1")) & "".PadLeft(40), 40)
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_indir")) & "".PadLeft(40), 40)
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_cap")) & "".PadLeft(5), 5)
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_citta")) & "".PadLeft(30), 30)
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_prov")) & "".PadLeft(2), 2)
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_stato")) & "".PadLeft(2), 2)
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_pariva")) & "".PadLeft(16), 16)
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_codfis")) & "".PadLeft(16), 16)
          ' An exemption code of zero is written as three blanks rather than "0  ".
          lRigo = lRigo & "|" & NTSCStr(IIf(NTSCInt(dsRow("an_codese")) = 0, "   ", Left(NTSCStr(dsRow("an_codese")) & "".PadLeft(3), 3)))
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_codpag")) & "".PadLeft(10), 10)

          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_banc1")) & "".PadLeft(30), 30)
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_banc2")) & "".PadLeft(25), 25)
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_zona")) & "".PadLeft(10), 10)
          lRigo = lRigo & "|" & Format(dsRow("an_agente"), "".PadLeft(3, "0"))

          ' Fixed placeholders: a blank three-character field and three zero amounts in the form
          ' 00000000,000.
          lRigo = lRigo & "|" & "".PadLeft(3) & "|" & "".PadLeft(8, "0") & "," & "".PadLeft(3, "0") & "|" & "".PadLeft(8, "0") & "," & "".PadLeft(3, "0") & "|" & "".PadLeft(8, "0") & "," & "".PadLeft(3, "0")
          ' an_fido is formatted with eight integer and three decimal digits, and Right keeps the
          ' last 12 characters. If the value needs more than eight integer digits, the leading
          ' digits are dropped.
          lRigo = lRigo & "|" & Right(Format(dsRow("an_fido"), "".PadLeft(8, "0") & "." & "".PadLeft(3, "0")), 12)

          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_telef")) & "".PadLeft(20, " "), 20)
          lRigo = lRigo & "|" & "".PadLeft(20)
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_faxtlx")) & "".PadLeft(20), 20)

          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_abi")) & "".PadLeft(5), 5)
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_cab")) & "".PadLeft(5), 5)
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_rifriba")) & "".PadLeft(11), 11)

          lRigo = lRigo & "|" & "".PadLeft(5)

          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_porto")) & "".PadLeft(3), 3)

          lRigo = lRigo & "|" & "".PadLeft(3) & "|" & "".PadLeft(3)

          ' The carrier column comes from the nVettore parameter, so it is the same on every
          ' customer line.
          lRigo = lRigo & "|" & Format(nVettore, "".PadLeft(3, "0"))

          lRigo = lRigo & "|" & Format(dsRow("an_listino"), "".PadLeft(2, "0"))

          ' The first name line is written a second time in this later column.
          lRigo = lRigo & "|" & Left(NTSCStr(dsRow("an_descr1")) & "".PadLeft(40), 40)

          lRigo = lRigo & "|" & "".PadLeft(1)

          ' Maps an_gcons 1 to 6 to a seven-character flag with a 1 at position an_gcons+1, and
          ' an_gcons 7 to a 1 at position 1. an_rating goes into the eight five-character slots
          ' that follow, at the slot just after the flag position. For example, an_gcons 2 gives
          ' "0010000" with the rating in slot 4. Slot 1 is always blank.
          Select Case NTSCInt(dsRow("an_gcons")) - 1

            Case 0
              lRigo = lRigo & "|0100000|     |     |" & Left(NTSCStr(dsRow("an_rating")) & "".PadLeft(5), 5) & "|     |     |     |     |     "

            Case 1
              lRigo = lRigo & "|0010000|     |     |     |" & Left(NTSCStr(dsRow("an_rating")) & "".PadLeft(5), 5) & "|     |     |     |     "

            Case 2
              lRigo = lRigo & "|0001000|     |     |     |     |" & Left(NTSCStr(dsRow("an_rating")) & "".PadLeft(5), 5) & "|     |     |     "

            Case 3
              lRigo = lRigo & "|0000100|     |     |     |     |     |" & Left(NTSCStr(dsRow("an_rating")) & "".PadLeft(5), 5) & "|     |     "

            Case 4
              lRigo = lRigo & "|0000010|     |     |     |     |     |     |" & Left(NTSCStr(dsRow("an_rating")) & "".PadLeft(5), 5) & "|     "

            Case 5
              lRigo = lRigo & "|0000001|     |     |     |     |     |     |     |" & Left(NTSCStr(dsRow("an_rating")) & "".PadLeft(5), 5)

            Case 6
              lRigo = lRigo & "|1000000|     |" & Left(NTSCStr(dsRow("an_rating")) & "".PadLeft(5), 5) & "|     |     |     |     |     |     "

            ' Any an_gcons outside 1 to 7, including 0, gives a blank flag and eight blank slots.
            Case Else
              lRigo = lRigo & "|       |     |     |     |     |     |     |     |     "

          End Select


          ' Billing type: "A" becomes FA, "R" becomes BL, and anything else, including blank,
          ' becomes BV.
          lRigo = lRigo & "|" & NTSCStr(IIf(NTSCStr(dsRow("an_fatt")) = "A", "FA", NTSCStr(IIf(NTSCStr(dsRow("an_fatt")) = "R", "BL", "BV"))))
          ' Any an_blocco other than "N" is written as blocked ("S"). The copies field is eleven
          ' zeros followed by nCopieDoc as it is, so it is twelve characters wide only when
          ' nCopieDoc has one digit.
          lRigo = lRigo & "|" & NTSCStr(IIf(NTSCStr(dsRow("an_blocco")) <> "N", "S", "N")) & "|" & "".PadLeft(11, "0") & nCopieDoc & "|" & "".PadLeft(12, "0") & "|" & "".PadLeft(2) & "|" & "".PadLeft(5) & "|" & "".PadLeft(8, "0") & "," & "".PadLeft(3, "0") & "|"


          lw1.WriteLine(lRigo)

          dsRow = Nothing

        Next

      End If

      ' Also reached when bExpClie is False or the table is empty. In both cases nothing is
      ' written and the result is True.
      Return (True)

    Catch ex As Exception
      ' When GestError is not rethrown, the error is only reported as an event and the function
      ' ends without a Return, so the caller gets False.
      If GestErrorCallThrow() = True Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    Finally

      ' The DataSet is cleared and disposed only when rows were found.
      If nReturn = True Then
        rsAcquisizione.Clear()
        rsAcquisizione.Dispose()
      End If

    End Try

  End Function


  ''' <summary>
  ''' Writes one "tabdest" line per delivery-destination row of the DESTDIV table. Unlike
  ''' ScriviSezioneANACLI, it has no row or value limits and never closes lw1.
  ''' </summary>
  Public Overridable Function ScriviSezioneTABDEST( _
                                                ByRef bExpClie As Boolean, _
                                                ByRef lRk As Integer, _
                                                ByRef lCount As Integer, _
                                                ByRef lMast As Integer, _
                                                ByRef bExpTuttiClienti As Boolean, _
                                                ByRef nAgente As Integer, _
                                                ByRef nVettore As Integer _
                                               ) As Boolean

    Dim nReturn As Boolean = False
    Dim rsAcquisizione As DataSet = Nothing
    Dim lRigo As String = ""

    Try

      If bExpClie = True Then
        ' ----------------------------
        ' '' Scrittura destinazioni ''''''
        ' ----------------------------
        Me.ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & _
                                             oApp.Tr(Me, 128896426945577459, "Rilevazione destinazioni clienti in corso..."), ""))

        lRk = 0
        lCount = 0


        ' Uses the same filters as the customer query (lMast, bExpTuttiClienti, nAgente,
        ' nVettore), so the destinations should correspond to the customers exported in the ANACLI
        ' section.
        oCldTras.CaricaTerminalePocketPCGetDestdiv(strDittaCorrente, _
                                                   lMast, _
                                                   bExpTuttiClienti, _
                                                   nAgente, _
                                                   nVettore, _
                                                   rsAcquisizione)

        ' Every step below depends on at least one row. With an empty table lRk and lCount stay 0
        ' and nothing is written.
        If rsAcquisizione.Tables("DESTDIV").Rows.Count > 0 Then

          nReturn = True

          lRk = rsAcquisizione.Tables("DESTDIV").Rows.Count

          Dim dblCount As Integer = 0
          Dim dsRow As DataRow = Nothing

          For dblCount = 0 To CInt(rsAcquisizione.Tables("DESTDIV").Rows.Count() - 1)

            dsRow = rsAcquisizione.Tables("DESTDIV").Rows(dblCount)

            lCount = lCount + 1
            If lCount Mod 50 = 1 Then
              Me.ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & _
                                                   oApp.Tr(Me, 128896426976047184, "Rilevazione destinazione clienti in corso (|" & lCount & "| di |" & lRk & "|)..."), ""))
            End If

            ' Same four-digit reduction of the account as in the customer section. The destination
            ' code follows as three zero-padded digits, for example 7 becomes "007".
            lRigo = "tabdest|I|00|" & Format(Int(NTSCInt(dsRow("dd_conto")) - Int((NTSCInt(dsRow("dd_conto"))) / 10000) * 10000), "".PadLeft(5, "0"))
            lRigo = lRigo & "|" & Format(NTSCInt(dsRow("dd_coddest")), "".PadLeft(3, "0"))

            lRigo = lRigo & "|" & Left(NTSCStr(dsRow("dd_nomdest")) & "".PadLeft(40), 40)
            lRigo = lRigo & "|" & Left(NTSCStr(dsRow("dd_nomdest2")) & "".PadLeft(40), 40)
            lRigo = lRigo & "|" & Left(NTSCStr(dsRow("dd_inddest")) & "".PadLeft(40), 40)

            ' Postcode, town and province are trimmed and joined with single spaces into one
            ' 40-character field. Anything beyond 40 characters is cut off.
            lRigo = lRigo & "|" & Left(Trim(NTSCStr(dsRow("dd_capdest"))) & " " & Trim(NTSCStr(dsRow("dd_locdest"))) & " " & Trim(NTSCStr(dsRow("dd_prodest"))) & "".PadLeft(40), 40)
            ' Here the agent is read from the row's an_agente column, not from the nAgente
            ' parameter.
            lRigo = lRigo & "|" & Format(dsRow("an_agente"), "".PadLeft(3, "0"))

            ' CR-LF pairs are removed from the note so a multi-line note cannot split the record
            ' across lines, and the result is cut to 15 characters.
            lRigo = lRigo & "|" & Left(NTSCStr(dsRow("dd_note")).Replace(vbCrLf, "") & "".PadLeft(15), 15)
            ' Blank filler fields of fixed widths that keep the line layout aligned.
            lRigo = lRigo & "|" & "".PadLeft(20)
            lRigo = lRigo & "|" & "".PadLeft(73)
            lRigo = lRigo & "|" & "".PadLeft(7)
            lRigo = lRigo & "|" & "".PadLeft(5)
            lRigo = lRigo & "|" & "".PadLeft(5)
            lRigo = lRigo & "|" & "".PadLeft(5)
            lRigo = lRigo & "|" & "".PadLeft(5)
            lRigo = lRigo & "|" & "".PadLeft(5)
            lRigo = lRigo & "|" & "".PadLeft(5)
            lRigo = lRigo & "|" & "".PadLeft(5)
            lRigo = lRigo & "|" & "".PadLeft(5)
            ' Unlike the customer lines, each destination line ends with a trailing separator.
            lRigo = lRigo & "|"

            lw1.WriteLine(lRigo)

            dsRow = Nothing

          Next

        End If

      End If

      ' Also returned when bExpClie is False or no destinations were found.
      Return (True)

    Catch ex As Exception
      If GestErrorCallThrow() = True Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    Finally

      ' Cleanup runs only when rows were read, which is also the only case that sets nReturn.
      If nReturn = True Then
        rsAcquisizione.Clear()
        rsAcquisizione.Dispose()
      End If

    End Try

  End Function

End Class
