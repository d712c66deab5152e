' Business logic for a document-generation job that works on lead-based data: it creates
' opportunities and activities for the rows of a schedule table, writes or updates activities,
' checks a Word template before processing, builds a price format string, and manages the MAIMALL
' dataset. Every data access goes through oCldMaim, always passing strDittaCorrente. Errors go to
' GestError and are then either thrown as NTSException or raised as a remote event, depending on
' GestErrorCallThrow. Mai2Apri must run first: it sets dsMai2Shared, which Mai2Nuovo,
' Mai2Ripristina and Mai2Salva use, and it sets the bMai2HasChanges flag they update. The
' column-change handlers keep the unbound xx_nomedoc path in step with ma_nomf and ma_folder.
Option Strict Off
Option Explicit On

Imports System
Imports SytaVan.CLN__STD
Imports System.Data

Partial Public Class CLECRMAIM
	Inherits CLE__WORD
	
    ''' <summary>
    ''' For each dttScad row, inserts an opportunity (code xx_lcodoppo) and/or an activity (code
    ''' xx_lcodcract) for the lead in xx_lcodlead, depending on the two generation flags. It records
    ''' each generated code in the added columns xx_codoppo and xx_codcract, or 0 where generation
    ''' was skipped. It returns False as soon as a row has a zero code for a requested kind, leaving
    ''' the later rows unprocessed. The assignee for each insert is the lead's first owner when the
    ''' matching checkbox flag is set, otherwise the name passed in.
    ''' </summary>
    Public Overridable Function GeneraOpportunCract(ByVal bStawGeneraOpportun As Boolean, ByVal bStawGeneraCract As Boolean, _
                                          ByVal strElseTipocl As String, _
                                          ByVal bStawckRuolodest As Boolean, ByVal bStawckDestconruolo As Boolean, _
                                          ByVal strStawOp_Oggetto As String, ByVal strStawOp_Codart As String, ByVal lStawOp_Opinc As Integer, _
                                          ByVal nStawOp_Codperv As Integer, ByVal nStawOp_Codtopp As Integer, ByVal nStawOp_Codcamp As Integer, _
                                          ByVal strStawCa_Oggetto As String, ByVal nStawCa_Codtaco As Integer, ByVal strStawCa_Dataperv As String, ByVal dStawCa_Oraprev As Decimal, _
                                          ByVal lStawCa_Opincpr As Integer, ByVal lModuliDittaDitt As Integer, ByVal lModuliExtDittaDitt As Integer, _
                                          ByRef dttScad As DataTable, _
                                          ByVal bckTb_assopppro As Boolean, ByVal bckTb_assattpro As Boolean, _
                                          ByVal stredTb_opnomeinc As String, ByVal stredTb_capopincpr As String) As Boolean
		
        Dim dttCampPrinc As New DataTable
        Dim nSorgente As Integer, nLCodcopo As Integer
        Dim nCounter As Integer, lret As Integer
        Dim strOpnomeinc As String = ""
        Dim strCapopincpr As String = ""
        Dim oDs As DataSet = Nothing
		
        Try
			
            ' The result columns are added before the early exit, so callers always find them,
            ' even when nothing is generated.
            dttScad.Columns.Add("xx_codoppo")
            dttScad.Columns.Add("xx_codcract")
            dttScad.AcceptChanges()
			
            If Not bStawGeneraOpportun And Not bStawGeneraCract Then
                GeneraOpportunCract = True
                Exit Function
            End If
			
            ' strOpnomeinc and strCapopincpr are reassigned before each insert, so a value from an
            ' earlier row never reaches a later one.
            For nCounter = 0 To dttScad.Rows.Count - 1
				
                If bStawGeneraOpportun Then
                    If NTSCInt(dttScad.Rows(nCounter).Item("xx_lcodoppo")) = 0 Then
                        GeneraOpportunCract = False
                        Exit Function
                    Else
                        If bckTb_assopppro Then
                            oCldMaim.GetOpincaricato(strDittaCorrente, NTSCStr(dttScad.Rows(nCounter).Item("xx_lcodlead")), oDs)
                            If oDs.Tables("ACCLEAD").Rows.Count = 0 Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128974129965242582, "Generazione opportunità non effettuata! Nessun operatore incaricato primo proprietario del lead")))
                                dttScad.Rows(nCounter).Item("xx_codoppo") = 0
                                ' With no owning operator, the opportunity is skipped for this row
                                ' but the activity step still runs. In the activity step,
                                ' xx_lcodoppo is still passed as the linked opportunity.
                                GoTo ElaboraCract
                            Else
                                strOpnomeinc = NTSCStr(oDs.Tables("ACCLEAD").Rows(0).Item("opcr_opnome"))
                            End If
                        Else
                            strOpnomeinc = stredTb_opnomeinc
                        End If
						
                        oCldMaim.InsertIntoOpportun(strDittaCorrente, NTSCInt(dttScad.Rows(nCounter).Item("xx_lcodoppo")), _
                                                    NTSCInt(dttScad.Rows(nCounter).Item("xx_lcodlead")), strStawOp_Oggetto, strStawOp_Codart, lStawOp_Opinc, _
                                                    nStawOp_Codperv, nStawOp_Codtopp, nStawOp_Codcamp, lret, strOpnomeinc)
						
                        ' The generated code is copied from the planned code, so xx_codoppo equals
                        ' xx_lcodoppo only when the insert call was reached.
                        dttScad.Rows(nCounter).Item("xx_codoppo") = dttScad.Rows(nCounter).Item("xx_lcodoppo")
						
                    End If
                End If
				
