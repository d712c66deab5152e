' Turns rows read for a carrier into a stock document and supports the screens around that step.
' AggiornaDoc fills the header row and adds one detail row per input row in the document engine
' held in oCleBoll, cast to CLEMGDOCU. It saves each detail row as it goes and then has the engine
' recompute the totals. The *_Validated functions check a numeric code against a database table
' through oCldTras and return its description. GetAnalotti looks up a lot number, and the two
' ApriFile* functions build the carrier's file name. Every method passes exceptions to GestError,
' and when the error is raised as an event instead of thrown, the function ends without a Return,
' so it yields False or 0.
Imports System.Data.SqlClient
Imports System.IO

Imports BEBusinessLogic
Imports MBREPORTLib

Partial Public Class CLETVTRAS
    Inherits CLE__BASN

    '-------------------------------------------------------
    '--> Classe dati e variabili
    '-------------------------------------------------------
    '-------------------------------------------------------
    '--> Interfaccia del programma, funzioni, eventi etc.
    '-------------------------------------------------------
    Public Overridable Function AggiornaDoc(ByRef dttRiga As DataTable, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal nVettore As Integer, ByVal nCausale As Integer) As Boolean
        Dim x As Integer
        Dim Drw() As DataRow
        Dim rowET, rowEC As DataRow
        Dim Pagato As Decimal = 0
        Dim righe As Integer = 0
        Dim Prezzo As Decimal = 0


        Try

            ' The engine flag stays set for the whole import and is cleared in the Finally block,
            ' so it is reset even after an early Return False or an exception.
            DirectCast(oCleBoll, CLEMGDOCU).bInImportRigheOrd = True

            ' Only document types "A" and "B" ask for the amount already paid; for any other type
            ' Pagato stays 0, and that 0 is written to et_pagato.
            Select Case strTipork
                Case "A", "B"
                    oCldTras.RitornaImportoPagato(strDittaCorrente, lIITTMoPernp, strTipork, nAnno, strSerie, lNumdoc, Pagato)
            End Select

            ' The engine must already hold a header row at index 0; if dttET is empty, Rows(0)
            ' throws and the Catch block handles it.
            rowET = DirectCast(oCleBoll, CLEMGDOCU).dttET.Rows(0)
            ' The column is first set to "." and then to the current company, so the final
            ' assignment always replaces a different value.
            rowET("codditt") = "."
            rowET("codditt") = strDittaCorrente
            rowET!et_tipork = strTipork
            rowET!et_anno = nAnno
            rowET!et_serie = strSerie
            rowET!et_numdoc = lNumdoc
            ' Every header field is taken from the first input row only, so dttRiga needs at least
            ' one row; the values in later rows are ignored for the header.
            rowET!et_datdoc = dttRiga.Rows(0).Item("mn_datord")
            rowET!et_tipobf = dttRiga.Rows(0).Item("mn_tipobf")
            rowET!et_conto = dttRiga.Rows(0).Item("mn_conto")
            rowET!et_codpaga = dttRiga.Rows(0).Item("mn_codpaga")
            rowET!et_datapag = dttRiga.Rows(0).Item("mn_datapag")
            rowET!et_coddest = dttRiga.Rows(0).Item("mn_coddest")
            rowET!et_codagen = dttRiga.Rows(0).Item("mn_codagen")
            rowET!et_listino = dttRiga.Rows(0).Item("mn_commen")
            rowET!et_scont1 = dttRiga.Rows(0).Item("mn_tmscont1")
            rowET!et_scont2 = dttRiga.Rows(0).Item("mn_tmscont2")
            rowET!et_scopag = dttRiga.Rows(0).Item("mn_scopag")
            rowET!et_magaz = dttRiga.Rows(0).Item("mn_magaz")
            rowET!et_magaz2 = dttRiga.Rows(0).Item("mn_magaz2")
            rowET!et_valuta = dttRiga.Rows(0).Item("mn_valuta")
            rowET!et_acuradi = "M"
            rowET!et_vettor = nVettore
            rowET!et_caustra = nCausale
            rowET!et_codese = dttRiga.Rows(0).Item("mn_codese")
            rowET!et_codcena = dttRiga.Rows(0).Item("mn_codcena")
            rowET!et_abi = dttRiga.Rows(0).Item("mn_abi")
            rowET!et_cab = dttRiga.Rows(0).Item("mn_cab")
            rowET!et_banc1 = dttRiga.Rows(0).Item("mn_banc1")
            rowET!et_banc2 = dttRiga.Rows(0).Item("mn_banc2")
            rowET!et_ultagg = Now
            ' et_dtcomiva gets mn_datord, the same date already used for et_datdoc.
            rowET!et_dtcomiva = dttRiga.Rows(0).Item("mn_datord")
            rowET!et_codagen2 = dttRiga.Rows(0).Item("mn_codagen2")
            rowET!et_pagato = Pagato
            ' A positive mn_cambio is used as an account key into dttAnacli, and the matching
            ' xx_descr becomes the header note. For example, mn_cambio 1001 gives the filter
            ' "xx_conto = 1001". If nothing matches, or the value is 0 or less, et_note is left as
            ' it was.
            If NTSCInt(dttRiga.Rows(0).Item("mn_cambio")) > 0 Then

                Drw = dttAnacli.Select("xx_conto = " & NTSCInt(dttRiga.Rows(0).Item("mn_cambio")))
                If Drw.Length > 0 Then
                    rowET!et_note = NTSCStr(Drw(0).Item("xx_descr"))
                End If
            End If
            ' Clearing the local reference only drops the variable; the header row stays in dttET
            ' with the values just written.
            rowET = Nothing

            ' One detail row is built and saved per input row, in the same order as dttRiga.
            For x = 0 To dttRiga.Rows.Count - 1
                righe = righe + 1
                ' NewRow only creates a detached row, so it is added to dttEC first and then read
                ' back as the last row, the one RecordSalva saves.
                DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Add(DirectCast(oCleBoll, CLEMGDOCU).dttEC.NewRow)
                rowEC = DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1)
                rowEC!ec_codart = dttRiga.Rows(x).Item("mn_codart")
                rowEC!ec_descr = dttRiga.Rows(x).Item("mn_descr")
                rowEC!ec_desint = dttRiga.Rows(x).Item("mn_desint")
                rowEC!ec_magaz = dttRiga.Rows(x).Item("mn_magaz")
                rowEC!ec_magaz2 = dttRiga.Rows(x).Item("mn_magaz2")
                rowEC!ec_causale = dttRiga.Rows(x).Item("mn_codvuo")
                rowEC!ec_unmis = dttRiga.Rows(x).Item("mn_unmis")
                rowEC!ec_colli = dttRiga.Rows(x).Item("mn_mmcolli")
                rowEC!ec_quant = dttRiga.Rows(x).Item("mn_mmquant")
                rowEC!ec_prezzo = dttRiga.Rows(x).Item("mn_prezzo")
                rowEC!ec_scont1 = dttRiga.Rows(x).Item("mn_scont1")
                rowEC!ec_scont2 = dttRiga.Rows(x).Item("mn_scont2")
                rowEC!ec_scont3 = dttRiga.Rows(x).Item("mn_scont3")
                rowEC!ec_provv = dttRiga.Rows(x).Item("mn_provv")
                rowEC!ec_codiva = dttRiga.Rows(x).Item("mn_codiva")
                rowEC!ec_preziva = dttRiga.Rows(x).Item("mn_preziva")
                rowEC!ec_prezvalc = dttRiga.Rows(x).Item("mn_prezvalc")
                rowEC!ec_controp = dttRiga.Rows(x).Item("mn_controp")
                rowEC!ec_stasino = dttRiga.Rows(x).Item("mn_stasino")
                rowEC!ec_prelist = dttRiga.Rows(x).Item("mn_prelist")
                rowEC!ec_provv2 = dttRiga.Rows(x).Item("mn_provv2")
                rowEC!ec_codcfam = dttRiga.Rows(x).Item("mn_codcfam")
                rowEC!ec_commeca = dttRiga.Rows(x).Item("mn_commeca")
                rowEC!ec_subcommeca = dttRiga.Rows(x).Item("mn_subcommeca")
                rowEC!ec_valore = dttRiga.Rows(x).Item("mn_mmvalore")
                rowEC!ec_contocontr = dttRiga.Rows(x).Item("mn_contocontr")
                rowEC!ec_codcena = dttRiga.Rows(x).Item("mn_codcena")
                rowEC!ec_vprovv = dttRiga.Rows(x).Item("mn_mmvprovv")
                rowEC!ec_vprovv2 = dttRiga.Rows(x).Item("mn_mmvprovv2")
                rowEC!ec_ump = dttRiga.Rows(x).Item("mn_ump")
                rowEC!ec_note = dttRiga.Rows(x).Item("mn_note")
                rowEC!ec_lotto = dttRiga.Rows(x).Item("mn_lotto")
                ' The row timestamp comes from the clock at the moment each row is built, so rows
                ' of one document can differ slightly.
                rowEC!ec_ultagg = Now
                rowEC!ec_perqta = dttRiga.Rows(x).Item("mn_perqta")
                rowEC!ec_valore = dttRiga.Rows(x).Item("mn_mmvalore")
                rowEC!ec_scont4 = dttRiga.Rows(x).Item("mn_scont4")
                rowEC!ec_scont5 = dttRiga.Rows(x).Item("mn_scont5")
                rowEC!ec_scont6 = dttRiga.Rows(x).Item("mn_scont6")
                rowEC = Nothing

                ' Each row is saved right after it is filled. If the save fails, that row is
                ' deleted and the function stops. Rows saved earlier stay in place, and
                ' CalcolaTotali is not called. For example, with three input rows and a failure on
                ' the second, the first row stays saved, the second is deleted and the third is
                ' never added.
                If Not DirectCast(oCleBoll, CLEMGDOCU).RecordSalva(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1, False, Nothing) Then
                    DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows(DirectCast(oCleBoll, CLEMGDOCU).dttEC.Rows.Count - 1).Delete()
                    Return False
                End If
            Next x
            ' Totals are recomputed only once, after every detail row has been saved.
            DirectCast(oCleBoll, CLEMGDOCU).CalcolaTotali()
            Return True
        Catch ex As Exception
            ' GestErrorCallThrow decides the path: throw an NTSException to the caller, or report
            ' the same error as a remote event and return the default False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            DirectCast(oCleBoll, CLEMGDOCU).bInImportRigheOrd = False
        End Try

    End Function

    ''' <summary>
    ''' Zero means no carrier was entered, so the description is cleared and the value accepted. Any
    ''' other code is looked up as a numeric key ("N") in TABVETT for the current company, and
    ''' strDescr receives its description. If no match is found, strErr gets the translated message
    ''' and the function returns False.
    ''' </summary>
    Public Overridable Function edCodvettPPC_Validated(ByVal nCod As Integer, ByRef strDescr As String, ByRef strErr As String) As Boolean

        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            Else
                If DirectCast(oCldTras, CLD__BASE).ValCodiceDb(nCod.ToString(), strDittaCorrente, "TABVETT", "N", strDescr, Nothing, "", "", "") = False Then
                    strErr = oApp.Tr(Me, 128008679680102192, "Codice vettore (terminale) non corretto")
                    Return False
                End If
                Return True
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function
    ''' <summary>
    ''' Same zero-is-empty rule as the carrier check, but the code is looked up in TABCAGE and a
    ''' miss gives the agent error message.
    ''' </summary>
    Public Overridable Function edCodagenPPC_Validated(ByVal nCod As Integer, ByRef strDescr As String, ByRef strErr As String) As Boolean

        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            Else
                If DirectCast(oCldTras, CLD__BASE).ValCodiceDb(nCod.ToString(), strDittaCorrente, "TABCAGE", "N", strDescr, Nothing, "", "", "") = False Then
                    strErr = oApp.Tr(Me, 128896353467860572, "Codice agente non corretto")
                    Return False
                End If
                Return True
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function
    ''' <summary>
    ''' Same pattern, looked up in TABMAGA; a zero code is accepted with an empty description, and a
    ''' code not found gives the warehouse error.
    ''' </summary>
    Public Overridable Function edCodmagaPPC_Validated(ByVal nCod As Integer, ByRef strDescr As String, ByRef strErr As String) As Boolean

        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            Else
                If DirectCast(oCldTras, CLD__BASE).ValCodiceDb(nCod.ToString(), strDittaCorrente, "TABMAGA", "N", strDescr, Nothing, "", "", "") = False Then
                    strErr = oApp.Tr(Me, 128896354295678370, "Codice mag.(automezzo) non corretto")
                    Return False
                End If
                Return True
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function
    ''' <summary>
    ''' Same pattern, looked up in TABCAUM; strDescr is only filled when the lookup succeeds.
    ''' </summary>
    Public Overridable Function edCausalePPC_Validated(ByVal nCod As Integer, ByRef strDescr As String, ByRef strErr As String) As Boolean

        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            Else
                If DirectCast(oCldTras, CLD__BASE).ValCodiceDb(nCod.ToString(), strDittaCorrente, "TABCAUM", "N", strDescr, Nothing, "", "", "") = False Then
                    strErr = oApp.Tr(Me, 128896355820219377, "Codice causale non corretto")
                    Return False
                End If
                Return True
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function


    '---> solo plot
    Public Overridable Function edCodvettSCPPC_Validated(ByVal nCod As Integer, ByRef strDescr As String, ByRef strErr As String) As Boolean

        ' Same checks as edCodvettPPC_Validated against TABVETT, with its own translation key for
        ' the error text.
        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            Else
                If DirectCast(oCldTras, CLD__BASE).ValCodiceDb(nCod.ToString(), strDittaCorrente, "TABVETT", "N", strDescr, Nothing, "", "", "") = False Then
                    strErr = oApp.Tr(Me, 128896358627581094, "Codice vettore (terminale) non corretto")
                    Return False
                End If
                Return True
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function
    Public Overridable Function edCodagenSCPPC_Validated(ByVal nCod As Integer, ByRef strDescr As String, ByRef strErr As String) As Boolean

        ' Same checks as edCodagenPPC_Validated against TABCAGE, with its own message key.
        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            Else
                If DirectCast(oCldTras, CLD__BASE).ValCodiceDb(nCod.ToString(), strDittaCorrente, "TABCAGE", "N", strDescr, Nothing, "", "", "") = False Then
                    strErr = oApp.Tr(Me, 128896358572268240, "Codice agente non corretto")
                    Return False
                End If
                Return True
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function
    Public Overridable Function edCodmagaSCPPC_Validated(ByVal nCod As Integer, ByRef strDescr As String, ByRef strErr As String) As Boolean

        ' Same checks as edCodmagaPPC_Validated against TABMAGA; only the error text is longer.
        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            Else
                If DirectCast(oCldTras, CLD__BASE).ValCodiceDb(nCod.ToString(), strDittaCorrente, "TABMAGA", "N", strDescr, Nothing, "", "", "") = False Then
                    strErr = oApp.Tr(Me, 128896360990666542, "Codice magazzino (automezzo) non corretto")
                    Return False
                End If
                Return True
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function
    ''' <summary>
    ''' Returns the numeric lot of the first ANALOTTI row that matches the item and the lot text, or
    ''' 0 when no row matches. The same 0 comes back when an error is reported as an event, so
    ''' callers cannot tell the two cases apart.
    ''' </summary>
    Public Overridable Function GetAnalotti(ByVal strCodart As String, ByVal strLottoAlfa As String) As Integer
        Dim oDsAnalot As DataSet = Nothing
        Dim lLotto As Integer

        Try
            ' The lookup fills oDsAnalot, and the next line expects the result to contain a table
            ' named ANALOTTI.
            oCldTras.Getanalotti(strDittaCorrente, strCodart, strLottoAlfa, oDsAnalot)
            If oDsAnalot.Tables("ANALOTTI").Rows.Count > 0 Then
                lLotto = NTSCInt(oDsAnalot.Tables("ANALOTTI").Rows(0).Item("alo_lotto"))
            Else
                lLotto = 0
            End If
            Return lLotto
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Builds "AGE" plus the carrier number padded to three digits plus ".DOS", and joins it to
    ''' strDir. For example, carrier 7 with folder C:\X gives AGE007.DOS and C:\X\AGE007.DOS; a
    ''' number such as 1234 is not cut and gives AGE1234.DOS. Both names are written back to the
    ''' caller through ByRef.
    ''' </summary>
    Public Overridable Function ApriFileCarica(ByRef strFile As String, ByRef nVettore As Integer, ByRef strPath As String, ByRef strDir As String) As Boolean
        Dim e As NTSEventArgs = Nothing
        Try

            strFile = "AGE" & Format(nVettore, "000") & ".DOS"
            strPath = strDir & "\" & strFile
            ' An existing file is deleted only after the user answers YES to the prompt. Any other
            ' answer returns False and leaves the file untouched.
            If File.Exists(strPath) Then
                e = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128896426877294024, "Esiste già un file chiamato |" & UCase(strPath) & "|." & vbCrLf & vbCrLf & "Sovrascriverlo?"))
                ThrowRemoteEvent(e)
                If e.RetValue = "YES" Then
                    Kill(strPath)
                Else
                    Return False
                End If
            End If


            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Uses the same "AGE" plus three-digit carrier name but takes the extension from strFileExt.
    ''' The bare name, with no folder, is stored in the class-level strPath.
    ''' </summary>
    Public Overridable Function ApriFileScarica(ByRef strFile As String, ByRef nVettore As Integer, ByRef strCommand As String, ByRef bHide As Boolean) As Boolean
        Try
            strFile = "AGE" & Format(nVettore, "000") & "." & strFileExt
            strPath = strFile
            ' A blank command runs nothing. Otherwise bHide picks a hidden or a normal focused
            ' window for the command.
            If Not strCommand.Trim = "" Then
                If bHide Then
                    ' Shell is called without waiting, so the command may still be running when
                    ' the OPENFILED: event below is raised.
                    Shell(strCommand, AppWinStyle.Hide)
                Else
                    Shell(strCommand, AppWinStyle.NormalFocus)
                End If
            End If
            ' Raised whether or not a command was run, with an empty message, after strFile and
            ' strPath have been set.
            ThrowRemoteEvent(New NTSEventArgs("OPENFILED:", ""))
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

End Class
