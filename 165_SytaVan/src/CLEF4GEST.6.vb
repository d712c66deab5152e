' Produces a filled-in PDF from a template by loading the template's bytes, finding placeholder
' markers in them and writing replacement text over each marker in place, then saving a
' per-company copy and raising an event so the caller can show it. The three GeneraPDF overloads
' chain toward the longest one, which alone does the work; the shorter ones supply nCodbanca 0 and
' an empty operator string. The replacement text for each marker comes from PdfSostituisciTesto,
' which receives every form value together with data fetched from oCldGest for strDittaCorrente.
' Two small helpers load the company's bank settings and caption into class fields through
' oCldGest. Every method reports errors the same way, either rethrowing them or posting them as a
' remote event.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Text
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__BASN
Imports SytaVan.CLDF4GEST

Partial Public Class CLEF4GEST
    Inherits CLE__BASN
    '-*** Class Members ***
    '****************************************************************
    ' Generazione pdf delega irpef F24
    Public Overridable Function GeneraPDF(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, ByVal lConto As Integer, _
                    ByVal lAbi As Integer, ByVal lCab As Integer, ByVal strFileModel As String, ByVal stredBanc1 As String, ByVal stredBanc2 As String, _
                    ByVal bckImpnonsol As Boolean, _
                    ByVal stredCferede As String, ByVal stredIderede As String, ByVal stredEuff As String, ByVal stredEatto As String, ByVal bckErede As Boolean, _
                    ByVal stredEtrib As String(), ByVal stredErate As String(), ByVal stredEanno As String(), ByVal stredEdeb As String(), ByVal stredEcred As String(), ByVal strlbEtotdeb As String, ByVal strlbEtotcred As String, ByVal strlbEsaldo As String, _
                    ByVal stredIsede As String(), ByVal stredItrib As String(), ByVal stredImatr As String(), ByVal stredIannoDA As String(), ByVal stredIannoA As String(), ByVal stredIdeb As String(), ByVal stredIcred As String(), ByVal strlbItotdeb As String, ByVal strlbItotcred As String, ByVal strlbIsaldo As String, _
                    ByVal stredRreg As String(), ByVal stredRtrib As String(), ByVal stredRrate As String(), ByVal stredRanno As String(), ByVal stredRdeb As String(), ByVal stredRcred As String(), ByVal strlbRtotdeb As String, ByVal strlbRtotcred As String, ByVal strlbRsaldo As String, _
                    ByVal stredLente As String(), ByVal bckLrav As Boolean(), ByVal bckLvar As Boolean(), ByVal bckLacc As Boolean(), ByVal bckLsaldo As Boolean(), ByVal stredLimm As String(), ByVal stredLtrib As String(), ByVal stredLrate As String(), ByVal stredLanno As String(), ByVal stredLdeb As String(), ByVal stredLcred As String(), ByVal strlbLtotdeb As String, ByVal strlbLtotcred As String, ByVal strlbLsaldo As String, ByVal stredLdetr As String, _
                    ByVal stredNsede As String(), ByVal stredNnumpos As String(), ByVal stredNcc As String(), ByVal stredNnum As String(), ByVal stredNcaus As String(), ByVal stredNdeb As String(), ByVal stredNcred As String(), ByVal strlbNtotdeb As String, ByVal strlbNtotcred As String, ByVal strlbNsaldo As String, _
                    ByVal stredPente As String(), ByVal stredPsede As String(), ByVal stredPtrib As String(), ByVal stredPpos As String(), ByVal stredPannoDA As String(), ByVal stredPannoA As String(), ByVal stredPdeb As String(), ByVal stredPcred As String(), ByVal strlbPtotdeb As String, ByVal strlbPtotcred As String, ByVal strlbPsaldo As String, ByVal strlbTotale As String, _
                    ByVal stredFirma As String, ByVal strckErede As Boolean, ByVal stredDatpag As String, ByVal stredAbi As String, ByVal stredCab As String, ByVal stredCcbon As String, ByVal stredAbibon As String, ByVal stredCabbon As String) As Boolean
        ' On this path nCodbanca is 0, so the full overload skips the bank-table lookup and uses
        ' the stredAbibon, stredCabbon and stredCcbon values exactly as the caller gave them.
        Try
            ' Calls the longest overload directly with nCodbanca 0 and operator "", so the
            ' custom-function check in the middle overload never runs on this path.
            Return GeneraPDF(nAnno, nMese, lNum, lConto, lAbi, lCab, strFileModel, stredBanc1, stredBanc2, bckImpnonsol, stredCferede, stredIderede, stredEuff, stredEatto, bckErede, stredEtrib, stredErate, stredEanno, stredEdeb, stredEcred, strlbEtotdeb, strlbEtotcred, strlbEsaldo, stredIsede, stredItrib, stredImatr, stredIannoDA, stredIannoA, stredIdeb, stredIcred, strlbItotdeb, strlbItotcred, strlbIsaldo, stredRreg, stredRtrib, stredRrate, stredRanno, stredRdeb, stredRcred, strlbRtotdeb, strlbRtotcred, strlbRsaldo, stredLente, bckLrav, bckLvar, bckLacc, bckLsaldo, stredLimm, stredLtrib, stredLrate, stredLanno, stredLdeb, stredLcred, strlbLtotdeb, strlbLtotcred, strlbLsaldo, stredLdetr, stredNsede, stredNnumpos, stredNcc, stredNnum, stredNcaus, stredNdeb, stredNcred, strlbNtotdeb, strlbNtotcred, strlbNsaldo, stredPente, stredPsede, stredPtrib, stredPpos, stredPannoDA, stredPannoA, stredPdeb, stredPcred, strlbPtotdeb, strlbPtotcred, strlbPsaldo, strlbTotale, stredFirma, strckErede, stredDatpag, stredAbi, stredCab, stredCcbon, stredAbibon, stredCabbon, 0, "")
        Catch Err As Exception
            ' GestErrorCallThrow chooses between rethrowing the error wrapped in an NTSException
            ' and posting it as a remote event; in the second case the function ends without a
            ' Return and so yields False, the Boolean default.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Function
    ' Generazione pdf delega irpef F24
    Public Overridable Function GeneraPDF(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, ByVal lConto As Integer, _
                    ByVal lAbi As Integer, ByVal lCab As Integer, ByVal strFileModel As String, ByVal stredBanc1 As String, ByVal stredBanc2 As String, _
                    ByVal bckImpnonsol As Boolean, _
                    ByVal stredCferede As String, ByVal stredIderede As String, ByVal stredEuff As String, ByVal stredEatto As String, ByVal bckErede As Boolean, _
                    ByVal stredEtrib As String(), ByVal stredErate As String(), ByVal stredEanno As String(), ByVal stredEdeb As String(), ByVal stredEcred As String(), ByVal strlbEtotdeb As String, ByVal strlbEtotcred As String, ByVal strlbEsaldo As String, _
                    ByVal stredIsede As String(), ByVal stredItrib As String(), ByVal stredImatr As String(), ByVal stredIannoDA As String(), ByVal stredIannoA As String(), ByVal stredIdeb As String(), ByVal stredIcred As String(), ByVal strlbItotdeb As String, ByVal strlbItotcred As String, ByVal strlbIsaldo As String, _
                    ByVal stredRreg As String(), ByVal stredRtrib As String(), ByVal stredRrate As String(), ByVal stredRanno As String(), ByVal stredRdeb As String(), ByVal stredRcred As String(), ByVal strlbRtotdeb As String, ByVal strlbRtotcred As String, ByVal strlbRsaldo As String, _
                    ByVal stredLente As String(), ByVal bckLrav As Boolean(), ByVal bckLvar As Boolean(), ByVal bckLacc As Boolean(), ByVal bckLsaldo As Boolean(), ByVal stredLimm As String(), ByVal stredLtrib As String(), ByVal stredLrate As String(), ByVal stredLanno As String(), ByVal stredLdeb As String(), ByVal stredLcred As String(), ByVal strlbLtotdeb As String, ByVal strlbLtotcred As String, ByVal strlbLsaldo As String, ByVal stredLdetr As String, _
                    ByVal stredNsede As String(), ByVal stredNnumpos As String(), ByVal stredNcc As String(), ByVal stredNnum As String(), ByVal stredNcaus As String(), ByVal stredNdeb As String(), ByVal stredNcred As String(), ByVal strlbNtotdeb As String, ByVal strlbNtotcred As String, ByVal strlbNsaldo As String, _
                    ByVal stredPente As String(), ByVal stredPsede As String(), ByVal stredPtrib As String(), ByVal stredPpos As String(), ByVal stredPannoDA As String(), ByVal stredPannoA As String(), ByVal stredPdeb As String(), ByVal stredPcred As String(), ByVal strlbPtotdeb As String, ByVal strlbPtotcred As String, ByVal strlbPsaldo As String, ByVal strlbTotale As String, _
                    ByVal stredFirma As String, ByVal strckErede As Boolean, ByVal stredDatpag As String, ByVal stredAbi As String, ByVal stredCab As String, ByVal stredCcbon As String, ByVal stredAbibon As String, ByVal stredCabbon As String, ByVal nCodbanca As Integer) As Boolean
        Try
            Dim oOut As Object = Nothing
            ' The parameter list must hold every argument in the same order as the signature,
            ' nCodbanca last, so that a custom override receives the same values as this method.
            Dim oParams As New ArrayList(New Object() {nAnno, nMese, lNum, lConto, lAbi, lCab, strFileModel, stredBanc1, stredBanc2, bckImpnonsol, stredCferede, stredIderede, stredEuff, stredEatto, bckErede, stredEtrib, stredErate, stredEanno, stredEdeb, stredEcred, strlbEtotdeb, strlbEtotcred, strlbEsaldo, stredIsede, stredItrib, stredImatr, stredIannoDA, stredIannoA, stredIdeb, stredIcred, strlbItotdeb, strlbItotcred, strlbIsaldo, stredRreg, stredRtrib, stredRrate, stredRanno, stredRdeb, stredRcred, strlbRtotdeb, strlbRtotcred, strlbRsaldo, stredLente, bckLrav, bckLvar, bckLacc, bckLsaldo, stredLimm, stredLtrib, stredLrate, stredLanno, stredLdeb, stredLcred, strlbLtotdeb, strlbLtotcred, strlbLsaldo, stredLdetr, stredNsede, stredNnumpos, stredNcc, stredNnum, stredNcaus, stredNdeb, stredNcred, strlbNtotdeb, strlbNtotcred, strlbNsaldo, stredPente, stredPsede, stredPtrib, stredPpos, stredPannoDA, stredPannoA, stredPdeb, stredPcred, strlbPtotdeb, strlbPtotcred, strlbPsaldo, strlbTotale, stredFirma, strckErede, stredDatpag, stredAbi, stredCab, stredCcbon, stredAbibon, stredCabbon, nCodbanca})

            ' When a custom function handles the call it returns True, and its oOut becomes the
            ' result; the built-in path below is then skipped entirely.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oParams, oOut) Then
                Return CBool(oOut)
            End If

            ' Passes an empty operator string; everything else, including nCodbanca, goes through
            ' unchanged.
            Return GeneraPDF(nAnno, nMese, lNum, lConto, lAbi, lCab, strFileModel, stredBanc1, stredBanc2, bckImpnonsol, stredCferede, stredIderede, stredEuff, stredEatto, bckErede, stredEtrib, stredErate, stredEanno, stredEdeb, stredEcred, strlbEtotdeb, strlbEtotcred, strlbEsaldo, stredIsede, stredItrib, stredImatr, stredIannoDA, stredIannoA, stredIdeb, stredIcred, strlbItotdeb, strlbItotcred, strlbIsaldo, stredRreg, stredRtrib, stredRrate, stredRanno, stredRdeb, stredRcred, strlbRtotdeb, strlbRtotcred, strlbRsaldo, stredLente, bckLrav, bckLvar, bckLacc, bckLsaldo, stredLimm, stredLtrib, stredLrate, stredLanno, stredLdeb, stredLcred, strlbLtotdeb, strlbLtotcred, strlbLsaldo, stredLdetr, stredNsede, stredNnumpos, stredNcc, stredNnum, stredNcaus, stredNdeb, stredNcred, strlbNtotdeb, strlbNtotcred, strlbNsaldo, stredPente, stredPsede, stredPtrib, stredPpos, stredPannoDA, stredPannoA, stredPdeb, stredPcred, strlbPtotdeb, strlbPtotcred, strlbPsaldo, strlbTotale, stredFirma, strckErede, stredDatpag, stredAbi, stredCab, stredCcbon, stredAbibon, stredCabbon, nCodbanca, "")
        Catch Err As Exception
            ' Same error rule as in the first overload: either rethrow, or post the error and
            ' return False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Function
    ' Generazione pdf delega irpef F24
    Public Overridable Function GeneraPDF(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, ByVal lConto As Integer, _
                    ByVal lAbi As Integer, ByVal lCab As Integer, ByVal strFileModel As String, ByVal stredBanc1 As String, ByVal stredBanc2 As String, _
                    ByVal bckImpnonsol As Boolean, _
                    ByVal stredCferede As String, ByVal stredIderede As String, ByVal stredEuff As String, ByVal stredEatto As String, ByVal bckErede As Boolean, _
                    ByVal stredEtrib As String(), ByVal stredErate As String(), ByVal stredEanno As String(), ByVal stredEdeb As String(), ByVal stredEcred As String(), ByVal strlbEtotdeb As String, ByVal strlbEtotcred As String, ByVal strlbEsaldo As String, _
                    ByVal stredIsede As String(), ByVal stredItrib As String(), ByVal stredImatr As String(), ByVal stredIannoDA As String(), ByVal stredIannoA As String(), ByVal stredIdeb As String(), ByVal stredIcred As String(), ByVal strlbItotdeb As String, ByVal strlbItotcred As String, ByVal strlbIsaldo As String, _
                    ByVal stredRreg As String(), ByVal stredRtrib As String(), ByVal stredRrate As String(), ByVal stredRanno As String(), ByVal stredRdeb As String(), ByVal stredRcred As String(), ByVal strlbRtotdeb As String, ByVal strlbRtotcred As String, ByVal strlbRsaldo As String, _
                    ByVal stredLente As String(), ByVal bckLrav As Boolean(), ByVal bckLvar As Boolean(), ByVal bckLacc As Boolean(), ByVal bckLsaldo As Boolean(), ByVal stredLimm As String(), ByVal stredLtrib As String(), ByVal stredLrate As String(), ByVal stredLanno As String(), ByVal stredLdeb As String(), ByVal stredLcred As String(), ByVal strlbLtotdeb As String, ByVal strlbLtotcred As String, ByVal strlbLsaldo As String, ByVal stredLdetr As String, _
                    ByVal stredNsede As String(), ByVal stredNnumpos As String(), ByVal stredNcc As String(), ByVal stredNnum As String(), ByVal stredNcaus As String(), ByVal stredNdeb As String(), ByVal stredNcred As String(), ByVal strlbNtotdeb As String, ByVal strlbNtotcred As String, ByVal strlbNsaldo As String, _
                    ByVal stredPente As String(), ByVal stredPsede As String(), ByVal stredPtrib As String(), ByVal stredPpos As String(), ByVal stredPannoDA As String(), ByVal stredPannoA As String(), ByVal stredPdeb As String(), ByVal stredPcred As String(), ByVal strlbPtotdeb As String, ByVal strlbPtotcred As String, ByVal strlbPsaldo As String, ByVal strlbTotale As String, _
                    ByVal stredFirma As String, ByVal strckErede As Boolean, ByVal stredDatpag As String, ByVal stredAbi As String, ByVal stredCab As String, ByVal stredCcbon As String, ByVal stredAbibon As String, ByVal stredCabbon As String, ByVal nCodbanca As Integer, ByVal strIOperatore As String) As Boolean
        Dim oBinFrom() As Byte
        Dim oBinTo() As Byte
        Dim lCount As Integer = 0
        Dim strRagSoc As String = ""
        Dim strFileOut As String = ""
        Dim strRagSoc1 As String = ""
        Dim strRagSoc2 As String = ""
        Dim stredFisc As String = ""
        Dim stredRdett As String = ""
        Dim stredRcausali As String = ""
        Dim stredRern As String = ""
        Dim strlbRetot As String = ""
        Dim strlbRecomp As String = ""
        Dim stredIcf As String = ""
        Dim stredIdenom As String = ""
        Dim stredImgen As String = ""
        Dim nFrom As FileStream = Nothing
        oBinFrom = Nothing
        oBinTo = Nothing
        Dim nConta As Integer = 0
        Dim nStartFrom As Integer = 0
        Dim nEndFrom As Integer = 0
        Dim nindFrom As Integer = 0
        Dim nindTo As Integer = 0
        Dim nCont As Integer = 0
        Dim strDatpag As String = ""
        Dim strFileIn As String = ""
        Dim strFind As String = ""
        ' Receives the bank-table row from ValCodiceDb and is cleared once the bank values have
        ' been copied out of it.
        Dim oDtbBan As New DataTable
        Try
            Dim oOut As Object = Nothing
            ' As in the middle overload, the list mirrors the full signature, now ending with
            ' strIOperatore.
            Dim oParams As New ArrayList(New Object() {nAnno, nMese, lNum, lConto, lAbi, lCab, strFileModel, stredBanc1, stredBanc2, bckImpnonsol, stredCferede, stredIderede, stredEuff, stredEatto, bckErede, stredEtrib, stredErate, stredEanno, stredEdeb, stredEcred, strlbEtotdeb, strlbEtotcred, strlbEsaldo, stredIsede, stredItrib, stredImatr, stredIannoDA, stredIannoA, stredIdeb, stredIcred, strlbItotdeb, strlbItotcred, strlbIsaldo, stredRreg, stredRtrib, stredRrate, stredRanno, stredRdeb, stredRcred, strlbRtotdeb, strlbRtotcred, strlbRsaldo, stredLente, bckLrav, bckLvar, bckLacc, bckLsaldo, stredLimm, stredLtrib, stredLrate, stredLanno, stredLdeb, stredLcred, strlbLtotdeb, strlbLtotcred, strlbLsaldo, stredLdetr, stredNsede, stredNnumpos, stredNcc, stredNnum, stredNcaus, stredNdeb, stredNcred, strlbNtotdeb, strlbNtotcred, strlbNsaldo, stredPente, stredPsede, stredPtrib, stredPpos, stredPannoDA, stredPannoA, stredPdeb, stredPcred, strlbPtotdeb, strlbPtotcred, strlbPsaldo, strlbTotale, stredFirma, strckErede, stredDatpag, stredAbi, stredCab, stredCcbon, stredAbibon, stredCabbon, nCodbanca, strIOperatore})

            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oParams, oOut) Then
                Return CBool(oOut)
            End If

            ' These locals all start empty; within this method they are only read again as
            ' arguments to PdfSostituisciTesto, so whatever they hold after this call is what
            ' reaches the replacement text.
            oCldGest.PrelevaDatiPerGenerazioneFilePDF(strDittaCorrente, lConto, lAbi, lCab, lCount, strRagSoc, strRagSoc1, _
                    strRagSoc2, stredFisc, stredRdett, stredRcausali, stredRern, strlbRetot, strlbRecomp, stredIcf, stredIdenom, stredImgen)

            ' ***** DA Versione 14.30 in poi *****
            If nCodbanca <> 0 Then
                ' A nonzero bank code overrides the caller's bank fields with the TABBANC row for
                ' the current company; if the lookup returns False, the method returns False and
                ' no file is written.
                If Not oCldGest.ValCodiceDb(nCodbanca.ToString, strDittaCorrente, "TABBANC", "N", "", oDtbBan, "", "", "") Then
                    Return False
                Else
                    ' Rows(0) is read without a row count check, so a successful lookup must yield
                    ' at least one row.
                    stredAbibon = oDtbBan.Rows(0).Item("tb_abi").ToString()
                    stredCabbon = oDtbBan.Rows(0).Item("tb_cab").ToString()
                    ' PadRight(2) keeps Substring(0, 2) from throwing on short values: "I" becomes
                    ' "I " and falls to the else branch. ToUpper lets "it" match as well, while
                    ' Substring(2) below is taken from the original text.
                    If oDtbBan.Rows(0).Item("tb_prefiban").ToString.ToUpper.PadRight(2).Substring(0, 2) = "IT" Then
                        stredCcbon = oDtbBan.Rows(0).Item("tb_prefiban").ToString.Substring(2)
                    Else
                        stredCcbon = oDtbBan.Rows(0).Item("tb_prefiban").ToString()
                    End If
                    ' The account string is the prefix, then the cin, then abi and cab as five
                    ' digits each, then csbf zero-padded to 12. Example: prefix "IT60", cin "X",
                    ' abi 5428, cab 11101, csbf "123456" gives "60" & "X" & "05428" & "11101" &
                    ' "000000123456" = "60X0542811101000000123456".
                    stredCcbon = stredCcbon & NTSCStr(oDtbBan.Rows(0).Item("tb_cin")) & _
                        NTSCInt(oDtbBan.Rows(0).Item("tb_abi")).ToString("00000") & _
                        NTSCInt(oDtbBan.Rows(0).Item("tb_cab")).ToString("00000") & _
                        NTSCStr(oDtbBan.Rows(0).Item("tb_csbf")).Trim.PadLeft(12, "0"c)
                    oDtbBan.Clear()
                End If
            End If

            ' The output name is model_company.pdf in AscDir. Any existing copy is deleted first
            ' because the stream that writes the result uses FileMode.CreateNew, which throws if
            ' the file exists.
            strFileOut = oApp.AscDir & "\" & strFileModel & "_" & strDittaCorrente & ".pdf"
            If File.Exists(strFileOut) Then
                Kill(strFileOut)
            End If
            ' If building the input path throws, a translated message is posted as a remote event
            ' and execution continues to the open below.
            Try
                strFileIn = oApp.RptDir & "\" & strFileModel & ".pdf"
            Catch
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128964612343512885, "Errore in fase di creazione file." & Chr(13) & Chr(10) & "Assicurarsi di non avere Adobe Acrobat aperto su una delega precedentemente generata.")))
            End Try
            ' The template is opened read-only from RptDir; a missing file throws here and is
            ' handled by the outer Catch.
            nFrom = New FileStream(strFileIn, FileMode.Open, FileAccess.Read)
            ReDim oBinFrom(nFrom.Length)

            ' The whole template is held in memory so that markers can be overwritten in place
            ' before the buffer is written out as the new file.
            nFrom.Read(oBinFrom, 0, nFrom.Length)

            nFrom.Close()

            ' Scanning starts at byte 15000, so markers in the first 15000 bytes are never
            ' replaced. The upper bound leaves room to read nStartFrom + 3 without leaving the
            ' buffer.
            For nStartFrom = 15000 To oBinFrom.Length - 4
                ' A candidate marker starts with one of B, C, E, I, R, L, N or P and has a hyphen
                ' three bytes later, as in "E01-".
                If ChrW(oBinFrom(nStartFrom + 3)) = "-" And (ChrW(oBinFrom(nStartFrom)) = "B" Or ChrW(oBinFrom(nStartFrom)) = "C" Or ChrW(oBinFrom(nStartFrom)) = "E" Or ChrW(oBinFrom(nStartFrom)) = "E" Or ChrW(oBinFrom(nStartFrom)) = "I" Or _
                    ChrW(oBinFrom(nStartFrom)) = "R" Or ChrW(oBinFrom(nStartFrom)) = "L" Or ChrW(oBinFrom(nStartFrom)) = "N" Or ChrW(oBinFrom(nStartFrom)) = "P") Then
                    ' Codes 48 to 57 are the ASCII digits 0 to 9, so both middle bytes must be
                    ' digits: "E01-" passes, "EA1-" does not.
                    If ChrW(oBinFrom(nStartFrom + 3)) = "-" And Asc(ChrW(oBinFrom(nStartFrom + 1))) > 47 And Asc(ChrW(oBinFrom(nStartFrom + 1))) < 58 And Asc(ChrW(oBinFrom(nStartFrom + 2))) > 47 And Asc(ChrW(oBinFrom(nStartFrom + 2))) < 58 Then

                        nindFrom = nStartFrom

                        nEndFrom = nStartFrom

                        strFind = ""

                        ' Collects text up to, but not including, the next ")", which closes a PDF
                        ' literal string. If no ")" follows, the index runs past the buffer and
                        ' the resulting exception goes to the outer Catch.
                        While ChrW(oBinFrom(nEndFrom)) <> ")"
                            strFind = strFind & ChrW(oBinFrom(nEndFrom))
                            nEndFrom += 1
                        End While
                        ' nindTo is the index of the ")", so nindTo - nindFrom is the marker's
                        ' full length in bytes.
                        nindTo = nEndFrom
                        ' Only the four-byte key is kept for the lookup. For "E01-XXXXXX" the key
                        ' is "E01-", while the length passed on stays 10.
                        If (strFind.Length > 4) Then
                            strFind = strFind.Substring(0, 4)
                        End If

                        ' PdfSostituisciTesto gets every form value, the data fetched above, the
                        ' key and the span length, and returns the text to write at the marker;
                        ' that text is held in strDatpag.
                        strDatpag = PdfSostituisciTesto(nAnno, nMese, lNum, stredBanc1, stredBanc2, bckImpnonsol, strRagSoc, stredCferede, stredIderede, stredEuff, stredEatto, bckErede, stredEtrib, stredErate, stredEanno, stredEdeb, stredEcred, strlbEtotdeb, strlbEtotcred, strlbEsaldo, stredIsede, stredItrib, stredImatr, stredIannoDA, stredIannoA, stredIdeb, stredIcred, strlbItotdeb, strlbItotcred, strlbIsaldo, stredRreg, stredRtrib, stredRrate, stredRanno, stredRdeb, stredRcred, strlbRtotdeb, strlbRtotcred, strlbRsaldo, stredLente, bckLrav, bckLvar, bckLacc, bckLsaldo, stredLimm, stredLtrib, stredLrate, stredLanno, stredLdeb, stredLcred, strlbLtotdeb, strlbLtotcred, strlbLsaldo, stredLdetr, stredNsede, stredNnumpos, stredNcc, stredNnum, stredNcaus, stredNdeb, stredNcred, strlbNtotdeb, strlbNtotcred, strlbNsaldo, stredPente, stredPsede, stredPtrib, stredPpos, stredPannoDA, stredPannoA, stredPdeb, stredPcred, strlbPtotdeb, strlbPtotcred, strlbPsaldo, strlbTotale, stredFirma, strckErede, stredDatpag, stredAbi, stredCab, stredCcbon, stredAbibon, stredCabbon, strRagSoc1, stredIcf, strRagSoc2, _
                            stredFisc, stredRdett, stredRcausali, stredRern, strlbRetot, strlbRecomp, stredIdenom, stredImgen, strFind, nindTo - nindFrom, strIOperatore)

                        nConta = nindFrom
                        ' ASCII encoding writes one byte per character and turns any non-ASCII
                        ' character into "?", so the byte count equals the string length.
                        oBinTo = System.Text.Encoding.ASCII.GetBytes((strDatpag.ToCharArray))
                        For nConta = 0 To oBinTo.Length - 1
                            ' Writes over the marker starting at its first byte; bytes past the
                            ' end of the returned text keep their template values. The buffer
                            ' never changes size, so every byte position in the PDF stays where it
                            ' was.
                            oBinFrom(nindFrom + nConta) = oBinTo(nConta)
                        Next


                    End If
                End If
            Next
            ' CreateNew relies on the earlier delete of any existing output file.
            nFrom = New FileStream(strFileOut, FileMode.CreateNew)
            ' Writes the entire modified buffer as the new PDF.
            nFrom.Write(oBinFrom, 0, oBinFrom.Length)
            nFrom.Flush()

            nFrom.Close()

            ' The SHOW_FILE: event carries the output path to the listener, which is expected to
            ' present the file.
            ThrowRemoteEvent(New NTSEventArgs("SHOW_FILE:", strFileOut))
            ' True is returned only on this path, after the file has been written and announced.
            Return True
        Catch Err As Exception
            ' Same error rule as in the other methods: either rethrow, or post the error and fall
            ' through to return False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            ' Closes the stream if the failure came after it was opened and the error was not
            ' rethrown.
            If nFrom IsNot Nothing Then nFrom.Close()
        End Try
    End Function
    ' Impostazione banca ditta corrente.
    Public Overridable Function ImpostaBancaDitta() As Boolean
        ' Loads bank settings for strDittaCorrente through oCldGest, passing the class fields
        ' lAbi, lCab, strBanc1, strBanc2, lAbibon, lCabbon, strCcbon and nCodbanc. The method has
        ' no Return, so it yields the Boolean default, False.
        Try
            oCldGest.ImpostaBancaDitta(strDittaCorrente, lAbi, lCab, strBanc1, strBanc2, lAbibon, lCabbon, strCcbon, nCodbanc)
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Function
    ''' <summary>
    ''' Sets strCaption to the heading that oCldGest.IntestazioneDitta returns for strDittaCorrente.
    ''' Errors follow the same rethrow-or-post rule as the other methods.
    ''' </summary>
    Public Overridable Function IntestazioneDitta() As Boolean
        Try
            strCaption = oCldGest.IntestazioneDitta(strDittaCorrente)
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Function
End Class