ElaboraCract:
                If bStawGeneraCract Then
                    If NTSCInt(dttScad.Rows(nCounter).Item("xx_lcodcract")) = 0 Then
                        GeneraOpportunCract = False
                        Exit Function
                    Else
                        If bckTb_assattpro Then
                            oCldMaim.GetOpincaricato(strDittaCorrente, NTSCStr(dttScad.Rows(nCounter).Item("xx_lcodlead")), oDs)
                            If oDs.Tables("ACCLEAD").Rows.Count = 0 Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128974130001161682, "Generazione attività non effettuata! Nessun operatore incaricato primo proprietario del lead")))
                                dttScad.Rows(nCounter).Item("xx_codcract") = 0
                                ' Skips only this row's activity. The loop goes on with the next
                                ' row and the function can still return True.
                                Continue For
                            Else
                                strCapopincpr = NTSCStr(oDs.Tables("ACCLEAD").Rows(0).Item("opcr_opnome"))
                            End If
                        Else
                            strCapopincpr = stredTb_capopincpr
                        End If
						
                        oCldMaim.InsertIntoCract(strDittaCorrente, NTSCInt(dttScad.Rows(nCounter).Item("xx_lcodcract")), _
                                                 NTSCInt(dttScad.Rows(nCounter).Item("xx_lcodlead")), NTSCInt(dttScad.Rows(nCounter).Item("xx_lcodoppo")), _
                                                 strStawCa_Oggetto, nStawCa_Codtaco, strStawCa_Dataperv, dStawCa_Oraprev, lStawCa_Opincpr, _
                                                 NTSCStr(dttScad.Rows(nCounter).Item("xx_persona")), lret, strCapopincpr, strDtElabMaim)
						
                        dttScad.Rows(nCounter).Item("xx_codcract") = dttScad.Rows(nCounter).Item("xx_lcodcract")
                    End If
                End If
            Next nCounter
            GeneraOpportunCract = True
			
        Catch ex As Exception
            ' When GestErrorCallThrow is false, the error is reported as an event and the function
            ' falls out returning its default, False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Exit Function
        End Try
		
    End Function
		
    ''' <summary>
    ''' Looks up the lead linked to lConto and returns its le_conto. It returns 0 when no LEADS row
    ''' comes back, when the value is DBNull, and, through the default Integer result, after a
    ''' non-throwing error.
    ''' </summary>
    Public Overridable Function CercaContoDaLead(ByVal lConto As Integer) As Integer
		
        Dim oDs As DataSet = Nothing
        Try
            oCldMaim.CercaContoDaLead(strDittaCorrente, lConto, oDs)
            If oDs.Tables("LEADS").Rows.Count = 0 Then
                CercaContoDaLead = 0
                Exit Function
            End If
            If oDs.Tables("LEADS").Rows(0).Item("le_conto") Is DBNull.Value Then
                CercaContoDaLead = 0
                Exit Function
            End If
            CercaContoDaLead = NTSCInt(oDs.Tables("LEADS").Rows(0).Item("le_conto"))
			
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Exit Function
        End Try
		
    End Function
	
    ''' <summary>
    ''' Writes activities from dttTable according to xx_bnewcract: "-1" leaves the row alone, "0"
    ''' updates the existing activity xx_lcodcrac with lElseCodorgaOperat, and "1" inserts a new
    ''' one. Any other value is also ignored.
    ''' </summary>
    Public Overridable Function ScriviCract(ByRef dttTable As DataTable, _
                                            ByVal bckTb_assattpro As Boolean, ByVal stredTb_capopincpr As String) As Boolean
		
        Dim oDs As DataSet = Nothing, strCapopincpr As String = ""
        Dim nCounter As Integer
		
        Try
            ' When bStawScriviCractMaim is off, it returns the default False without touching the
            ' table.
            If Not bStawScriviCractMaim Then Exit Function
            ' The column is added only if missing, so a table already prepared by
            ' GeneraOpportunCract can be passed in.
            If Not dttTable.Columns.Contains("xx_codcract") Then dttTable.Columns.Add("xx_codcract")
            For nCounter = 0 To dttTable.Rows.Count - 1
                Select Case NTSCStr(dttTable.Rows(nCounter).Item("xx_bnewcract"))
                    Case "-1"
                    Case "0"
                        oCldMaim.UpdateCract(strDittaCorrente, lElseCodorgaOperat, NTSCInt(dttTable.Rows(nCounter).Item("xx_lcodcrac")))
                    Case "1"
                        If bckTb_assattpro Then
                            oCldMaim.GetOpincaricato(strDittaCorrente, NTSCStr(dttTable.Rows(nCounter).Item("xx_lcodlead")), oDs)
                            If oDs.Tables("ACCLEAD").Rows.Count = 0 Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128974141776223512, "Generazione attività non effettuata! Nessun operatore incaricato primo proprietario del lead")))
                                ' A skipped insert leaves xx_codcract empty for this row, unlike
                                ' GeneraOpportunCract, which stores 0.
                                Continue For
                            Else
                                strCapopincpr = NTSCStr(oDs.Tables("ACCLEAD").Rows(0).Item("opcr_opnome"))
                            End If
                        Else
                            strCapopincpr = stredTb_capopincpr
                        End If
                        oCldMaim.InsertCract(strDittaCorrente, _
                                             NTSCInt(dttTable.Rows(nCounter).Item("xx_lcodcrac")), NTSCInt(dttTable.Rows(nCounter).Item("xx_lcodlead")), _
                                             NTSCInt(dttTable.Rows(nCounter).Item("xx_lcodoppo")), NTSCInt(dttTable.Rows(nCounter).Item("xx_lcodtaco")), _
                                             lElseCodorgaOperat, strCapopincpr, strDtElabMaim)
                        ' Only inserted rows get xx_codcract, holding the code passed to
                        ' InsertCract.
                        dttTable.Rows(nCounter).Item("xx_codcract") = dttTable.Rows(nCounter).Item("xx_lcodcrac")
                End Select
            Next nCounter
            ScriviCract = True
			
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Exit Function
        End Try
		
    End Function
	
    ''' <summary>
    ''' Builds a .NET numeric format string with thousands grouping and as many decimals as the
    ''' configured precision. It uses NDecPrzUn for the base currency (nCodvalu = 0) and
    ''' NDecPrzUnVal otherwise. Example: with 2 decimals the result is "#,##0.00"; with 0 it stays
    ''' "#,##0", because the dot is added only when decimals exist.
    ''' </summary>
    Public Overridable Function TrovaFmtPrz(Optional ByVal nCodvalu As Integer = 0) As String
        Dim i As Integer
        Try
            TrovaFmtPrz = "#,##0"
            If nCodvalu = 0 Then
                If oApp.NDecPrzUn > 0 Then TrovaFmtPrz = TrovaFmtPrz & "."
                For i = 1 To oApp.NDecPrzUn
                    TrovaFmtPrz = TrovaFmtPrz & "0"
                Next i
            Else
                If oApp.NDecPrzUnVal > 0 Then
                    TrovaFmtPrz = TrovaFmtPrz & "."
                    For i = 1 To oApp.NDecPrzUnVal
                        TrovaFmtPrz = TrovaFmtPrz & "0"
                    Next i
                End If
            End If
        Catch ex As Exception
            ' Unlike the other methods, it always throws instead of checking GestErrorCallThrow.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function
	
    ''' <summary>
    ''' Validates the Word template before processing and reports the first problem found as a
    ''' remote event. Checks run in order: the named file exists, a template is given when
    ''' bckTb_modsostm is set, and no .dotx template is used when dWordVersion is below 12. A blank
    ''' strModello passes the first and third checks.
    ''' </summary>
    Public Overridable Function TestPreElabora(ByVal bckTb_modsostm As Boolean, ByVal strModello As String) As Boolean
		
        Try
            If strModello.Trim <> "" Then
                If Not System.IO.File.Exists(strModello) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128738052594372094, "Modello di word inesistente o directory non raggiungibile")))
                    TestPreElabora = False
                    Exit Function
                End If
            End If
            
            If bckTb_modsostm And strModello.Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129012791384465228, "Se spuntato il Modello sostituisce il testo indicare un modello dot/dotx")))
                TestPreElabora = False
                Exit Function
            End If
            
            If dWordVersion < 12 Then
                ' The length guard keeps Substring from getting a negative start on names shorter
                ' than five characters. Example: "C:\m\a.DOTX" gives ".DOTX", which lowercases to
                ' ".dotx" and is rejected.
                If strModello.Length >= 5 Then
                    If strModello.Substring(strModello.Length - 5).ToLower = ".dotx" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129011098358107784, "Impossibile utilizzare il modello dotx se non si ha installato Microsoft Word 2007")))
                        TestPreElabora = False
                        Exit Function
                    End If
                End If
            End If
			
            TestPreElabora = True
			
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Exit Function
        End Try
		
    End Function
	
    ''' <summary>
    ''' Reads tb_tipocl for code nCod through ValCodiceDb on TABLSEL. It returns "" when validation
    ''' fails, when no row is returned, or after a reported error.
    ''' </summary>
    Public Overridable Function GetTipoCl(ByVal nCod As Integer) As String
		
        Dim oDs As DataTable
		
        GetTipoCl = ""
		
        oDs = New DataTable
        Try
			
            If oCldMaim.ValCodiceDb(nCod.ToString, strDittaCorrente, "TABLSEL", "N", "", oDs, "", "", "") Then
                If oDs.Rows.Count <> 0 Then GetTipoCl = NTSCStr(oDs.Rows(0).Item("tb_tipocl"))
            End If
			
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            GetTipoCl = ""
            Exit Function
        End Try
		
    End Function

    ''' <summary>
    ''' Delegates building the print query to the data layer, adding the current tipocl and the
    ''' extended-anagraphics flags. It returns "" after a non-throwing error.
    ''' </summary>
    Public Overridable Function GetQueryStampaWord(ByVal strCodLSel As String) As String

        Try
            GetQueryStampaWord = oCldMaim.GetQueryStampaWord(strDittaCorrente, strCodLSel, strElseTipocl, bGestAnaExtAnagra, bGestAnaExtLeads)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            GetQueryStampaWord = ""
            Exit Function
        End Try

    End Function

