' Persists one accounting registration, identified by company, registration date and number, as a
' single database transaction, and checks its numbering against the counters. Two shorter Salva
' overloads each add one trailing False argument and forward to the longest overload. Every Salva
' overload first offers the call to a custom implementation through
' CLN__STD.CheckInvokeCustomFunction. If none takes it, the longest overload reserves and checks
' protocol and document numbers, removes the stored rows for updates and deletions, rewrites the
' rows and the linked commessa data, and invalidates the VAT settlement where needed. Salva_Pers
' is an overridable hook that runs inside the same transaction, just before the commit.
Imports System.Data.Common

Partial Public Class CLDCGPRIN

    Inherits CLD__BASE

#Region "Salva"

    ''' --------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Metodo Salva 
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' --------------------------------------------------------------------------------------------------------------------------------
    Public Overridable Function Salva(ByVal strDitta As String, ByRef ds As DataSet, ByVal strState As String, _
                       ByVal strDatreg As String, ByVal lNumreg As Int32, ByVal nIvaDiff As Integer, _
                       ByVal bRegistrazIva As Boolean, ByVal strPnint As String, ByVal lConto As Int32, _
                       ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Int32, _
                       ByVal lModuliAbilitatiDitta As Integer, ByRef dttTprin As DataTable, _
                       ByVal bProfessionista As Boolean, ByVal bRitenute As Boolean, ByVal bCespiti As Boolean, _
                       ByVal strMargine As String, ByVal bNoGiroContiSospesi As Boolean, ByVal bGiroAutom As Boolean, _
                       ByVal lCurContiva2 As Int32, ByVal strSegnoContiva2 As String, ByVal strTregiva2 As String, _
                       ByVal nRegiva2 As Int32, ByVal lNumpro2 As Int32, ByVal strAlfpro2 As String, ByVal strObbnpro As String, _
                       ByVal bForzaProt1 As Boolean, ByVal bForzaProt2 As Boolean, _
                       ByVal dTiporelProtNum As Integer, ByVal dTiporelProtNum2 As Integer, _
                       ByVal strTregiva1 As String, ByVal nRegiva1 As Int32, ByVal strAlfpro1 As String, ByVal lNumpro1 As Int32, _
                       ByVal strObbndoc As String, ByVal bConfnumdoc As Boolean, ByVal strAlfdoc As String, ByVal lNumdoc As Int32, _
                       ByVal strDescauc As String, ByVal nCodCcos As Int32, ByRef strError As String, _
                       ByVal bCa2 As Boolean, ByVal bGestPrincomp As Boolean, ByVal lContoClientiCRB As Int32) As Boolean
        ' Entry overload that adds no logic of its own: after the custom-function check it
        ' delegates to the overload that also takes bNoDelRkIvaDiCassa.
        Try

            Dim lResult As Object = Nothing
            ' Holds 45 slots, indexes 0 to 44, in the exact order of the method's parameters, so
            ' that a custom implementation can read each argument by its position.
            Dim oParams(44) As Object

            oParams(0) = strDitta
            oParams(1) = ds
            oParams(2) = strState
            oParams(3) = strDatreg
            oParams(4) = lNumreg
            oParams(5) = nIvaDiff
            oParams(6) = bRegistrazIva
            oParams(7) = strPnint
            oParams(8) = lConto
            oParams(9) = nAnnpar
            oParams(10) = strAlfpar
            oParams(11) = lNumpar
            oParams(12) = lModuliAbilitatiDitta
            oParams(13) = dttTprin
            oParams(14) = bProfessionista
            oParams(15) = bRitenute
            oParams(16) = bCespiti
            oParams(17) = strMargine
            oParams(18) = bNoGiroContiSospesi
            oParams(19) = bGiroAutom
            oParams(20) = lCurContiva2
            oParams(21) = strSegnoContiva2
            oParams(22) = strTregiva2
            oParams(23) = nRegiva2
            oParams(24) = lNumpro2
            oParams(25) = strAlfpro2
            oParams(26) = strObbnpro
            oParams(27) = bForzaProt1
            oParams(28) = bForzaProt2
            oParams(29) = dTiporelProtNum
            oParams(30) = dTiporelProtNum2
            oParams(31) = strTregiva1
            oParams(32) = nRegiva1
            oParams(33) = strAlfpro1
            oParams(34) = lNumpro1
            oParams(35) = strObbndoc
            oParams(36) = bConfnumdoc
            oParams(37) = strAlfdoc
            oParams(38) = lNumdoc
            oParams(39) = strDescauc
            oParams(40) = nCodCcos
            oParams(41) = strError
            oParams(42) = bCa2
            oParams(43) = bGestPrincomp
            oParams(44) = lContoClientiCRB

            ' The ArrayList is handed over by reference, so a custom implementation can write new
            ' values back into its slots.
            Dim oArrayParametri As New ArrayList(oParams)

            ' When this returns True a custom implementation has handled the call, and lResult
            ' holds its outcome.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, oArrayParametri, lResult) = True Then
                ' Copies the ByRef arguments back from their slots: ds from index 1, dttTprin from
                ' index 13 and strError from index 41. These indexes must follow any change to the
                ' order of the oParams slots.
                ds = oArrayParametri(1)
                dttTprin = oArrayParametri(13)
                strError = CLN__STD.NTSCStr(oArrayParametri(41))
                ' lResult is declared as Object and is converted implicitly to the Boolean return
                ' type.
                Return lResult
            End If

            'aggiunge bNoDelRkIvaDiCassa = false
            Return Salva(strDitta, _
                         ds, _
                         strState, _
                         strDatreg, _
                         lNumreg, _
                         nIvaDiff, _
                         bRegistrazIva, _
                         strPnint, _
                         lConto, _
                         nAnnpar, _
                         strAlfpar, _
                         lNumpar, _
                         lModuliAbilitatiDitta, _
                         dttTprin, _
                         bProfessionista, _
                         bRitenute, _
                         bCespiti, _
                         strMargine, _
                         bNoGiroContiSospesi, _
                         bGiroAutom, _
                         lCurContiva2, _
                         strSegnoContiva2, _
                         strTregiva2, _
                         nRegiva2, _
                         lNumpro2, _
                         strAlfpro2, _
                         strObbnpro, _
                         bForzaProt1, _
                         bForzaProt2, _
                         dTiporelProtNum, _
                         dTiporelProtNum2, _
                         strTregiva1, _
                         nRegiva1, _
                         strAlfpro1, _
                         lNumpro1, _
                         strObbndoc, _
                         bConfnumdoc, _
                         strAlfdoc, _
                         lNumdoc, _
                         strDescauc, _
                         nCodCcos, _
                         strError, _
                         bCa2, _
                         bGestPrincomp, _
                         lContoClientiCRB, _
                         False)

        Catch ex As Exception
            ' Any exception is wrapped in an NTSException through CLN__STD.GestError, so callers
            ' only see that one exception type.
            Throw New NTSException(CLN__STD.GestError(ex, Me))
        End Try
    End Function
    Public Overridable Function Salva(ByVal strDitta As String, ByRef ds As DataSet, ByVal strState As String, _
                        ByVal strDatreg As String, ByVal lNumreg As Int32, ByVal nIvaDiff As Integer, _
                        ByVal bRegistrazIva As Boolean, ByVal strPnint As String, ByVal lConto As Int32, _
                        ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Int32, _
                        ByVal lModuliAbilitatiDitta As Integer, ByRef dttTprin As DataTable, _
                        ByVal bProfessionista As Boolean, ByVal bRitenute As Boolean, ByVal bCespiti As Boolean, _
                        ByVal strMargine As String, ByVal bNoGiroContiSospesi As Boolean, ByVal bGiroAutom As Boolean, _
                        ByVal lCurContiva2 As Int32, ByVal strSegnoContiva2 As String, ByVal strTregiva2 As String, _
                        ByVal nRegiva2 As Int32, ByVal lNumpro2 As Int32, ByVal strAlfpro2 As String, ByVal strObbnpro As String, _
                        ByVal bForzaProt1 As Boolean, ByVal bForzaProt2 As Boolean, _
                        ByVal dTiporelProtNum As Integer, ByVal dTiporelProtNum2 As Integer, _
                        ByVal strTregiva1 As String, ByVal nRegiva1 As Int32, ByVal strAlfpro1 As String, ByVal lNumpro1 As Int32, _
                        ByVal strObbndoc As String, ByVal bConfnumdoc As Boolean, ByVal strAlfdoc As String, ByVal lNumdoc As Int32, _
                        ByVal strDescauc As String, ByVal nCodCcos As Int32, ByRef strError As String, _
                        ByVal bCa2 As Boolean, ByVal bGestPrincomp As Boolean, ByVal lContoClientiCRB As Int32, _
                        ByVal bNoDelRkIvaDiCassa As Boolean) As Boolean
        ' Middle overload: it has the same shape as the one above, with 46 slots, and forwards
        ' False for bModDII.
        Try

            Dim lResult As Object = Nothing
            ' Slot 45 carries bNoDelRkIvaDiCassa. Slots 0 to 44 keep the same positions as in the
            ' shorter overload, so the write-back indexes 1, 13 and 41 stay valid.
            Dim oParams(45) As Object

            oParams(0) = strDitta
            oParams(1) = ds
            oParams(2) = strState
            oParams(3) = strDatreg
            oParams(4) = lNumreg
            oParams(5) = nIvaDiff
            oParams(6) = bRegistrazIva
            oParams(7) = strPnint
            oParams(8) = lConto
            oParams(9) = nAnnpar
            oParams(10) = strAlfpar
            oParams(11) = lNumpar
            oParams(12) = lModuliAbilitatiDitta
            oParams(13) = dttTprin
            oParams(14) = bProfessionista
            oParams(15) = bRitenute
            oParams(16) = bCespiti
            oParams(17) = strMargine
            oParams(18) = bNoGiroContiSospesi
            oParams(19) = bGiroAutom
            oParams(20) = lCurContiva2
            oParams(21) = strSegnoContiva2
            oParams(22) = strTregiva2
            oParams(23) = nRegiva2
            oParams(24) = lNumpro2
            oParams(25) = strAlfpro2
            oParams(26) = strObbnpro
            oParams(27) = bForzaProt1
            oParams(28) = bForzaProt2
            oParams(29) = dTiporelProtNum
            oParams(30) = dTiporelProtNum2
            oParams(31) = strTregiva1
            oParams(32) = nRegiva1
            oParams(33) = strAlfpro1
            oParams(34) = lNumpro1
            oParams(35) = strObbndoc
            oParams(36) = bConfnumdoc
            oParams(37) = strAlfdoc
            oParams(38) = lNumdoc
            oParams(39) = strDescauc
            oParams(40) = nCodCcos
            oParams(41) = strError
            oParams(42) = bCa2
            oParams(43) = bGestPrincomp
            oParams(44) = lContoClientiCRB
            oParams(45) = bNoDelRkIvaDiCassa

            Dim oArrayParametri As New ArrayList(oParams)

            ' The method looked up here is this 46-parameter overload, so a custom implementation
            ' is matched to this exact signature.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, oArrayParametri, lResult) = True Then
                ds = oArrayParametri(1)
                dttTprin = oArrayParametri(13)
                strError = CLN__STD.NTSCStr(oArrayParametri(41))
                Return lResult
            End If

            'aggiunge bModdii = false
            Return Salva(strDitta, _
                         ds, _
                         strState, _
                         strDatreg, _
                         lNumreg, _
                         nIvaDiff, _
                         bRegistrazIva, _
                         strPnint, _
                         lConto, _
                         nAnnpar, _
                         strAlfpar, _
                         lNumpar, _
                         lModuliAbilitatiDitta, _
                         dttTprin, _
                         bProfessionista, _
                         bRitenute, _
                         bCespiti, _
                         strMargine, _
                         bNoGiroContiSospesi, _
                         bGiroAutom, _
                         lCurContiva2, _
                         strSegnoContiva2, _
                         strTregiva2, _
                         nRegiva2, _
                         lNumpro2, _
                         strAlfpro2, _
                         strObbnpro, _
                         bForzaProt1, _
                         bForzaProt2, _
                         dTiporelProtNum, _
                         dTiporelProtNum2, _
                         strTregiva1, _
                         nRegiva1, _
                         strAlfpro1, _
                         lNumpro1, _
                         strObbndoc, _
                         bConfnumdoc, _
                         strAlfdoc, _
                         lNumdoc, _
                         strDescauc, _
                         nCodCcos, _
                         strError, _
                         bCa2, _
                         bGestPrincomp, _
                         lContoClientiCRB, _
                         bNoDelRkIvaDiCassa, _
                         False)
        Catch ex As Exception
            ' Exceptions raised by the forwarded call pass through this Catch as well, and so are
            ' wrapped a second time.
            Throw New NTSException(CLN__STD.GestError(ex, Me))
        End Try
    End Function

    ''' <summary>
    ''' Overload that does the work. Its strState value "N" means insert, "U" means update and "D"
    ''' means delete. Every failure path rolls back the open transaction and returns False, with
    ''' strError carrying a short code where the code sets one.
    ''' </summary>
    Public Overridable Function Salva(ByVal strDitta As String, ByRef ds As DataSet, ByVal strState As String _
                        , ByVal strDatreg As String, ByVal lNumreg As Int32, ByVal nIvaDiff As Integer, _
                        ByVal bRegistrazIva As Boolean, ByVal strPnint As String, ByVal lConto As Int32, _
                        ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Int32, _
                        ByVal lModuliAbilitatiDitta As Integer, ByRef dttTprin As DataTable, _
                        ByVal bProfessionista As Boolean, ByVal bRitenute As Boolean, ByVal bCespiti As Boolean, _
                        ByVal strMargine As String, ByVal bNoGiroContiSospesi As Boolean, ByVal bGiroAutom As Boolean, _
                        ByVal lCurContiva2 As Int32, ByVal strSegnoContiva2 As String, ByVal strTregiva2 As String, _
                        ByVal nRegiva2 As Int32, ByVal lNumpro2 As Int32, ByVal strAlfpro2 As String, ByVal strObbnpro As String, _
                        ByVal bForzaProt1 As Boolean, ByVal bForzaProt2 As Boolean, _
                        ByVal dTiporelProtNum As Integer, ByVal dTiporelProtNum2 As Integer, _
                        ByVal strTregiva1 As String, ByVal nRegiva1 As Int32, ByVal strAlfpro1 As String, ByVal lNumpro1 As Int32, _
                        ByVal strObbndoc As String, ByVal bConfnumdoc As Boolean, ByVal strAlfdoc As String, ByVal lNumdoc As Int32, _
                        ByVal strDescauc As String, ByVal nCodCcos As Int32, ByRef strError As String, _
                        ByVal bCa2 As Boolean, ByVal bGestPrincomp As Boolean, ByVal lContoClientiCRB As Int32, _
                        ByVal bNoDelRkIvaDiCassa As Boolean, ByVal bModDII As Boolean) As Boolean

        ' Holds the outcome of AggiornaReg.
        Dim Result As Boolean
        Dim dbConn As DbConnection

        Dim dttPriIva As DataTable
        Dim strSQL As String = ""
        Dim strLog As String = ""
        Dim strLogKey As String = ""

        ' Receives the number that AggNuma returns. It is compared with the number the caller
        ' expects, to detect a counter that has moved.
        Dim nTmpNewNum As Int32 = 0

        ' Created up front so that dttPriIva is never Nothing, even when the VAT query below does
        ' not run.
        dttPriIva = New DataTable

        Try
            Dim lResult As Object = Nothing
            ' Slots 45 and 46 carry bNoDelRkIvaDiCassa and bModDII. The lower slots match the
            ' other overloads, so the same write-back indexes apply.
            Dim oParams(46) As Object

            oParams(0) = strDitta
            oParams(1) = ds
            oParams(2) = strState
            oParams(3) = strDatreg
            oParams(4) = lNumreg
            oParams(5) = nIvaDiff
            oParams(6) = bRegistrazIva
            oParams(7) = strPnint
            oParams(8) = lConto
            oParams(9) = nAnnpar
            oParams(10) = strAlfpar
            oParams(11) = lNumpar
            oParams(12) = lModuliAbilitatiDitta
            oParams(13) = dttTprin
            oParams(14) = bProfessionista
            oParams(15) = bRitenute
            oParams(16) = bCespiti
            oParams(17) = strMargine
            oParams(18) = bNoGiroContiSospesi
            oParams(19) = bGiroAutom
            oParams(20) = lCurContiva2
            oParams(21) = strSegnoContiva2
            oParams(22) = strTregiva2
            oParams(23) = nRegiva2
            oParams(24) = lNumpro2
            oParams(25) = strAlfpro2
            oParams(26) = strObbnpro
            oParams(27) = bForzaProt1
            oParams(28) = bForzaProt2
            oParams(29) = dTiporelProtNum
            oParams(30) = dTiporelProtNum2
            oParams(31) = strTregiva1
            oParams(32) = nRegiva1
            oParams(33) = strAlfpro1
            oParams(34) = lNumpro1
            oParams(35) = strObbndoc
            oParams(36) = bConfnumdoc
            oParams(37) = strAlfdoc
            oParams(38) = lNumdoc
            oParams(39) = strDescauc
            oParams(40) = nCodCcos
            oParams(41) = strError
            oParams(42) = bCa2
            oParams(43) = bGestPrincomp
            oParams(44) = lContoClientiCRB
            oParams(45) = bNoDelRkIvaDiCassa
            oParams(46) = bModDII

            Dim oArrayParametri As New ArrayList(oParams)

            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, oArrayParametri, lResult) = True Then
                ds = oArrayParametri(1)
                dttTprin = oArrayParametri(13)
                strError = CLN__STD.NTSCStr(oArrayParametri(41))
                Return lResult
            End If

            'Calcolo e assegnazione progressivo riga di prinot
            'Partendo dall'ultimo progressivo riga dei pagamenti, anzichè sempre da -5
            'Per risolvere il problema del riporto con conto sospeso di un pagamento
            'cancellato e ricreato automaticamente al giro di conti dal pagamento che è
            'stato cancellato
            gnCrighe = 0

            ' Builds the activity-log key as SQL-quoted company, SQL date and registration number
            ' joined by commas. It is only used by ScriviActLog below.
            strLogKey = CLN__STD.CStrSQL(strDitta) & "," & CLN__STD.CDataSQL(strDatreg) & "," & lNumreg.ToString

            ' One connection serves all the work below. Each helper that receives dbConn works in
            ' the transaction opened on the next line.
            dbConn = ApriDB()

            ' From here on, every early Return False is preceded by a rollback, so no partial
            ' registration is left behind.
            ApriTrans(dbConn)

            'Qui mi sembra più corretto chiamare il metodo AggNuma singolarmente 
            If strObbnpro = "S" And strState = "N" And bForzaProt1 = False And strTregiva1.Trim <> "" And dTiporelProtNum <> 1 Then
                ' Applies only to new registrations that require a protocol number and that have
                ' no forced protocol. The counter key joins the register type, the alphabetic
                ' prefix and the register number padded to three digits. For example, "V", "A" and
                ' 7 give "VA007", because Right("000" & 7, 3) is "007". For a register number of
                ' 1234 the padding keeps only "234".
                nTmpNewNum = AggNuma(strDitta, "P", strTregiva1 & strAlfpro1 & Right("000" & nRegiva1, 3).ToString, CLN__STD.NTSCDate(strDatreg).Year, lNumpro1, True, True, strError, dbConn)
                ' A result of 0, or a number other than lNumpro1, means the counter no longer
                ' matches what the user was shown. The save is then refused rather than written
                ' with a different protocol.
                If nTmpNewNum = 0 Or nTmpNewNum <> lNumpro1 Then
                    If IsInTrans Then AnnullaTrans()
                    ' Overwrites whatever AggNuma put into strError with a fixed code that the
                    ' caller can recognise.
                    strError = "NUMPRO1_N:"
                    Return False
                End If
            End If

            ' Same check for the second VAT register, using the strTregiva2, strAlfpro2, nRegiva2
            ' and lNumpro2 values and the error code "NUMPRO2_N:".
            If strObbnpro = "S" And strState = "N" And bForzaProt2 = False And strTregiva2.Trim <> "" And dTiporelProtNum2 <> 1 Then
                nTmpNewNum = AggNuma(strDitta, "P", strTregiva2 & strAlfpro2 & Right("000" & nRegiva2, 3).ToString, CLN__STD.NTSCDate(strDatreg).Year, lNumpro2, True, True, strError, dbConn)
                If nTmpNewNum = 0 Or nTmpNewNum <> lNumpro2 Then
                    If IsInTrans Then AnnullaTrans()
                    strError = "NUMPRO2_N:"
                    Return False
                End If
            End If

            ' Document-number confirmation for new registrations. It runs only when a document
            ' number is required and the caller asks for it to be confirmed.
            If strObbndoc = "S" And bConfnumdoc = True And strState = "N" Then
                ' It is limited to registers of type "S" or "V" on either of the two VAT
                ' registers.
                If strTregiva1 = "S" Or strTregiva1 = "V" Or strTregiva2 = "S" Or strTregiva2 = "V" Then
                    nTmpNewNum = LegNuma(strDitta, "A", strAlfdoc, CLN__STD.NTSCDate(strDatreg).Year, True, dbConn)
                    ' The counter of type "A" is keyed by the document prefix and the year of the
                    ' registration date. As with protocols, the save only goes on when the
                    ' returned number equals lNumdoc.
                    nTmpNewNum = AggNuma(strDitta, "A", strAlfdoc, CLN__STD.NTSCDate(strDatreg).Year, lNumdoc, True, True, strError, dbConn)
                    If nTmpNewNum = 0 Or nTmpNewNum <> lNumdoc Then
                        If IsInTrans Then AnnullaTrans()
                        strError = "NUMDOCNEW:"
                        Return False
                    End If
                End If
            End If

            ' Updates and deletions are logged before any row is removed. Insertions are not
            ' logged here.
            If strState <> "N" Then
                'Gestione del log
                If strState = "U" Then strLog = oApp.Tr(Me, 128058230963134958, "Modifica registrazione di Prima Nota n°|" & lNumreg.ToString & "| del |" & CLN__STD.NTSCDate(strDatreg).ToShortDateString & "|")
                ' The texts go through oApp.Tr with fixed numeric identifiers. When strState is
                ' neither "U" nor "D", strLog stays empty and is still written.
                If strState = "D" Then strLog = oApp.Tr(Me, 128058231108772074, "Cancellaz. registrazione di Prima Nota n°|" & lNumreg.ToString & "| del |" & CLN__STD.NTSCDate(strDatreg).ToShortDateString & "|")
                ' Logs against the "prinot" table under the key built above.
                ScriviActLog(strDitta, "BSCGPRIN", "prinot", "prinot", strLogKey, "M", "D", strLog)
            End If

            ' For updates and deletions, the dependent data of each enabled area is deleted first,
            ' then the main rows. The first helper that fails stops the save and rolls everything
            ' back.
            If strState <> "N" Then
                If bProfessionista Then
                    If DeleteRegProfess(strDitta, strDatreg, lNumreg, dbConn) = False Then
                        If IsInTrans() = True Then
                            AnnullaTrans()
                        End If
                        Return False
                    End If
                End If
                If bRitenute Then
                    If DeleteRegRitenute(strDitta, strDatreg, lNumreg, dbConn) = False Then
                        If IsInTrans() = True Then
                            AnnullaTrans()
                        End If
                        Return False
                    End If
                End If
                ' The margin data takes part whenever strMargine is anything other than "N".
                If strMargine <> "N" Then
                    ' The IIf passes True for an update and False for a deletion, so the helper
                    ' can tell whether the registration will be rewritten.
                    If DeleteRegMargine(strDitta, IIf(strState = "U", True, False), strDatreg, lNumreg, dbConn) = False Then
                        If IsInTrans() = True Then
                            AnnullaTrans()
                        End If
                        Return False
                    End If
                End If
                If bCespiti Then
                    ' The modify flag sits in a different position here than in DeleteRegMargine,
                    ' after the registration number.
                    If DeleteRegCespiti(strDitta, strDatreg, lNumreg, IIf(strState = "U", True, False), dbConn) = False Then
                        If IsInTrans() = True Then
                            AnnullaTrans()
                        End If
                        Return False
                    End If
                End If
                ' Removes the main registration rows. It receives the partita fields, the CRB
                ' customer account and the two trailing flags that the shorter Salva overloads
                ' default to False.
                If DeleteReg(dbConn, strDitta, ds, strDatreg, lNumreg, IIf(strState = "U", True, False), bRegistrazIva, nIvaDiff, strPnint, lConto, nAnnpar, strAlfpar, lNumpar, bGestPrincomp, lContoClientiCRB, bNoDelRkIvaDiCassa, bModDII) = False Then
                    If IsInTrans() = True Then
                        AnnullaTrans()
                    End If
                    Return False
                End If
            End If

            ' Bit 128 of the company's enabled-module mask, or the bCa2 flag, turns on the update
            ' of the commessa progress data.
            If (lModuliAbilitatiDitta And 128) <> 0 Or bCa2 Then
                ' When ds holds a PRIANA2 table, that table is used in place of PRIANA.
                If ds.Tables.Contains("PRIANA2") Then
                    Dim dttTmpCommessa As DataTable = New DataTable
                    ' Works on a copy so that the renaming below does not touch the table inside
                    ' ds.
                    dttTmpCommessa = ds.Tables("PRIANA2").Copy
                    ' Renamed before the prefix loop, so the column reaches AggProeseb as
                    ' pa_pmtaskid. If pa2_idwbs is absent, the indexer returns Nothing and this
                    ' line throws. The outer Catch then rolls back and rethrows.
                    dttTmpCommessa.Columns("pa2_idwbs").ColumnName = "pa2_pmtaskid" 'May 2020 - Deprecizione task in favore delle WBS riconfiguro l'oggetto task 
                    ' Maps every "pa2_" column to the "pa_" name that AggProeseb is given for
                    ' PRIANA. For example, pa2_conto becomes pa_conto, while columns without the
                    ' prefix keep their names.
                    For Each col As DataColumn In dttTmpCommessa.Columns
                        If col.ColumnName.StartsWith("pa2_") Then
                            col.ColumnName = "pa_" & col.ColumnName.Substring(4)
                        End If
                    Next
                    ' Called for every state, including "N" and "D", with strState passed through.
                    If Not AggProeseb("BNCGPRIN", dbConn, strDitta, strDatreg, lNumreg, dttTmpCommessa, strState) Then
                        If IsInTrans() = True Then
                            AnnullaTrans()
                        End If
                        Return False
                    End If
                Else
                    ' Without PRIANA2, the PRIANA table is passed as it is.
                    If Not AggProeseb("BNCGPRIN", dbConn, strDitta, strDatreg, lNumreg, ds.Tables("PRIANA"), strState) Then
                        If IsInTrans() = True Then
                            AnnullaTrans()
                        End If
                        Return False
                    End If
                End If
            End If

            ' The commessa rows of the old registration are removed after AggProeseb has run, not
            ' before it.
            If strState <> "N" Then
                If bCa2 Then
                    ' When both bCa2 and bit 128 are set, only DeleteRegCA2 runs, because the two
                    ' deletions are exclusive.
                    If DeleteRegCA2(dbConn, strDitta, strDatreg, lNumreg) = False Then
                        If IsInTrans() = True Then
                            AnnullaTrans()
                        End If
                        Return False
                    End If
                Else
                    ' DeleteRegCIPM runs only when bCa2 is False and module bit 128 is enabled.
                    If (lModuliAbilitatiDitta And 128) <> 0 Then
                        If DeleteRegCIPM(dbConn, strDitta, strDatreg, lNumreg) = False Then
                            If IsInTrans() = True Then
                                AnnullaTrans()
                            End If
                            Return False
                        End If
                    End If
                End If
            End If

            'Scrittura delle registrazioni da inserire/modificare
            If strState <> "D" Then
                'aggiunto parametro bModDII
                Result = AggiornaReg(dbConn, strDitta, ds, strDatreg, lNumreg, bRegistrazIva, IIf(strState = "N", True, False), dttTprin, strPnint, bProfessionista, bRitenute, bCespiti, strMargine, bNoGiroContiSospesi, bGiroAutom, lModuliAbilitatiDitta, lCurContiva2, strSegnoContiva2, strTregiva2, nRegiva2, lNumpro2, strAlfpro2, nIvaDiff, strDescauc, nCodCcos, strError, bCa2, bGestPrincomp, lContoClientiCRB, bModDII)
                ' A failed write is rolled back together with the deletions above, so an update
                ' never leaves the old registration removed without its replacement.
                If Result = False Then
                    If IsInTrans() = True Then
                        AnnullaTrans()
                    End If
                    Return False
                End If
                ' For VAT registrations, or when nIvaDiff is 2, the VAT settlement is invalidated
                ' for the registration date, but only when strPnint is "N".
                If bRegistrazIva Or nIvaDiff = 2 Then
                    If strPnint = "N" Then InvalidaLiqIVA(strDitta, strDatreg, dbConn)
                End If
                ' Registrations without VAT can still affect the settlement.
                If Not bRegistrazIva And strPnint = "N" Then
                    'è stata inserita anche la condizione su xx_tipmov
                    'dato che la causale dovrebbe essere sempre 
                    'e causali di costo o ricavo o con conto sospeso
                    If ds.Tables("PRINOT").Rows.Count > 0 AndAlso _
                       CLN__STD.NTSCStr(ds.Tables("PRINOT").Rows(0).Item("xx_tipmov")) = "X" Then

                        ' Looks for rows of this registration that carry a nonzero partita on an
                        ' account whose anagra type is not 'S'. It joins them to other prinot rows
                        ' of the same company, account, year, prefix and number, whose causale has
                        ' tb_tipmov 'C'.
                        strSQL = "SELECT prinot.pn_causale FROM prinot INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc " & _
                                 "INNER JOIN prinot as pnreg ON prinot.codditt = pnreg.codditt AND prinot.pn_conto = pnreg.pn_conto AND prinot.pn_annpar = pnreg.pn_annpar AND prinot.pn_alfpar = pnreg.pn_alfpar AND prinot.pn_numpar = pnreg.pn_numpar  INNER JOIN anagra ON pnreg.codditt = anagra.codditt AND pnreg.pn_conto = anagra.an_conto  WHERE pnreg.codditt = " & _
                                 CLN__STD.CStrSQL(strDitta) & " AND pnreg.pn_datreg = " & CLN__STD.CDataSQL(strDatreg) & " AND pnreg.pn_numreg = " & lNumreg.ToString & " AND pnreg.pn_numpar <> 0 AND an_tipo <> 'S' " & _
                                 " AND tabcauc.tb_tipmov = 'C'"

                        ' Runs on the company database through the same connection, so it sees the
                        ' rows that AggiornaReg has just written.
                        dttPriIva = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

                        'Causali di costo e ricavo
                        If dttPriIva.Rows.Count > 0 Then
                            ' Any matching row is enough to invalidate the settlement. When
                            ' nIvaDiff is 2 and the registration has no VAT, this can run after
                            ' the invalidation above.
                            InvalidaLiqIVA(strDitta, strDatreg, dbConn)
                        End If

                    End If


                End If
            End If

            ' The hook receives the same arguments except bNoDelRkIvaDiCassa and bModDII, plus the
            ' open connection. A False result rolls back the whole save.
            If Not Salva_Pers(strDitta, ds, strState, strDatreg, lNumreg, nIvaDiff, bRegistrazIva, strPnint, lConto, nAnnpar, strAlfpar, lNumpar, lModuliAbilitatiDitta, dttTprin, bProfessionista, bRitenute, bCespiti, strMargine, bNoGiroContiSospesi, bGiroAutom, lCurContiva2, strSegnoContiva2, strTregiva2, nRegiva2, lNumpro2, strAlfpro2, strObbnpro, bForzaProt1, bForzaProt2, dTiporelProtNum, dTiporelProtNum2, strTregiva1, nRegiva1, strAlfpro1, lNumpro1, strObbndoc, bConfnumdoc, strAlfdoc, lNumdoc, strDescauc, nCodCcos, strError, bCa2, bGestPrincomp, lContoClientiCRB, dbConn) Then
                If IsInTrans() = True Then
                    AnnullaTrans()
                End If
                Return False
            End If

            ' Commits only after every step has succeeded.
            ChiudiTrans()

            ' The connection is closed only on this success path.
            dbConn.Close()

            Return True
        Catch ex As Exception
            ' An exception at any stage undoes all the writes of this call.
            If IsInTrans() Then
                AnnullaTrans()
            End If
            ' Passes strSQL to GestError, so the error report carries the last VAT query built, or
            ' an empty string if none was built.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL))
        End Try
    End Function

    '-----Routine per diritti di copia
    Public Overridable Function Salva_Pers(ByVal strDitta As String, ByRef ds As DataSet, ByVal strState As String, _
                        ByVal strDatreg As String, ByVal lNumreg As Int32, ByVal nIvaDiff As Integer, _
                        ByVal bRegistrazIva As Boolean, ByVal strPnint As String, ByVal lConto As Int32, _
                        ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Int32, _
                        ByVal lModuliAbilitatiDitta As Integer, ByRef dttTprin As DataTable, _
                        ByVal bProfessionista As Boolean, ByVal bRitenute As Boolean, ByVal bCespiti As Boolean, _
                        ByVal strMargine As String, ByVal bNoGiroContiSospesi As Boolean, ByVal bGiroAutom As Boolean, _
                        ByVal lCurContiva2 As Int32, ByVal strSegnoContiva2 As String, ByVal strTregiva2 As String, _
                        ByVal nRegiva2 As Int32, ByVal lNumpro2 As Int32, ByVal strAlfpro2 As String, ByVal strObbnpro As String, _
                        ByVal bForzaProt1 As Boolean, ByVal bForzaProt2 As Boolean, _
                        ByVal dTiporelProtNum As Integer, ByVal dTiporelProtNum2 As Integer, _
                        ByVal strTregiva1 As String, ByVal nRegiva1 As Int32, ByVal strAlfpro1 As String, ByVal lNumpro1 As Int32, _
                        ByVal strObbndoc As String, ByVal bConfnumdoc As Boolean, ByVal strAlfdoc As String, ByVal lNumdoc As Int32, _
                        ByVal strDescauc As String, ByVal nCodCcos As Int32, ByRef strError As String, _
                        ByVal bCa2 As Boolean, ByVal bGestPrincomp As Boolean, ByVal lContoClientiCRB As Int32, _
                        ByRef dbConn As DbConnection) As Boolean
        ' Always returns True, so the save goes on unchanged unless a derived class overrides this
        ' hook.
        Try
            Salva_Pers = True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me))
        End Try
    End Function

    '-----Routine per cancellare le registrazioni originali.
    Public Overridable Function DeleteReg(ByRef dbConn As DbConnection, ByVal strDitta As String, _
                                          ByRef ds As DataSet, ByVal strDatreg As String, ByVal lNumreg As Int32, _
                                          ByVal bModifica As Boolean, ByVal bRegistrazIva As Boolean, _
                                          ByVal nIvaDiff As Integer, ByVal strPnint As String, ByVal lConto As Int32, _
                                          ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Int32, _
                                          ByVal bGestPrincomp As Boolean) As Boolean
        ' Short overload for callers that do not pass the CRB customer account.
        Try

            ' Forwards with 0 in the position where Salva passes lContoClientiCRB. Its result is
            ' returned as it is.
            Return DeleteReg(dbConn, strDitta, ds, strDatreg, lNumreg, bModifica, bRegistrazIva, nIvaDiff, strPnint, lConto, nAnnpar, strAlfpar, lNumpar, bGestPrincomp, 0)

        Catch ex As Exception
            ' Failures come back as an NTSException built by CLN__STD.GestError.
            Throw New NTSException(CLN__STD.GestError(ex, Me))
        End Try
    End Function
#End Region

End Class
