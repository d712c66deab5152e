' Drives the panels of an inventory-entry form. PannelloVisibile switches between the top-level
' screens. ProssimaRichiesta steps through the entry panels for one row in a fixed order ("art",
' "fase", "comm", "lotto", "matri", "tco", "qta", "ubic"), and skips any step whose flag in the
' passed DataRow is off or whose value already came from a scanned barcode held on oCleInve.
' Annulla discards pending changes in dsInve and restarts the sequence at the article step.
' MostraColonneEssenziali hides grid columns that no LISTSAR row fills, and the check-box handlers
' copy their states into oCleInve flags.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports SytaVan.CLNServer__APP
Imports System.ComponentModel
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports SytaVan.CLN__BARC
Imports DevExpress.Utils.Menu

Partial Public Class FRMRMINVE
  Inherits FRM__CHIL

#Region " Dichiarazioni "

#End Region

#Region " Designer "

#End Region

#Region " Eventi controlli "

  ''' <summary>
  ''' Opens the list screen, which through PannelloVisibile("list") also shows the function bar and
  ''' the article prompt with focus on edArtico.
  ''' </summary>
  Public Sub cmdIndOpz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdIndOpz.Click
    Try
      PannelloVisibile("list")
    Catch ex As Exception
      Dim strMsgErr As String = GestError(ex, Me)
    End Try
  End Sub
  ''' <summary>
  ''' Registers a new barcode for an article through a chain of input boxes. An empty answer at any
  ''' prompt cancels with a message, and nothing is stored until every check has passed and
  ''' oCleInve.MemorizzaBC is called.
  ''' </summary>
  Public Sub edBarcode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles edBarcode.Click
    Dim strBC As String = ""
    Dim strArt As String = ""
    ' Stays "0" when the article does not manage phases, so NTSCInt(strFase) passes 0 to
    ' MemorizzaBC.
    Dim strFase As String = "0"
    Dim dttDatiBC As New DataTable
    Dim strUnMis As String = ""
    Try
      strBC = oApp.InputBoxNew(oApp.Tr(Me, 128806478243437500, "Inserire il barcode"), "")
      If strBC = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128807153347967889, "Operazione annullata"))
        Exit Sub
      End If
      ' True means the barcode already exists in BARCODE, and strArt receives the article it is
      ' assigned to. That value is only used in the error text, because the next prompt overwrites
      ' strArt.
      If oMenu.ValCodiceDb(strBC, DittaCorrente, "BARCODE", "S", strArt, Nothing) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128806492679531250, "Barcode già assegnato all'articolo '|" + CStrSQL(strArt) + "|'"))
        Exit Sub
      End If
      strArt = oApp.InputBoxNew(oApp.Tr(Me, 128807146454374139, "Inserire il codice articolo"), "")
      If strArt = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128807152855936639, "Operazione annullata"))
        Exit Sub
      End If
      Dim strDescr As String = ""
      ' Besides validating the article, this fills dttDatiBC, whose first row supplies the phase
      ' flag and the unit fields used below.
      If Not oMenu.ValCodiceDb(strArt, DittaCorrente, "ARTICO", "S", strDescr, dttDatiBC) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128806527761250000, "Codice articolo inesistente"))
        Exit Sub
      End If
      Dim dtrDati As DataRow = dttDatiBC.Rows(0)
      If NTSCStr(dtrDati("ar_gesfasi")) = "S" Then
        ' IsNumeric checks only the form of the answer, so the text is converted later by NTSCInt
        ' when it is passed to MemorizzaBC.
        strFase = oApp.InputBoxNew(oApp.Tr(Me, 128807146525467889, "Indicare il numero della fase"), "0")
        If Not IsNumeric(strFase) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128806529419843750, "Numero non valido"))
          Exit Sub
        End If
      End If

      Dim Richiesta As String = oApp.Tr(Me, 128807146376874139, "Specificare l'unità di misura. Possibili scelte: ")
      ' The prompt lists ar_unmis and adds ar_unmis2 and ar_confez2 only when they are non-empty.
      ' For example, with units "PZ" and "CF" and an empty confez2, the prompt ends in "PZ, CF".
      ' The default answer is ar_unmis.
      strUnMis = oApp.InputBoxNew(Richiesta & NTSCStr(dtrDati("ar_unmis")) & NTSCStr(IIf(NTSCStr(dtrDati("ar_unmis2")) = "", "", ", " & NTSCStr(dtrDati("ar_unmis2")))) & NTSCStr(IIf(NTSCStr(dtrDati("ar_confez2")) = "", "", ", " & NTSCStr(dtrDati("ar_confez2")))), NTSCStr(dtrDati("ar_unmis")))
      If strUnMis = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128807152574842889, "Operazione annullata"))
        Exit Sub
      End If
      ' The answer must equal one of the three unit fields. An empty field cannot match here,
      ' because an empty answer was already rejected above.
      If strUnMis <> NTSCStr(dtrDati("ar_unmis")) And strUnMis <> NTSCStr(dtrDati("ar_unmis2")) And strUnMis <> NTSCStr(dtrDati("ar_confez2")) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128807152039217889, "L'unità di misura specificata non è associata all'articolo"))
        Exit Sub
      End If
      dtrDati = Nothing
      ' When MemorizzaBC returns False the handler exits without showing the success message.
      If Not oCleInve.MemorizzaBC(strBC, strArt, strUnMis, NTSCInt(strFase)) Then Exit Sub
      oApp.MsgBoxInfo(oApp.Tr(Me, 128807181592186639, "Barcode salvato correttamente"))
    Catch ex As Exception
      Dim strMsgErr As String = GestError(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Keeps oCleInve.bAggiungi in step with the check box on every change.
  ''' </summary>
  Public Sub ckAggiungi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckAggiungi.CheckedChanged
    Try
      oCleInve.bAggiungi = ckAggiungi.Checked
    Catch ex As Exception
      Dim strMsgErr As String = GestError(ex, Me)
    End Try
  End Sub
  ''' <summary>
  ''' Mirrors the box into oCleInve.bChiediQta. ProssimaRichiesta also reads ckChiediQta.Checked
  ''' directly at the quantity step.
  ''' </summary>
  Public Sub ckChiediQta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckChiediQta.CheckedChanged
    Try
      oCleInve.bChiediQta = ckChiediQta.Checked
    Catch ex As Exception
      Dim strMsgErr As String = GestError(ex, Me)
    End Try
  End Sub