#Region " DICHIARAZIONI PER TABELLA 'MAIMALL' "

    ''' <summary>
    ''' Loads the MAIMALL rows for lCodMaim into dsMai2 and makes it the shared dataset.
    ''' </summary>
    Public Overridable Function Mai2Apri(ByRef dsMai2 As DataSet) As Boolean
		
        Dim bOk As Boolean = False
		
        Try
			
            bOk = oCldMaim.GetMaimall(strDittaCorrente, lCodMaim, dsMai2)
            If Not bOk Then
                Mai2Apri = False
                Exit Function
            End If
			
            ' Database defaults are applied first, so the fixed defaults set next override them
            ' for codditt, ma_codmaim and ma_nomf.
            oCldMaim.SetTableDefaultValueFromDB("MAIMALL", dsMai2)
            Mai2SetDefaultValue(dsMai2)
            Mai2RiempiColonneUnbound(dsMai2)
            dsMai2Shared = dsMai2
			
            ' Handlers are attached only after the unbound columns are filled, so that filling
            ' does not fire Mai2BeforeColUpdate or Mai2AfterColUpdate.
            AddHandler dsMai2Shared.Tables("MAIMALL").ColumnChanging, New DataColumnChangeEventHandler(AddressOf Mai2BeforeColUpdate)
            AddHandler dsMai2Shared.Tables("MAIMALL").ColumnChanged, New DataColumnChangeEventHandler(AddressOf Mai2AfterColUpdate)
			
            ' AcceptChanges marks the loaded and filled values as unchanged, so a later save sends
            ' only the user's edits.
            dsMai2Shared.Tables("MAIMALL").AcceptChanges()
            bMai2HasChanges = False
            Mai2Apri = True
			
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Exit Function
        End Try
		
    End Function

    ''' <summary>
    ''' These defaults make each row added by Mai2Nuovo belong to the current company and mailing.
    ''' ma_nomf starts as a single space rather than empty.
    ''' </summary>
    Public Overridable Sub Mai2SetDefaultValue(ByRef ds As DataSet)
		
        Try
            ds.Tables("MAIMALL").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("MAIMALL").Columns("ma_codmaim").DefaultValue = lCodMaim
            ds.Tables("MAIMALL").Columns("ma_nomf").DefaultValue = " "
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
		
    End Sub
	
    ''' <summary>
    ''' Appends a blank row, filled from the column defaults, and flags the data as changed.
    ''' </summary>
    Public Overridable Sub Mai2Nuovo()
		
        Try
            dsMai2Shared.Tables("MAIMALL").Rows.Add(dsMai2Shared.Tables("MAIMALL").NewRow)
            bMai2HasChanges = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
		
    End Sub
	
    ''' <summary>
    ''' nRow indexes the rows matching strFilter, not the whole table. Any error, such as an
    ''' out-of-range index, is swallowed and the function returns False.
    ''' </summary>
    Public Overridable Function Mai2Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
		
        Try
			
            dsMai2Shared.Tables("MAIMALL").Select(strFilter)(nRow).RejectChanges()
            bMai2HasChanges = False
            Mai2Ripristina = True
			
        Catch ex As Exception
			
        End Try
		
    End Function
	
    Public Overridable Function Mai2Salva(ByVal bDelete As Boolean) As Boolean
		
        Dim bOk As Boolean = False
		
        Try
			
            ' A delete save skips Mai2TestPreSalva, so rows being deleted are not validated.
            If Not bDelete Then
                If Not Mai2TestPreSalva() Then
                    Mai2Salva = False
                    Exit Function
                End If
            End If
            ' The whole MAIMALL table is passed, and the changed flag is cleared only when the
            ' write reports success.
            bOk = oCldMaim.ScriviTabellaSemplice(strDittaCorrente, "MAIMALL", dsMai2Shared.Tables("MAIMALL"), "", "", "")
            If bOk Then
                bMai2HasChanges = False
            End If
            Mai2Salva = bOk
			
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Exit Function
        End Try
		
    End Function
	
    Public ReadOnly Property Mai2RecordIsChanged() As Boolean
        Get
            Mai2RecordIsChanged = bMai2HasChanges
        End Get
    End Property

    ''' <summary>
    ''' Normalises a proposed template name during ColumnChanging. Blank clears both the name and
    ''' xx_nomedoc. A name without a dot gets ".doc" appended, keeping the original casing, because
    ''' the lowercased value is only used for the dot test. Example: "Lettera" becomes
    ''' "Lettera.doc", while "Lettera.DOTX" is kept unchanged. xx_nomedoc is then rebuilt from the
    ''' name and the row's current ma_folder.
    ''' </summary>
    Public Overridable Sub Mai2BeforeColUpdate_ma_nomf(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strTemp As String
        Try
            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = ""
                e.Row.Item("xx_nomedoc") = ""
            Else
                strTemp = NTSCStr(e.ProposedValue)
                e.ProposedValue = NTSCStr(e.ProposedValue).ToLower
                If InStr(1, NTSCStr(e.ProposedValue), ".") = 0 Then
                    e.ProposedValue = strTemp & ".doc"
                Else
                    e.ProposedValue = strTemp
                End If
                e.Row.Item("xx_nomedoc") = RicostruisciPath(NTSCStr(e.ProposedValue), NTSCStr(e.Row.Item("ma_folder")))
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Blank or whitespace folders become "". xx_nomedoc is rebuilt from ma_nomf and the proposed
    ''' folder, because the row still holds the old folder while the change is in progress.
    ''' </summary>
    Public Overridable Sub Mai2BeforeColUpdate_ma_folder(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If Trim(e.ProposedValue.ToString) = "" Then
                e.ProposedValue = ""
            End If
			
            If Not NTSCStr(e.Row.Item("ma_nomf")) = "" Then
                ' A name starting with a drive letter ("C:...") or a UNC prefix ("\\...") is
                ' treated as a full path, so the folder change leaves xx_nomedoc as it is.
                If Mid(NTSCStr(e.Row.Item("ma_nomf")), 2, 1) = ":" Or Mid(NTSCStr(e.Row.Item("ma_nomf")), 1, 2) = "\\" Then
                    Exit Sub
                Else
                    e.Row.Item("xx_nomedoc") = RicostruisciPath(NTSCStr(e.Row.Item("ma_nomf")), NTSCStr(e.ProposedValue))
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Exit Sub
        End Try
    End Sub

#End Region

End Class
