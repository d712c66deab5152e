' A form that edits one document record and can also copy a file into a folder. Four destination
' code fields look up their descriptions in ORGANIG when they are validated, and edSerie is passed
' through TestSerieMaxLen. OK checks the document name, normalises the series and number, then
' hands every field to oCleAvut.GetOk, and the form closes only when GetOk succeeds. Procedi
' checks the source file and the target folder, then copies the file under its own name and offers
' retries. Zoom opens a file dialog for four path fields and falls back to the standard zoom for
' any other control.
Imports System.IO
Imports System.Environment
Imports System.Globalization.CultureInfo
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CNST

Partial Public Class FRMPMINDT
  Inherits SytaVan.FRM__CHIL

  Public bAnnullato As Boolean = True

  'Richiesto da Progetti Windows Form .NET

  Public WithEvents edDatregini As SytaVan.NTSTextBoxData
  Public WithEvents edDatregfin As SytaVan.NTSTextBoxData
  Public WithEvents edComme As SytaVan.NTSTextBoxNum

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()
  End Sub

  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' components is disposed only on an explicit dispose, but the base class is disposed in both
    ' cases.
    If disposing AndAlso Not components Is Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  ''' <summary>
  ''' A zero code clears the description without a query. Otherwise ValCodiceDb looks the code up in
  ''' ORGANIG for DittaCorrente and fills dt. The label then shows og_descont and og_descont2 from
  ''' the first row, joined by a space. The other three handlers below repeat this for their own
  ''' field and label.
  ''' </summary>
  Public Overridable Sub edDesCC1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDesCC1.Validated
    Dim dt As New DataTable
    Dim Cod As String = ""
    Try
      If NTSCInt(edDesCC1.Text) = 0 Then
        Me.lbXxDesCC1.Text = ""
        Exit Sub
      End If
      ' A failed lookup clears the label as well, so a description left from an earlier code never
      ' stays next to an invalid one.
      If Not oMenu.ValCodiceDb(edDesCC1.Text, DittaCorrente, "ORGANIG", "N", Cod, dt) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129612462144560969, "Codice destinazione inesistente"))
        Me.lbXxDesCC1.Text = ""
        Exit Sub
      End If
      ' This reads row 0 without checking the row count, so it relies on a successful ValCodiceDb
      ' having filled dt.
      Me.lbXxDesCC1.Text = NTSCStr(dt.Rows(0).Item("og_descont")) & " " & NTSCStr(dt.Rows(0).Item("og_descont2"))
    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Sub

  ''' <summary>
  ''' Same lookup as edDesCC1_Validated, for edDesCC2 and lbXxDesCC2.
  ''' </summary>
  Public Overridable Sub edDesCC2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDesCC2.Validated
    Dim dt As New DataTable
    Dim Cod As String = ""
    Try
      If NTSCInt(edDesCC2.Text) = 0 Then
        Me.lbXxDesCC2.Text = ""
        Exit Sub
      End If
      If Not oMenu.ValCodiceDb(edDesCC2.Text, DittaCorrente, "ORGANIG", "N", Cod, dt) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129612462105782201, "Codice destinazione inesistente"))
        Me.lbXxDesCC2.Text = ""
        Exit Sub
      End If
      Me.lbXxDesCC2.Text = NTSCStr(dt.Rows(0).Item("og_descont")) & " " & NTSCStr(dt.Rows(0).Item("og_descont2"))
    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Sub

  ''' <summary>
  ''' Same lookup as edDesCC1_Validated, for edDesCC3 and lbXxDesCC3.
  ''' </summary>
  Public Overridable Sub edDesCC3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDesCC3.Validated
    Dim dt As New DataTable
    Dim Cod As String = ""
    Try
      If NTSCInt(edDesCC3.Text) = 0 Then
        Me.lbXxDesCC3.Text = ""
        Exit Sub
      End If
      If Not oMenu.ValCodiceDb(edDesCC3.Text, DittaCorrente, "ORGANIG", "N", Cod, dt) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129612472796388567, "Codice destinazione inesistente"))
        Me.lbXxDesCC3.Text = ""
        Exit Sub
      End If
      Me.lbXxDesCC3.Text = NTSCStr(dt.Rows(0).Item("og_descont")) & " " & NTSCStr(dt.Rows(0).Item("og_descont2"))
    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Sub

  ''' <summary>
  ''' Same lookup as edDesCC1_Validated, for edDesCC4 and lbXxDesCC4.
  ''' </summary>
  Public Overridable Sub edDesCC4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDesCC4.Validated
    Dim dt As New DataTable
    Dim Cod As String = ""
    Try
      If NTSCInt(edDesCC4.Text) = 0 Then
        Me.lbXxDesCC4.Text = ""
        Exit Sub
      End If
      If Not oMenu.ValCodiceDb(edDesCC4.Text, DittaCorrente, "ORGANIG", "N", Cod, dt) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129612463083069701, "Codice destinazione inesistente"))
        Me.lbXxDesCC4.Text = ""
        Exit Sub
      End If
      Me.lbXxDesCC4.Text = NTSCStr(dt.Rows(0).Item("og_descont")) & " " & NTSCStr(dt.Rows(0).Item("og_descont2"))
    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Sub

  Public Overridable Sub edSerie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSerie.Validated
    Dim sVal As String = ""

    Try
      ' The field is written back only when TestSerieMaxLen returns something different from the
      ' current text.
      sVal = TestSerieMaxLen(edSerie.Text)
      If sVal <> edSerie.Text Then
        edSerie.Text = sVal
      End If
    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
    ' Closes without calling GetOk, so nothing entered is passed on.
    Me.Close()
  End Sub

  Public Overridable Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
    Try
      ' ValidaLastControl runs before any field is read, so its effect on the last edited control
      ' is applied first.
      ValidaLastControl()

      If Trim(edNomedoc.Text) = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129612462254642633, "Nome Documento obbligatorio."))
        edNomedoc.Focus()
        Exit Sub
      End If
      ' A blank or all-space series is sent as a single space. For example, "" or "   " both
      ' become " ".
      If Trim(edSerie.Text) = "" Then
        edSerie.Text = " "
      End If

      ' The document number is replaced by the result of AggNuma before GetOk is called, so the
      ' form shows the value that is actually passed.
      edDocumento.Text = NTSCStr(oCleAvut.AggNuma(edDocumento.Text))

      ' If GetOk returns False the form stays open for correction, and only a True result reaches
      ' Close.
      If Not oCleAvut.GetOk(edDocumento.Text, edCommessa.Text, edTask.Text, edSottocartella.Text, _
      edNomemod.Text, edNomedoc.Text, edDestin1.Text, edDestin2.Text, edDestin3.Text, _
      edDesCC1.Text, edDesCC2.Text, edDesCC3.Text, edDesCC4.Text, _
      cbTipotrasm1.SelectedValue, cbTipotrasm2.SelectedValue, cbTipotrasm3.SelectedValue, _
      cbTipotrasm4.SelectedValue, cbTipotrasm5.SelectedValue, cbTipotrasm6.SelectedValue, _
      cbTipotrasm7.SelectedValue, _
      ckEseguito.Checked, edDataelab.Text, edOperat.Text, _
      edOggetto.Text, edRifCliente.Text, _
      edSerie.Text, edNumero.Text, edAnno.Text, edAllegati.Text, cbInvio.SelectedValue) Then Exit Sub

      Close()
    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Sub

  Public Overridable Sub cmdProcedi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProcedi.Click
    Dim sDesFile As String = ""
    Dim sSorFile As String = ""
    Dim sPath As String = ""
    Try
      ' The four checks run in order: document given, file exists, destination given, folder
      ' exists. The first one that fails shows its message, focuses that field and stops.
      If Trim(edDoc.Text) = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129612620683170715, "Documento obbligatorio."))
        edDoc.Focus()
        Exit Sub
      End If

      If Not System.IO.File.Exists(edDoc.Text) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129612620663571340, "Documento: " & edDoc.Text & " inesistente."))
        edDoc.Focus()
        Exit Sub
      End If

      If Trim(edDes.Text) = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129612644113197237, "Destinazione obbligatoria."))
        edDes.Focus()
        Exit Sub
      End If

      If Not System.IO.Directory.Exists(edDes.Text) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129612637093991892, "Percorso: " & edDes.Text & " inesistente."))
        edDes.Focus()
        Exit Sub
      End If

      If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129612637862629279, "Il Documento e la Destinazione indicati sono validi." & Chr(13) & Chr(10) & _
          "Si conferma di volere procedere all'uploading ?")) = DialogResult.No Then
        Exit Sub
      End If

      ' Only the file-name part (the third argument) is used, and the source directory in sSorFile
      ' is ignored.
      SeparatePathAndFileName(edDoc.Text, sSorFile, sDesFile)

      sPath = edDes.Text
      ' AddDirSep works on sPath by reference before the file name is appended. For example,
      ' folder "C:\Out" and document "D:\a\b.docx" give sDesFile "b.docx" appended to the folder
      ' path.
      AddDirSep(sPath)
      sPath = sPath & sDesFile

      ' The copy is retried for as long as the user answers Yes. A No shows the failure message
      ' and leaves the method, and a success leaves the loop through Exit Do.
      Do
        Try
          FileCopy(edDoc.Text, sPath)
          Exit Do
        Catch
          If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129612644235376437, "Errore durante la copia del file: " & edDoc.Text & " nella directory: " & edDes.Text & " ." & Chr(13) & Chr(10) & "Riprovare?")) = DialogResult.Yes Then
            'Do nothing
          Else
            oApp.MsgBoxErr(oApp.Tr(Me, 129612640023953397, "L'operazione di uploading non è andata a buon fine."))
            Exit Sub
          End If
        End Try
      Loop

      ' Reached only after FileCopy has returned without an exception.
      oApp.MsgBoxErr(oApp.Tr(Me, 129612640006253077, "L'operazione di uploading è stata completata con successo."))

    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Sub

  Public Overridable Sub Zoom()
    'Mostra lo zoom del primo controllo che trova che postato da codice
    Dim ctlActive As Control
    Dim oZoom As New CLE__PATB
    Dim openFileDialog1 As New NTSOpenFileDialog

    Try
      'Controllo che ha il focus 
      ctlActive = NTSFindControlFocused(Me)
      ' With no focused control there is nothing to zoom on or to give focus back to, so the
      ' method returns.
      If ctlActive Is Nothing Then
        Exit Sub
      End If

      ' The model field opens in oApp.OfficeDir and lists only .dot and .dotx files. The other
      ' three file fields use an all-files filter starting at "C:".
      If edNomemod.Focused Then
        openFileDialog1.CheckFileExists = True
        openFileDialog1.ShowHelp = False
        openFileDialog1.DefaultExt = "DOC"
        openFileDialog1.Title = "Documenti di Word per Business"
        openFileDialog1.Filter = "Modelli Word (*.dot)|*.dot|Modelli di Word (*.dotx)|*.dotx"
        openFileDialog1.InitialDirectory = oApp.OfficeDir
        openFileDialog1.FileName = ""
        openFileDialog1.oMenu = oMenu
        openFileDialog1.ShowDialog()

        ' An empty file name, as after a cancelled dialog, clears the field instead of keeping its
        ' old value. The same applies to the other three fields.
        If openFileDialog1.FileName <> "" Then
          edNomemod.Text = openFileDialog1.FileName
        Else
          edNomemod.Text = ""
        End If

      ElseIf edNomedoc.Focused Then
        openFileDialog1.CheckFileExists = True
        openFileDialog1.ShowHelp = False
        openFileDialog1.DefaultExt = "DOC"
        openFileDialog1.Title = "Documenti per Business"
        openFileDialog1.Filter = "Documenti (*.*)|*.*"
        openFileDialog1.InitialDirectory = "C:"
        openFileDialog1.FileName = ""
        openFileDialog1.oMenu = oMenu
        openFileDialog1.ShowDialog()

        If openFileDialog1.FileName <> "" Then
          edNomedoc.Text = openFileDialog1.FileName
        Else
          edNomedoc.Text = ""
        End If
      ElseIf edDoc.Focused Then
        openFileDialog1.CheckFileExists = True
        openFileDialog1.ShowHelp = False
        openFileDialog1.DefaultExt = "DOC"
        openFileDialog1.Title = "Documenti per Business"
        openFileDialog1.Filter = "Documenti (*.*)|*.*"
        openFileDialog1.InitialDirectory = "C:"
        openFileDialog1.FileName = ""
        openFileDialog1.oMenu = oMenu
        openFileDialog1.ShowDialog()

        If openFileDialog1.FileName <> "" Then
          edDoc.Text = openFileDialog1.FileName
        Else
          edDoc.Text = ""
        End If
      ElseIf edDes.Focused Then
        openFileDialog1.CheckFileExists = True
        openFileDialog1.ShowHelp = False
        openFileDialog1.DefaultExt = "DOC"
        openFileDialog1.Title = "Documenti per Business"
        openFileDialog1.Filter = "Documenti (*.*)|*.*"
        openFileDialog1.InitialDirectory = "C:"
        openFileDialog1.FileName = ""
        openFileDialog1.oMenu = oMenu
        openFileDialog1.ShowDialog()

        If openFileDialog1.FileName <> "" Then
          ' The dialog picks a file, but only its folder is stored. For example, choosing
          ' "C:\Out\x.txt" sets edDes to "C:\Out".
          edDes.Text = Path.GetDirectoryName(openFileDialog1.FileName)
        Else
          edDes.Text = ""
        End If
      Else
        ' Mostro lo zoom standard del control
        NTSCallStandardZoom()
      End If

      ' Focus goes back to the control that was active when Zoom started, once the dialog or
      ' standard zoom has finished.
      ctlActive.Focus()

    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Sub

  ''' <summary>
  ''' Splits strFullPath at its last "\", "/" or ":" into a folder and a file name, both returned
  ''' through ByRef. Any exception is passed to GestError.
  ''' </summary>
  Public Overridable Function SeparatePathAndFileName(ByVal strFullPath As String, ByRef strPath As String, ByRef strFileName As String) As Boolean
    Dim nSearchIndex As Integer
    Dim nSearchIndex2 As Integer
    Dim nIsHttpPath As Boolean

    Try
      nSearchIndex = InStrRev(strFullPath, "\")
      nSearchIndex2 = InStrRev(strFullPath, "/")
      ' Whichever of "\" and "/" comes later wins, so mixed separators still split at the last
      ' one.
      If nSearchIndex2 > nSearchIndex Then nSearchIndex = nSearchIndex2

      nSearchIndex2 = InStrRev(strFullPath, ":")
      ' A colon after every slash becomes the split point. For example, "C:f.doc" splits at
      ' position 2.
      If nSearchIndex2 > nSearchIndex Then
        nSearchIndex = nSearchIndex2
        nIsHttpPath = True
      End If

      ' With no separator at all, the current directory is used as the path and the whole input is
      ' the file name. For example, "f.doc" gives CurDir() and "f.doc".
      If nSearchIndex = 0 Then
        strPath = CurDir()
        strFileName = strFullPath
      Else
        ' At a colon the colon stays in the path ("C:f.doc" gives "C:"). At a slash the slash is
        ' dropped ("C:\dir\f.doc" gives "C:\dir").
        If nIsHttpPath Then
          strPath = Microsoft.VisualBasic.Left(strFullPath, nSearchIndex)
        Else
          strPath = Microsoft.VisualBasic.Left(strFullPath, nSearchIndex - 1)
        End If
        ' The file name is everything after the split point. A trailing separator, as in
        ' "C:\dir\", gives an empty name.
        strFileName = Mid(strFullPath, nSearchIndex + 1)
      End If

    Catch ex As Exception
      GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
    End Try
  End Function

End Class