#End Region

#Region " Procedure per implementare il menu "
  ''' <summary>
  ''' Hides and disables every panel first, then enables only the one named. An unknown name leaves
  ''' all of them hidden.
  ''' </summary>
  Public Sub PannelloVisibile(ByVal strNome As String)
    Dim strMsgErr As String = ""
    Try
      pnInizio.Visible = False : pnInizio.Enabled = False
      pnLista.Visible = False : pnLista.Enabled = False
      pnOpz.Visible = False : pnOpz.Enabled = False
      pnApri.Visible = False : pnApri.Enabled = False
      pnNuovo.Visible = False : pnNuovo.Enabled = False
      pnInve.Visible = False : pnInve.Enabled = False
      pnFunz.Visible = False : pnFunz.Enabled = False
      pnStrum.Visible = False : pnStrum.Enabled = False
      pnInformazioni.Visible = False : pnInformazioni.Enabled = False
      pnUbicaz.Visible = False : pnUbicaz.Enabled = False
      pnGrigliaDett.Visible = False : pnGrigliaDett.Enabled = False
      pnImage.Visible = False : pnImage.Enabled = False

      pnArtico.Visible = False : pnArtico.Enabled = False
      pnFase.Visible = False : pnFase.Enabled = False
      pnComm.Visible = False : pnComm.Enabled = False
      pnTagl.Visible = False : pnTagl.Enabled = False
      pnLotto.Visible = False : pnLotto.Enabled = False
      pnMatr.Visible = False : pnMatr.Enabled = False
      pnQta.Visible = False : pnQta.Enabled = False
      pnUbicaz.Visible = False : pnUbicaz.Enabled = False
      Select Case strNome
        Case "apri" : pnApri.Enabled = True : pnApri.Visible = True
        Case "nuov" : pnNuovo.Enabled = True : pnNuovo.Visible = True
        Case "iniz" : pnInizio.Enabled = True : pnInizio.Visible = True
        ' "list" is the only case that shows more than one panel: the list, the function bar and
        ' the article prompt.
        Case "list"
          pnLista.Enabled = True : pnLista.Visible = True
          pnFunz.Enabled = True : pnFunz.Visible = True
          pnArtico.Enabled = True : pnArtico.Visible = True : edArtico.Focus()
        Case "opzi" : pnOpz.Enabled = True : pnOpz.Visible = True
        Case "info" : pnInformazioni.Enabled = True : pnInformazioni.Visible = True
      End Select
    Catch ex As Exception
      strMsgErr = GestError(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' An empty strTipo means "advance from whichever entry panel is visible". The checks run top to
  ''' bottom, so the last visible panel in the list decides. For example, with pnQta visible the
  ''' next step is "ubic", and from pnUbicaz it wraps round to "art".
  ''' </summary>
  Public Sub ProssimaRichiesta(ByVal strTipo As String, ByVal dtrDati As DataRow)
    Dim strMsgErr As String = ""
    Try
      If strTipo = "" Then
        If pnArtico.Visible Then strTipo = "fase"
        If pnFase.Visible Then strTipo = "comm"
        If pnComm.Visible Then strTipo = "lotto"
        If pnLotto.Visible Then strTipo = "matri"
        If pnMatr.Visible Then strTipo = "tco"
        If pnTagl.Visible Then strTipo = "qta"
        If pnQta.Visible Then strTipo = "ubic"
        If pnUbicaz.Visible Then strTipo = "art"
      End If
      pnArtico.Visible = False : pnArtico.Enabled = False
      pnFase.Visible = False : pnFase.Enabled = False
      pnComm.Visible = False : pnComm.Enabled = False
      pnLotto.Visible = False : pnLotto.Enabled = False
      pnMatr.Visible = False : pnMatr.Enabled = False
      pnTagl.Visible = False : pnTagl.Enabled = False
      pnQta.Visible = False : pnQta.Enabled = False
      pnUbicaz.Visible = False : pnUbicaz.Enabled = False

      lbNoColloca.SendToBack()
      lbNoColloca.Visible = False

      ' Each step either shows its panel at the article panel's position and size, or calls this
      ' method again with the next key. A single call can therefore skip several steps in a row.
      Select Case strTipo
        Case "art"
          pnArtico.Enabled = True : pnArtico.Visible = True
          pnArtico.BringToFront()
          edArtico.Focus()
        Case "fase"
          ' A phase taken from the scanned barcode (above 0) is written into lsa_fase, and the
          ' phase panel is skipped even when gesfase is "S".
          If oCleInve.nFaseArticoloDaBarcode > 0 Then
            dtrDati("lsa_fase") = oCleInve.nFaseArticoloDaBarcode
            ProssimaRichiesta("comm", dtrDati)
          ElseIf NTSCStr(dtrDati("gesfase")) = "S" Then
            pnFase.Location = New System.Drawing.Point(pnArtico.Location.X, pnArtico.Location.Y)
            pnFase.Size = pnArtico.Size
            pnFase.BringToFront()
            pnFase.Enabled = True : pnFase.Visible = True
          Else
            ProssimaRichiesta("comm", dtrDati)
          End If
        Case "comm"
          If NTSCStr(dtrDati("gescomm")) = "S" Then
            pnComm.Location = New System.Drawing.Point(pnArtico.Location.X, pnArtico.Location.Y)
            pnComm.Size = pnArtico.Size
            cmdComm.Enabled = True : edComm.Enabled = True
            pnComm.Enabled = True : pnComm.Visible = True
            pnComm.BringToFront()
            edComm.Focus()
          Else
            ProssimaRichiesta("lotto", dtrDati)
          End If
        Case "lotto"
          ' A lot read from the EAN-128 barcode takes precedence over the lot flag. Exit Sub stops
          ' this case once the recursive call has moved on.
          If oCleInve.strEAN128Lotto.Trim <> "" Then
            dtrDati("xx_lottox") = oCleInve.strEAN128Lotto
            ProssimaRichiesta("matri", dtrDati)
            Exit Sub
          End If
          ' The lot panel appears only when the article manages lots and lsa_lotto is still 0. A
          ' row that already carries a lot number goes straight to "matri".
          If NTSCStr(dtrDati("geslotto")) = "S" AndAlso NTSCInt(dtrDati("lsa_lotto")) = 0 Then
            pnLotto.Location = New System.Drawing.Point(pnArtico.Location.X, pnArtico.Location.Y)
            pnLotto.Size = pnArtico.Size
            pnLotto.Enabled = True : pnLotto.Visible = True
            pnLotto.BringToFront()
            edLotto.Focus()
          Else
            ProssimaRichiesta("matri", dtrDati)
          End If
        Case "matri"
          ' A serial number read from the EAN-128 barcode fills lsa_matric and skips the serial
          ' panel, just as the lot does above.
          If oCleInve.strEAN128Matric.Trim <> "" Then
            dtrDati("lsa_matric") = oCleInve.strEAN128Matric
            ProssimaRichiesta("tco", dtrDati)
            Exit Sub
          End If
          If NTSCStr(dtrDati("gesmatri")) = "S" Then
            pnMatr.Location = New System.Drawing.Point(pnArtico.Location.X, pnArtico.Location.Y)
            pnMatr.Size = pnArtico.Size
            pnMatr.Enabled = True : pnMatr.Visible = True
            pnMatr.BringToFront()
            edMatr.Focus()
          Else
            ProssimaRichiesta("tco", dtrDati)
          End If
        Case "tco"
          ' gestco is read as an integer, unlike the "S"/"N" flags of the other steps, and any
          ' non-zero value shows the panel.
          If NTSCInt(dtrDati("gestco")) <> 0 Then
            pnTagl.Location = New System.Drawing.Point(pnArtico.Location.X, pnArtico.Location.Y)
            pnTagl.Size = pnArtico.Size
            pnTagl.Enabled = True : pnTagl.Visible = True
            pnTagl.BringToFront()
          Else
            ProssimaRichiesta("qta", dtrDati)
          End If

        Case "qta"
          ' Quantity priority is barcode quantity above 0 first, then an existing non-zero
          ' lsa_esist, otherwise the prompt. For example, dQuantDaBarcode = 3 writes 3 into
          ' lsa_esist and moves on to "ubic".
          If oCleInve.dQuantDaBarcode > 0 Then
            dtrDati("lsa_esist") = oCleInve.dQuantDaBarcode
            ProssimaRichiesta("ubic", dtrDati)
          ElseIf NTSCDec(dtrDati("lsa_esist")) = 0 Then
            If ckChiediQta.Checked Then
              pnQta.Location = New System.Drawing.Point(pnArtico.Location.X, pnArtico.Location.Y)
              pnQta.Size = pnArtico.Size
              pnQta.Enabled = True : pnQta.Visible = True
              pnQta.BringToFront()
              edQta.Focus()
            Else
              ' With ckChiediQta off, the quantity defaults to "1" and the Enter handler of edQta
              ' is invoked directly, so the row continues without user input.
              pnQta.Location = New System.Drawing.Point(pnArtico.Location.X, pnArtico.Location.Y)
              pnQta.Size = pnArtico.Size
              pnQta.Enabled = True : pnQta.Visible = True
              edQta.Text = "1"
              edQta_KeyDown(Me, New KeyEventArgs(Keys.Enter))
            End If
          Else
            ProssimaRichiesta("ubic", dtrDati)
          End If
        Case "ubic"
          ' The location is asked for only when neither gesubic nor gesubicart is "N". Otherwise
          ' an empty location is filled with twelve dashes, the same value MostraColonneEssenziali
          ' treats as no location, and the Enter handler is fired to carry on.
          If NTSCStr(dtrDati("gesubic")) <> "N" And NTSCStr(dtrDati("gesubicart")) <> "N" Then
            pnUbicaz.Location = New System.Drawing.Point(pnArtico.Location.X, pnArtico.Location.Y)
            pnUbicaz.Size = pnArtico.Size
            cmdUbicaz.Enabled = True
            pnUbicaz.Enabled = True : pnUbicaz.Visible = True
            pnUbicaz.BringToFront()
            edUbic.Focus()
          Else
            pnUbicaz.Enabled = True : pnUbicaz.Visible = True
            If edUbic.Text.Trim = "" Then edUbic.Text = "".PadLeft(12, "-"c)
            edUbic_KeyDown(Me, New KeyEventArgs(Keys.Enter))
          End If
      End Select
    Catch ex As Exception
      strMsgErr = GestError(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Discards every uncommitted change in dsInve, then returns to the article prompt using the
  ''' first row of dttDati. If that table has no rows, the resulting exception goes to GestError.
  ''' </summary>
  Public Sub Annulla()
    Dim strMsgErr As String = ""
    Try
      dsInve.RejectChanges()

      ProssimaRichiesta("art", dttDati.Rows(0))
      MostraColonneEssenziali()
    Catch ex As Exception
      strMsgErr = GestError(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Returns early when the grid has no data source, no rows, or dsInve is Nothing. Otherwise it
  ''' hides the optional columns and shows each one again only if at least one LISTSAR row holds a
  ''' meaningful value.
  ''' </summary>
  Public Sub MostraColonneEssenziali()
    Dim strMsgErr As String = ""
    Try
      If grInve.DataSource Is Nothing Then Exit Sub
      If grvInve.RowCount = 0 Then Exit Sub
      If dsInve Is Nothing Then Exit Sub
      xx_lottox.Visible = False : lsa_commeca.Visible = False : lsa_matric.Visible = False
      lsa_fase.Visible = False : lsa_ubicaz.Visible = False : lsa_note.Visible = False
      lsa_tctaglia.Visible = False : lsa_barcode.Visible = False
      Dim dttList As DataTable = dsInve.Tables("LISTSAR")
      ' The filters treat empty text and a single space as blank, and for lsa_ubicaz also the
      ' twelve-dash placeholder. The numeric columns lsa_fase and lsa_commeca count as filled when
      ' non-zero.
      Dim dtrw() As DataRow = dttList.Select("xx_lottox <> ''")
      If dtrw.Length <> 0 Then xx_lottox.Visible = True
      dtrw = dttList.Select("lsa_matric <> ' ' AND lsa_matric <> ''")
      If dtrw.Length <> 0 Then lsa_matric.Visible = True
      dtrw = dttList.Select("lsa_fase <> 0")
      If dtrw.Length <> 0 Then lsa_fase.Visible = True
      dtrw = dttList.Select("lsa_commeca <> 0")
      If dtrw.Length <> 0 Then lsa_commeca.Visible = True
      dtrw = dttList.Select("lsa_note <> '' AND lsa_note <> ' '")
      If dtrw.Length <> 0 Then lsa_note.Visible = True
      dtrw = dttList.Select("lsa_ubicaz <> '' AND lsa_ubicaz <> ' ' AND lsa_ubicaz <> '------------'")
      If dtrw.Length <> 0 Then lsa_ubicaz.Visible = True
      dtrw = dttList.Select("lsa_tctaglia <> '' AND lsa_tctaglia <> ' '")
      If dtrw.Length <> 0 Then lsa_tctaglia.Visible = True
      dtrw = dttList.Select("lsa_barcode <> '' AND lsa_barcode <> ' '")
      If dtrw.Length <> 0 Then lsa_barcode.Visible = True
      dttList = Nothing
    Catch ex As Exception
      strMsgErr = GestError(ex, Me)
    End Try
  End Sub


  ''' <summary>
  ''' A missing wav file is skipped and playback errors are ignored, so that a sound problem never
  ''' interrupts scanning.
  ''' </summary>
  Public Sub SuonoErrore()
    Try
      ' My.Computer.Audio.Play returns without waiting for the sound to finish, so scanning
      ' continues during playback.
      If System.IO.File.Exists(oApp.ChildImageDir & "\errore.wav") Then My.Computer.Audio.Play(oApp.ChildImageDir & "\errore.wav")
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Plays ok.wav from the same folder under the same rules as SuonoErrore, ignoring a missing file
  ''' or any playback error.
  ''' </summary>
  Public Sub SuonoOk()
    Try
      If System.IO.File.Exists(oApp.ChildImageDir & "\ok.wav") Then My.Computer.Audio.Play(oApp.ChildImageDir & "\ok.wav")
    Catch ex As Exception
    End Try
  End Sub

#End Region

End Class
