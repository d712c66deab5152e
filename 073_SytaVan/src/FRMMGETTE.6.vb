' Part of a child form that shows server event messages in a warning label and prints thermal
' labels directly to a printer port. Event handling temporarily drops TopMost and restores it on
' every exit path. The printing routine reads its printer name and label template from registry
' options, opens the port, fetches label data, and writes one filled-in template per record before
' ending the document and closing the port.
Imports System
Imports System.Windows.Forms
Imports System.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLNServer__STD
Imports SytaVan.CLN_VAR

Partial Public Class FRMMGETTE
  Inherits FRM__CHIL

#Region " Dichiarazione variabili "

#End Region

#Region " Gestione Eventi Entity "

  Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs)
    Dim j As Integer = 0
    Dim ctlToFocus As Control
    Dim FindArray() As String = Nothing
    Dim sErr As String = ""
    Dim sTipo As String
    Dim mTop As Boolean = Me.TopMost

    ' TopMost is cleared and pending window messages are processed before handling, and the saved
    ' value is restored at both exits.
    If Me.TopMost = True Then
      Me.TopMost = False
      Application.DoEvents()
    End If

    If IsMyThrowRemoteEvent() = False Then
      If mTop Then Me.TopMost = True
      Exit Sub
    End If

    'gestione degli eventi
    Call MyBase.GestisciEventiEntity(sender, e) 'Evento presente in FRM__CHIL

    ctlToFocus = NTSFindControlFocused(Me)

    ' Only non-empty messages of type "LABEL" are shown, and Refresh repaints the label at once
    ' instead of waiting for the message loop.
    If e.Message <> "" Then
      sTipo = e.TipoEvento
      Select Case sTipo
        Case "LABEL"
          CType(lbAvviso, System.Windows.Forms.Label).Text = e.Message
          CType(lbAvviso, System.Windows.Forms.Control).Refresh()
      End Select
    End If
    If mTop Then Me.TopMost = True
  End Sub

#Region " Procedure Pubbliche Della Form "

  Public Overridable Sub StampaDirettaPeldatra()
    Dim oRec As New CLE__PORT
    Dim Return_Value As Integer
    Dim oDatiTer As New DataTable
    Dim oDatiArt As New DataTable
    Dim CodArt As String
    Dim CodAlt As String
    Dim DescrC As String
    Dim sErr As String
    Dim stpIdPzArray() As String
    Dim stpIdPz As String
    Dim stpEtichRiga As String
    Dim nSubProg As Integer
    Dim nNumRec As Integer
    Dim bPortaAperta As Boolean = False

    Try

      Dim aStmp As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermNome", "", ".", ""))
      Dim stpTermAsciiEnter As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "StpTermAsciiEnter", "", ".", ""))
      Dim stpEtich As String = Trim(oMenu.GetSettingBus("Bsmgette", "Opzioni", ".", "STPTermEtichetta", "", ".", ""))
      sErr = ""
      ' Printing requires only the printer name and the template, so it stops here before any port
      ' is opened.
      If aStmp = "" Or stpEtich = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128677754664062500, "Impossibile stampare: non tutte le opzioni di registro necessarie sono state settate!"))
        Exit Sub
      End If
      stpIdPzArray = Split(stpTermAsciiEnter, ";")

      Return_Value = oRec.OpenPort(aStmp)
      bPortaAperta = True
      Return_Value = oRec.StartDocPort(Me.Text, Nothing, Nothing)
      oRec.StartPagePort()

      ' On failure the Finally block closes the already opened port without calling EndDocPort.
      If oCleEtte.DatiTermicaPeldatra(cbOrigine.SelectedValue, bUsaTtstmatr, lIIstMatr, lIIstMats, oDatiTer) = False Then Exit Sub

      nSubProg = 1

      ' With no rows, nNumRec keeps its default of 0 and the loop is skipped. Otherwise each pass
      ' reads the same first row, so nrec labels are printed that differ only in the
      ' sub-progressive.
      If oDatiTer.Rows.Count <> 0 Then nNumRec = CLN__STD.NTSCInt(oDatiTer.Rows(0)("nrec"))
      Do While nNumRec <> 0

        'Recupera il codice alternativo e la descrizione dell'articolo x stamparli anche nella barcode
        If oCleEtte.LeggiArtico(NTSCStr(oDatiTer.Rows(0)("tt_codart")), oDatiArt) = False Then
          Exit Sub
        End If
        CodAlt = NTSCStr(oDatiArt.Rows(0)("ar_codalt"))
        ' PadLeft has no effect on longer text, so a 40-character description keeps its first 35
        ' characters.
        If NTSCStr(oDatiArt.Rows(0)("ar_descr")).Length > 35 Then
          DescrC = Strings.Left(NTSCStr(oDatiArt.Rows(0)("ar_descr")).PadLeft(35), 35)
        Else
          DescrC = NTSCStr(oDatiArt.Rows(0)("ar_descr"))
        End If
        CodArt = NTSCStr(oDatiTer.Rows(0)("tt_codart"))

        'Prepara il formato dell'idpz per stamparlo nel formato corretto
        stpIdPz = "H" & Strings.Right(NTSCStr(oDatiTer.Rows(0)("tt_anno")).PadLeft(4, "0"), 4) & _
                      Strings.Right(NTSCStr(oDatiTer.Rows(0)("tt_serie")).PadLeft(1), 1) & _
                      Strings.Right(NTSCStr(oDatiTer.Rows(0)("tt_numdoc")).PadLeft(6, "0"), 6) & _
                      Strings.Right(NTSCStr(oDatiTer.Rows(0)("tt_riga")).PadLeft(2, "0"), 2) & _
                      Strings.Right(NTSCStr(nSubProg).PadLeft(4, "0"), 4) & _
                      Strings.Right(CodAlt.PadLeft(4), 4)

        stpEtichRiga = Replace(stpEtich, "[@CODART]", CodArt)
        stpEtichRiga = Replace(stpEtichRiga, "[@CODALT]", CodAlt)
        stpEtichRiga = Replace(stpEtichRiga, "[@DESCR]", DescrC)
        stpEtichRiga = Replace(stpEtichRiga, "[@IDPZ]", stpIdPz)

        ' Each filled template is sent wrapped in double quotes.
        oRec.WritePort(Chr(34) & stpEtichRiga & Chr(34))

        nSubProg += 1
        nNumRec -= 1
      Loop

      oRec.EndDocPort()  '- (Da il comando di stampa finale)

      oRec.ClosePort()
      ' Clearing the flag keeps the Finally block from closing the port a second time.
      bPortaAperta = False


    Catch ex As Exception
      sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      If bPortaAperta Then oRec.ClosePort()
    End Try

  End Sub

#End Region

#End Region

End Class
