' Manages the body-field filter grid of the form and the zoom lookup for header grid cells.
' CreaDatatableCorpo builds the FILTRI1 table in dsCorpo and seeds it with the field names last
' used. CheckCorpo validates each row against the field types in dttCorpocampi.
' ComponiWhereCorpoEstesi turns the valid ranges into either a Crystal selection fragment or a
' '§'-separated list of conditions. All three share dsCorpo.Tables("FILTRI1") and dttCorpocampi,
' so the table must be created before the other two run.
Imports SytaVan.CLN__STD

Partial Public Class FRMMGSCHC
  Inherits FRM__CHIL

#Region " Dichiarazioni "

  ' non cancellare !!!!!!!!!!!!!!!!!!!!!!!!

#End Region

#Region " Routine varie "

  ''' <summary>
  ''' Opens the zoom for a header grid cell. The zoom name comes from TrovaNomeZoomHlvl for
  ''' strCampo, and the current editing value of grvTestata seeds NTSZOOM.strIn. A result is written
  ''' back into the focused cell only when it differs from that value. Errors are passed to
  ''' GestError.
  ''' </summary>
  Public Overridable Sub ApriZoomTabellaTestata(ByRef strIn As String, ByVal strCampo As String)
    ' The control found here is only tested for Nothing; the value read and written is always
    ' grvTestata's.
    Dim NTSGridView As Control = NTSFindControlForZoom()
    Dim oZPatb As CLE__PATB
    Dim strZoom As String
    Dim strRisposta As String

    If NTSGridView Is Nothing Then
    Else
      oZPatb = New CLE__PATB()

      strZoom = ""
      Try
        strZoom = CType(oMenu.oCleComm, CLELBMENU).TrovaNomeZoomHlvl(strCampo)
        ' An empty name means no zoom is configured for the field, so the user is told and no zoom
        ' opens.
        If strZoom = "" Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128586809070468750, "Zoom per campo |'" & strCampo & "'| non trovato (TrovaNomeZoomHlvl)"))
          Exit Sub
        End If
        ' The ZOOMHLVL zoom is driven by strTipo "TESTMAG" and by the field name passed in
        ' strDescr. Any other zoom name gets its parameters from SetFastZoom with the current cell
        ' value.
        If strZoom = "ZOOMHLVL" Then
          oZPatb.strTipo = "TESTMAG"
          oZPatb.strDescr = strCampo
          NTSZOOM.strIn = NTSCStr(grvTestata.EditingValue)
          NTSZOOM.ZoomStrIn("ZOOMHLVL", DittaCorrente, oZPatb)
          ' Writing back only on change leaves the cell untouched when the zoom returns the same
          ' value.
          If NTSZOOM.strIn <> NTSCStr(grvTestata.EditingValue) Then grvTestata.SetFocusedValue(NTSZOOM.strIn)
        Else
          SetFastZoom(NTSCStr(grvTestata.EditingValue), oZPatb)
          NTSZOOM.strIn = NTSCStr(grvTestata.EditingValue)
          NTSZOOM.ZoomStrIn(strZoom, DittaCorrente, oZPatb)
          If NTSZOOM.strIn <> NTSCStr(grvTestata.EditingValue) Then grvTestata.SetFocusedValue(NTSZOOM.strIn)
        End If
      Catch ex As Exception
        strRisposta = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Each click toggles the enabled state of xx_nome, then focus goes back to the header grid.
  ''' </summary>
  Public Overridable Sub cmdTestLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestLock.Click
    Dim strRisposta As String
    Try
      xx_nome.Enabled = Not xx_nome.Enabled
      grvTestata.Focus()
    Catch ex As Exception
      strRisposta = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Returns True only when every filter row passes. The first failing row shows a message and
  ''' returns False. Rows whose field is '.' are unused, and both of their bounds are cleared. For
  ''' any other row, a bound on one side requires the other. cb_tipocampo types 3 to 7 need numeric
  ''' bounds, type 8 needs dates, and other types accept any text. An exception is logged, and the
  ''' function ends without a Return, which yields False.
  ''' </summary>
  Public Overridable Function CheckCorpo() As Boolean
    Dim drCorpocampi() As DataRow = Nothing
    Dim strRisposta As String
    Dim intCounter As Integer
    Try

      For intCounter = 0 To dsCorpo.Tables("FILTRI1").Rows.Count - 1
        If NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome")) = "." Then
          dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovalda") = ""
          dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovala") = ""

        Else
          If NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovalda")) <> "" Then
            ' The field's metadata row is looked up by name in dttCorpocampi, and its cb_tipocampo
            ' decides the check. Example: a type 3 field with DA '10' and A '' fails the next
            ' test. With DA 'abc' and A '5', it fails the IsNumeric check instead.
            drCorpocampi = dttCorpocampi.Select("cb_nomcampo = " & CStrSQL(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome")))
            If NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovala")) = "" Then
              oApp.MsgBoxErr(oApp.Tr(Me, 128655069955000000, "Se impostato un valore nel filtro DA '|" & NTSCStr(drCorpocampi(0).Item("xx_corponome")) & "|' deve essere impostato un valore anche nel filtro A"))
              Return False
            End If
            Select Case NTSCInt(drCorpocampi(0).Item("cb_tipocampo").ToString)
              Case 3, 4, 5, 6, 7
                'valori da inserire in numero
                If Not IsNumeric(NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovalda"))) Then
                  oApp.MsgBoxErr(oApp.Tr(Me, 128655070012187500, "Nel filtro DA '|" & NTSCStr(drCorpocampi(0).Item("xx_corponome")) & "|' sono ammessi solo numeri"))
                  Return False
                End If
              Case 8 'valori ammessi in dates
                If Not IsDate(NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovalda"))) Then
                  oApp.MsgBoxErr(oApp.Tr(Me, 128655070041406250, "Nel filtro DA '|" & NTSCStr(drCorpocampi(0).Item("xx_corponome")) & "|' sono ammesse solo date"))
                  Return False
                End If
            End Select
          End If

          ' The A bound repeats the checks made on DA, so a row with only A filled is rejected as
          ' well.
          If NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovala")) <> "" Then
            drCorpocampi = dttCorpocampi.Select("cb_nomcampo = " & CStrSQL(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome")))
            If NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovalda")) = "" Then
              oApp.MsgBoxErr(oApp.Tr(Me, 128655070065000000, "Se impostato un valore nel filtro A '|" & NTSCStr(drCorpocampi(0).Item("xx_corponome")) & "|' deve essere impostato un valore anche nel filtro DA"))
              Return False
            End If
            Select Case NTSCInt(drCorpocampi(0).Item("cb_tipocampo").ToString)
              Case 3, 4, 5, 6, 7
                'valori da inserire in numero
                If Not IsNumeric(NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovala"))) Then
                  oApp.MsgBoxErr(oApp.Tr(Me, 128655070097968750, "Nel filtro A '|" & NTSCStr(drCorpocampi(0).Item("xx_corponome")) & "|' sono ammessi solo numeri"))
                  Return False
                End If
              Case 8 'valori ammessi in dates
                If Not IsDate(NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovala"))) Then
                  oApp.MsgBoxErr(oApp.Tr(Me, 128655070121093750, "Nel filtro A '|" & NTSCStr(drCorpocampi(0).Item("xx_corponome")) & "|' sono ammesse solo date"))
                  Return False
                End If
            End Select
          End If
        End If
      Next
      ' Commits the cleared '.' rows so the table holds no pending edits.
      dsCorpo.Tables("FILTRI1").AcceptChanges()
      Return True
    Catch ex As Exception
      strRisposta = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Function

  ''' <summary>
  ''' Creates FILTRI1 with three string columns: the field name and the DA and A bounds. It adds
  ''' fifteen rows named after the '.' entry of dttCorpocampi, meaning no field chosen, then
  ''' restores the saved field names. If dttCorpocampi has no '.' row, or FILTRI1 already exists,
  ''' the exception is logged and False is returned. It can therefore succeed only once per dsCorpo.
  ''' </summary>
  Public Overridable Function CreaDatatableCorpo() As Boolean
    Dim drCorpocampi() As DataRow = Nothing
    Dim strRisposta As String
    Dim intCounter As Integer
    Dim strLastValues As String = "", arrLastValues() As String

    Try

      '1) personalizzo schema
      dsCorpo.Tables.Add("FILTRI1")
      dsCorpo.Tables("FILTRI1").Columns.Add("xx_corponome", GetType(String))
      dsCorpo.Tables("FILTRI1").Columns.Add("xx_corpovalda", GetType(String))
      dsCorpo.Tables("FILTRI1").Columns.Add("xx_corpovala", GetType(String))

      '2) imposto datatable campi del filtro
      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      ' Each of the fifteen rows copies the name of the '.' row with empty bounds. This block sets
      ' how many filters the grid offers.
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      drCorpocampi = dttCorpocampi.Select("cb_nomcampo = '.'")
      dsCorpo.Tables("FILTRI1").Rows.Add(New Object() {drCorpocampi(0).Item("cb_nomcampo").ToString, "", ""})

      dsCorpo.AcceptChanges()

      '3) popolo i valori dagli ultimi utilizzati
      strLastValues = CLN__STD.NTSCStr(oMenu.GetSettingBus("BNMGSCHC", "RECENT", ".", "FiltriCorpo", "", " ", ""))
      If strLastValues.Trim.Length > 0 Then
        arrLastValues = (strLastValues).Split(";"c)
        For intCounter = 0 To arrLastValues.Length - 1
          ' Blank entries leave their row at '.', so positions are kept: 'A;;B' sets rows 0 and 2
          ' and leaves row 1 unused. The test comes after the assignment and stops once index 11
          ' is filled. At most twelve names are therefore restored, although fifteen rows exist.
          If arrLastValues(intCounter).Trim <> "" Then dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome") = arrLastValues(intCounter)
          If intCounter > 10 Then Exit For
        Next
      End If

      ' Committing again marks the restored names as unchanged, so they form the starting state
      ' rather than pending edits.
      dsCorpo.AcceptChanges()


      Return True
    Catch ex As Exception
      strRisposta = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  ''' <summary>
  ''' Builds the filter from rows that name a field other than '.' and have both bounds filled. Rows
  ''' with a single bound are simply skipped here, because rejecting them is CheckCorpo's job. Each
  ''' row yields a &gt;= condition on DA and a &lt;= condition on A, formatted by the field's
  ''' cb_tipocampo. The result is an empty string when no row qualifies.
  ''' </summary>
  Public Overridable Function ComponiWhereCorpoEstesi(ByVal bCrystal As Boolean) As String
    Dim drCorpocampi() As DataRow = Nothing
    Dim strRisposta As String, strFiltro As String = ""
    Dim intCounter As Integer
    Dim decData As Date

    Try

      ' Crystal conditions put the field in braces and start with ' AND ', so a non-empty result
      ' always begins with ' AND ' and can be appended to an existing formula. Example: numeric
      ' field F with bounds d and a gives ' AND {F} >= d AND {F} <= a', with d and a formatted by
      ' CDblSQL.
      If bCrystal = True Then
        For intCounter = 0 To dsCorpo.Tables("FILTRI1").Rows.Count - 1

          If NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome")).Trim <> "." And
            NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovalda")).Trim <> "" And
            NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovala")).Trim <> "" Then

            drCorpocampi = dttCorpocampi.Select("cb_nomcampo = " & CStrSQL(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome")))

            Select Case NTSCInt(drCorpocampi(0).Item("cb_tipocampo").ToString)
              Case 3, 4, 5, 6, 7
                'valori da inserire in numero
                strFiltro = strFiltro & " AND {" & dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome").ToString & "} >= " & CDblSQL(NTSCDec(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovalda")))
                strFiltro = strFiltro & " AND {" & dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome").ToString & "} <= " & CDblSQL(NTSCDec(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovala")))
              Case 8 'date
                ' Dates pass through NTSCDate and ToShortDateString before ConvDataRpt, so the
                ' text ConvDataRpt receives follows the current short date format.
                decData = NTSCDate(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovalda"))
                strFiltro = strFiltro & " AND {" & dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome").ToString & "} >= " & ConvDataRpt(decData.ToShortDateString)
                decData = NTSCDate(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovala"))
                strFiltro = strFiltro & " AND {" & dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome").ToString & "} <= " & ConvDataRpt(decData.ToShortDateString)
              Case Else
                'valori ammessi in caratteri
                strFiltro = strFiltro & " AND {" & dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome").ToString & "} >= " & CampoTesto(NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovalda")), False)
                strFiltro = strFiltro & " AND {" & dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome").ToString & "} <= " & CampoTesto(NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovala")), False)
            End Select
          End If
        Next
      Else
        ' Without Crystal, each condition is a plain field >= value or field <= value, with dates
        ' going through CDataSQL. Every condition ends in '§'.
        For intCounter = 0 To dsCorpo.Tables("FILTRI1").Rows.Count - 1

          If NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome")).Trim <> "." And
            NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovalda")).Trim <> "" And
            NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovala")).Trim <> "" Then

            drCorpocampi = dttCorpocampi.Select("cb_nomcampo = " & CStrSQL(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome")))

            Select Case NTSCInt(drCorpocampi(0).Item("cb_tipocampo").ToString)
              Case 3, 4, 5, 6, 7
                'valori da inserire in numero
                strFiltro = strFiltro & dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome").ToString & " >= " & CDblSQL(NTSCDec(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovalda"))) & "§"
                strFiltro = strFiltro & dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome").ToString & " <= " & CDblSQL(NTSCDec(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovala"))) & "§"
              Case 8 'valori ammessi in dates
                strFiltro = strFiltro & dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome").ToString & " >= " & CDataSQL(NTSCDate(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovalda"))) & "§"
                strFiltro = strFiltro & dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome").ToString & " <= " & CDataSQL(NTSCDate(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovala"))) & "§"
              Case Else
                'valori ammessi in caratteri
                strFiltro = strFiltro & dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome").ToString & " >= " & CampoTesto(NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovalda")), False) & "§"
                strFiltro = strFiltro & dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corponome").ToString & " <= " & CampoTesto(NTSCStr(dsCorpo.Tables("FILTRI1").Rows(intCounter).Item("xx_corpovala")), False) & "§"
            End Select
          End If
        Next
        ' Dropping the last character removes the trailing '§'. So field F from d to a gives 'F >=
        ' d§F <= a', which a caller can split on '§'.
        If strFiltro.Length > 0 Then strFiltro = strFiltro.Substring(0, strFiltro.Length - 1)
      End If
      Return strFiltro
    Catch ex As Exception
      strRisposta = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      ' On error, the result is the same empty text returned when no row qualifies.
      Return ""
    End Try

  End Function

#End Region

End Class
