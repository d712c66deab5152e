' Business-layer methods of CLECSGSCO for contracts, their renewals and the body rows of those
' renewals. Most methods pass the current company (strDittaCorrente), the contract number
' (lSecoNumcontr) and, where needed, the renewal id (nIdRin) to the data-layer object oCldGsco and
' return its result. CalcolaCanoneRiga and ImportaMatricole instead work in memory on the shared
' tables in dsShared and dsCorpoShared. Every method uses the same error handling: an exception
' goes to CLN__STD.GestError and is then either rethrown as an NTSException or raised as a remote
' event, and the function returns its type's default value.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports SytaVan.CLN__STD

Partial Public Class CLECSGSCO
	Inherits CLE__BASE
	
	''' <summary>
	''' Recomputes the row amount from unit price, quantity, items-per-unit and six cascaded
	''' discounts, and writes it to nnr_canonean and nnr_canone. The flags say which field
	''' e.ProposedValue stands for (quantity, article code, discount 1-6 or unit price); every other
	''' field is read from e.Row. If several flags are set, all of those fields get the same
	''' proposed value. Returns True after writing, and False without touching the row when the
	''' feature is off, the code is empty or the renewal is marked "S".
	''' </summary>
	Public Overridable Function CalcolaCanoneRiga(ByVal e As DataColumnChangeEventArgs, ByVal bProposed As Boolean, ByVal nProposedSconti As Integer, ByVal bNnr_prezzoun As Boolean, ByVal bnnr_quant As Boolean) As Boolean
		
        ' Filled by ValCodiceDb with the article record, from which ar_perqta is read.
        Dim rsTmp As New DataTable
		Dim n As Integer
		Dim nScont1 As Decimal
		Dim nScont2 As Decimal
		Dim nScont3 As Decimal
        Dim nScont4 As Decimal
        Dim nScont5 As Decimal
		Dim nScont6 As Decimal
		Dim nPrezzoUn As Decimal
		Dim nQuant As Decimal
		Dim strCodart As String
		Dim i As Integer
		Dim nQtaPerCart As Decimal
        Dim sSQL As String
        Dim nCanoneContratto As Decimal
        Dim nCanoneNuovo As Decimal
		
		Try
			Dim oParam As Object = Nothing
			Dim Params() As Object = {e, bProposed, nProposedSconti, bNnr_prezzoun, bnnr_quant}
			Dim arrParams As New System.Collections.ArrayList(Params)
            ' Customisation hook: if CheckInvokeCustomFunction returns True, its result replaces
            ' this method's result and none of the logic below runs. Params must keep the
            ' signature's order.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, arrParams, oParam) Then
                CalcolaCanoneRiga = CBool(oParam)
                Exit Function
            End If

			' The proposed value is used so the calculation sees the value being set rather than
			' the one already stored in the row.
			If bnnr_quant Then
				nQuant = CLN__STD.NTSCDec(e.ProposedValue)
			Else
				nQuant = CLN__STD.NTSCDec(e.Row.Item("nnr_quant"))
			End If

            If bProposed Then
                strCodart = e.ProposedValue.ToString
            Else
                strCodart = CLN__STD.NTSCStr(e.Row.Item("nnr_cartcanas"))
            End If

            ' 0 reads all six discounts from the row. A value outside 0-6 matches no case, so all
            ' six stay at 0 and no discount is applied.
            Select Case nProposedSconti
                Case 0
                    nScont1 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont1"))
                    nScont2 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont2"))
                    nScont3 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont3"))
                    nScont4 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont4"))
                    nScont5 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont5"))
                    nScont6 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont6"))
                Case 1
                    nScont1 = CLN__STD.NTSCDec(e.ProposedValue)
                    nScont2 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont2"))
                    nScont3 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont3"))
                    nScont4 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont4"))
                    nScont5 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont5"))
                    nScont6 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont6"))
                Case 2
                    nScont1 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont1"))
                    nScont2 = CLN__STD.NTSCDec(e.ProposedValue)
                    nScont3 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont3"))
                    nScont4 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont4"))
                    nScont5 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont5"))
                    nScont6 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont6"))
                Case 3
                    nScont1 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont1"))
                    nScont2 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont2"))
                    nScont3 = CLN__STD.NTSCDec(e.ProposedValue)
                    nScont4 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont4"))
                    nScont5 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont5"))
                    nScont6 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont6"))
                Case 4
                    nScont1 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont1"))
                    nScont2 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont2"))
                    nScont3 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont3"))
                    nScont4 = CLN__STD.NTSCDec(e.ProposedValue)
                    nScont5 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont5"))
                    nScont6 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont6"))
                Case 5
                    nScont1 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont1"))
                    nScont2 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont2"))
                    nScont3 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont3"))
                    nScont4 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont4"))
                    nScont5 = CLN__STD.NTSCDec(e.ProposedValue)
                    nScont6 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont6"))
                Case 6
                    nScont1 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont1"))
                    nScont2 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont2"))
                    nScont3 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont3"))
                    nScont4 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont4"))
                    nScont5 = CLN__STD.NTSCDec(e.Row.Item("nnr_scont5"))
                    nScont6 = CLN__STD.NTSCDec(e.ProposedValue)
            End Select

            If bNnr_prezzoun Then
                nPrezzoUn = CLN__STD.NTSCDec(e.ProposedValue)
            Else
                nPrezzoUn = CLN__STD.NTSCDec(e.Row.Item("nnr_prezzoun"))
            End If

            ' These checks come after the values are read. An early exit returns False and leaves
            ' both amount columns unchanged.
            If Not bGestPrezzoUnCanone Then
                CalcolaCanoneRiga = False
                Exit Function
            End If

            If strCodart = "" Then
                CalcolaCanoneRiga = False
                Exit Function
            End If

            ' Finds the NNRINNOVI row for the current renewal. The first match decides: "S" in
            ' nnr_tpdetcan stops the calculation, and any other value ends the search. If no row
            ' matches, the calculation goes on.
            For i = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
                If CLN__STD.NTSCInt(dsShared.Tables("NNRINNOVI").Rows(i).Item("nnr_rinnid")) = nIdRin Then
                    If CLN__STD.NTSCStr(dsShared.Tables("NNRINNOVI").Rows(i).Item("nnr_tpdetcan")) = "S" Then
                        CalcolaCanoneRiga = False
                        Exit Function
                    Else
                        Exit For
                    End If
                End If
            Next

            ' If the article lookup fails or ar_perqta is 0, nQtaPerCart stays 0. The Decimal
            ' division below then raises DivideByZeroException, the Catch handles it, and the
            ' method returns False.
            If Me.oCldGsco.ValCodiceDb(strCodart, Me.strDittaCorrente, "ARTICO", "S", "", rsTmp, "", "", "") Then nQtaPerCart = CLN__STD.NTSCInt(rsTmp.Rows(0).Item("ar_perqta"))

            ' The amount before the change is kept so it can be compared after nnr_canonean is
            ' overwritten.
            nCanoneContratto = CLN__STD.NTSCDec(e.Row.Item("nnr_canonean"))
			' Discounts are cascaded, not summed. For example, price 10, quantity 6, per-quantity
			' 2, discounts 10 and 5 and the rest 0: 10*6/2 = 30, then *0.90 = 27, then *0.95 =
			' 25.65. Together 10% and 5% give 14.5%, not 15%. The result is rounded with ArrDbl to
			' the decimals given by TrovaNdec(0).
			nCanoneNuovo = CLN__STD.ArrDbl(CLN__STD.ArrDbl(nPrezzoUn * nQuant / nQtaPerCart * (100 - nScont1) / 100 * (100 - nScont2) / 100 * (100 - nScont3) / 100 * (100 - nScont4) / 100 * (100 - nScont5) / 100 * (100 - nScont6) / 100, Me.oCldGsco.TrovaNdec(0)), Me.oCldGsco.TrovaNdec(0))
            e.Row.Item("nnr_canonean") = nCanoneNuovo

            If bGestPrezzoUnCanone Then
                For i = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
                    If CLN__STD.NTSCInt(dsShared.Tables("NNRINNOVI").Rows(i).Item("nnr_rinnid")) = nIdRin Then
                        If CLN__STD.NTSCStr(dsShared.Tables("NNRINNOVI").Rows(i).Item("nnr_tpdetcan")) = "S" Then
                            CalcolaCanoneRiga = False
                            Exit Function
                        Else
                            Exit For
                        End If

                    End If
                Next
                ' Reads the first NNCONTRAS row, so that table must hold at least one row or the
                ' Catch handles the error. Every branch below copies the same new amount to
                ' nnr_canone.
                If CLN__STD.NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_fatratei")) = "N" Then
                    e.Row.Item("nnr_canone") = nCanoneNuovo
                Else
                    ' This test checks the first NNRINNOVI row, not the row found for nIdRin
                    ' above. When that row has id 1 and the amount changed, the user is also told
                    ' to check the contract amount.
                    If CLN__STD.NTSCInt(dsShared.Tables("NNRINNOVI").Rows(0).Item("nnr_rinnid")) = 1 Then
                        e.Row.Item("nnr_canone") = nCanoneNuovo
                        If Not CLN__STD.NTSCDec(e.Row.Item("nnr_canonean")) = nCanoneContratto Then
                            ' The text goes through oApp.Tr with its numeric key, so it can be
                            ' translated.
                            Me.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129435372051187402, "Attenzione!" & vbCrLf & "Contollare ed indicare il valore corretto del 'Importo contratto'.")))
                        End If
                    Else
                        e.Row.Item("nnr_canone") = nCanoneNuovo
                    End If
                End If
            End If

            CalcolaCanoneRiga = True

		Catch ex As Exception
			' Handles the error the same way as every method here. When it does not rethrow,
			' execution continues and the function returns False.
			If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try

        Exit Function
	End Function
	
	''' <summary>
	''' Asks oCleWord to create and save a new document at strPath. Returns True when no exception
	''' occurs.
	''' </summary>
	Public Overridable Function NuovoDoc(ByVal strPath As String) As Boolean
		
		Try
            Call oCleWord.CreaSalvaNuovoDoc(strPath)
			NuovoDoc = True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			NuovoDoc = False
		End Try
		
	End Function
	
	''' <summary>
	''' The data layer fills ds by reference for the current company, contract and renewal. True
	''' means only that no exception occurred, not that any rows were found.
	''' </summary>
	Public Overridable Function GetTestmag(ByRef ds As DataSet) As Boolean
		
		Try
			Call Me.oCldGsco.GetTestmag(strDittaCorrente, Me.lSecoNumcontr, nIdRin, ds)
			GetTestmag = True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			GetTestmag = False
		End Try
		
	End Function
	
	''' <summary>
	''' Returns nnc_ultagg from the first NNCONTRAS row. If there is no row, the value is empty or
	''' an error is handled, the Date default is returned. If ds is still Nothing after the call,
	''' reading its Tables raises an exception that the Catch handles.
	''' </summary>
	Public Overridable Function TimeStamp() As Date
        Dim ds As DataSet = Nothing
		
		Try
			Me.oCldGsco.TimeStamp(strDittaCorrente, Me.lSecoNumcontr, ds)
			
			If ds.Tables("NNCONTRAS").Rows.Count > 0 Then
				If Not CLN__STD.NTSCStr(ds.Tables("NNCONTRAS").Rows(0).Item("nnc_ultagg")) = "" Then
					TimeStamp = CLN__STD.NTSCDate(ds.Tables("NNCONTRAS").Rows(0).Item("nnc_ultagg"))
					Exit Function
				End If
			End If
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
		
	End Function
	
	''' <summary>
	''' Returns the data layer's query text for the current contract and renewal, or "" after a
	''' handled error.
	''' </summary>
	Public Overridable Function GetQueryStampaWord() As String
		
		Try
			GetQueryStampaWord = Me.oCldGsco.GetQueryStampaWord(strDittaCorrente, Me.lSecoNumcontr, nIdRin)
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			GetQueryStampaWord = ""
		End Try
		
	End Function
	
	''' <summary>
	''' Appends one body row to NNMOVCTRA for each serial-number row marked xx_seleziona = 'S'. Each
	''' new row gets the company, article, serial number and quantity 1. Returns False when dsMatr
	''' is Nothing or after a handled error.
	''' </summary>
	Public Overridable Function ImportaMatricole(ByVal dsMatr As DataSet, ByVal dtrTmp As DataRow) As Boolean
		
        Dim drMatr As DataRow
		Dim i As Integer
		Dim drArray() As DataRow
		Dim drCorpo As DataRow
		
		Try
			
			If dsMatr Is Nothing Then
				ImportaMatricole = False
				Exit Function
			End If
			
			' Commits pending changes first, so rows marked deleted are removed before the
			' selection.
			dsMatr.Tables("NNMATRICS").AcceptChanges()
			
			drArray = dsMatr.Tables("NNMATRICS").Select("xx_seleziona = 'S'")
			
			For i = 0 To drArray.Length - 1
				drMatr = drArray(i)
				
				' The row just added is read back as the last row, because Rows.Add appends at the
				' end.
				dsCorpoShared.Tables("NNMOVCTRA").Rows.Add(dsCorpoShared.Tables("NNMOVCTRA").NewRow)
				drCorpo = dsCorpoShared.Tables("NNMOVCTRA").Rows(dsCorpoShared.Tables("NNMOVCTRA").Rows.Count - 1)
				
				drCorpo.Item("codditt") = "."
				drCorpo.Item("codditt") = strDittaCorrente
				
				drCorpo.Item("nnr_codart") = drMatr.Item("rl_codart")
				drCorpo.Item("nnr_matric") = drMatr.Item("rl_matric")
				
				drCorpo.Item("nnr_quant") = 1
				
			Next 
			
			' After this call the imported rows have RowState Unchanged rather than Added.
			dsCorpoShared.Tables("NNMOVCTRA").AcceptChanges()
			ImportaMatricole = True
			
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
		
		
	End Function
	
	''' <summary>
	''' Sorts NNMOVCTRA by nnr_riga, highest first, and returns the first value. For rows 10, 20 and
	''' 30 it returns 30, and for an empty table it returns 0.
	''' </summary>
	Public Overridable Function GetMaxRiga() As Decimal
        Dim lMaxRiga As Decimal
		Dim ds As DataSet = Nothing
        Dim drArray() As DataRow

        Try
            drArray = dsCorpoShared.Tables("NNMOVCTRA").Select(Nothing, "nnr_riga DESC")

            If drArray.Length > 0 Then
                lMaxRiga = CLN__STD.NTSCDec(drArray(0).Item("nnr_riga"))
            Else
                lMaxRiga = 0
            End If

            GetMaxRiga = lMaxRiga

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
		
	End Function
	
	''' <summary>
	''' Saves the document name against the current contract and renewal. After a handled error it
	''' returns False.
	''' </summary>
	Public Overridable Function SalvaPath(ByVal strNomeDoc As String) As Boolean
		
		Try
			Me.oCldGsco.SalvaPath(strDittaCorrente, strNomeDoc, Me.lSecoNumcontr, nIdRin)
			SalvaPath = True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
		
	End Function
	
	''' <summary>
	''' Returns the data layer's result for the bulk replacement of strVecchioValore with
	''' strNuovoValore in strCampo for the current company.
	''' </summary>
	Public Overridable Function AggiornaMassivo(ByRef lRecords As Integer, ByVal strCampo As String, ByVal nTipo As Integer, ByVal strVecchioValore As String, ByVal strNuovoValore As String) As Boolean
		
		Try
			AggiornaMassivo = Me.oCldGsco.AggiornaMassivo(strDittaCorrente, lRecords, strCampo, nTipo, strVecchioValore, strNuovoValore)
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
		
	End Function
	
	''' <summary>
	''' Returns the data layer's answer for the article and serial-number pair in the current
	''' company, or False after a handled error.
	''' </summary>
	Public Overridable Function CheckEsistenzaArticoloMatricola(ByVal strCodart As String, ByVal strMatric As String) As Boolean
		
		Try
			CheckEsistenzaArticoloMatricola = Me.oCldGsco.CheckEsistenzaArticoloMatricola(strDittaCorrente, strCodart, strMatric)
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
		
	End Function
	
	''' <summary>
	''' Returns True only when the data call succeeds and ORGANIG has at least one row. The local
	''' DataSet is then discarded, so only whether a row exists is reported.
	''' </summary>
	Public Overridable Function GetOrganig(ByVal strOpabit As String) As Boolean
		
		Dim ds As New DataSet
		
		Try
			If Not Me.oCldGsco.GetOrganig(strDittaCorrente, strOpabit, ds) Then
				GetOrganig = False
				Exit Function
			End If
			
			If ds.Tables("ORGANIG").Rows.Count = 0 Then
				GetOrganig = False
				Exit Function
			End If
			
			GetOrganig = True
			
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
		
	End Function
	
	''' <summary>
	''' Fills ds by reference with the contracts found for stredNumcontr. True means only that no
	''' exception occurred.
	''' </summary>
	Public Overridable Function GetContratti(ByVal stredNumcontr As String, ByRef ds As DataSet) As Boolean
		
		Try
			Me.oCldGsco.GetContratti(strDittaCorrente, stredNumcontr, ds)
			GetContratti = True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
		
	End Function
	
	''' <summary>
	''' Returns the integer that LegNuma gives for series "C6" in the current company, or 0 after a
	''' handled error.
	''' </summary>
	Public Overridable Function LegNumaContr() As Integer
		
		Try
			LegNumaContr = Me.oCldGsco.LegNuma(strDittaCorrente, "C6", " ", 0, True)
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
		End Try
		
	End Function
	
End Class
