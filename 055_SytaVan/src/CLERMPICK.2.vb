Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports System.Reflection

Partial Public Class CLERMPICK
	Inherits CLE__BASE
	
	
	' Contiene l'insieme delle informazioni della maschera di prelievo
	
	
	' Funzione di sospensione del movimento
	Public Overridable Function Sospendi() As Boolean
		
		' Ciclo d'errore
		Try
			
			' Salva pallet/colli x pick
			If Not SalvaMov Then
				Sospendi = False
				Exit Function
			End If
			
			' Salva test analisi
			If Not SalvaTest Then
				Sospendi = False
				Exit Function
			End If
			
			' Cambio stato del prelievo
			If Not oCldPick.SetStatus(strDittaCorrente, NTSCInt(dsShared.Tables("TESTPIC").Rows(0).Item("tp_idpick")), oApp.User.Nome, "P") Then
				' The picking id comes from the first TESTPIC row, so an empty table throws and
				' goes to the handler.
				Sospendi = False
				Exit Function
			End If
			
			' Imposto il valore senza errore
			Sospendi = True
			
		Catch Excp As Exception
			
			' Gestione errore
			If GestErrorCallThrow() Then
				' When the error is raised as an event instead, the function returns False.
				Throw New NTSException(GestError(Excp, Me, "", oApp.InfoError, "", False))
			Else : ThrowRemoteEvent(New NTSEventArgs("", GestError(Excp, Me, "", oApp.InfoError, "", False)))
			End If
			
		End Try
	End Function
	
	
	' Funzione di riscrittura del movimento con terminazione conferma
	Public Overridable Overloads Function Completa() As Boolean
		
		' Ciclo d'errore
		Try
			' Completes with no document type, passing empty strings and zeros; unlike the
			' overload below, this one checks for no override itself.
			Return Completa("", 0, "", 0)
			
		Catch Excp As Exception
			
			' Gestione errore
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Excp, Me, "", oApp.InfoError, "", False))
			Else : ThrowRemoteEvent(New NTSEventArgs("", GestError(Excp, Me, "", oApp.InfoError, "", False)))
			End If
			
		End Try
	End Function
	
	
	' Funzione di riscrittura del movimento con terminazione conferma
	Public Overridable Overloads Function Completa(ByVal strTipoDoc As String) As Boolean
		Dim alParams As ArrayList
		Dim objCustomRes As Object
		
		' Ciclo d'errore
		Try
			
			' FUNZIONE PERSONALIZZATA
			objCustomRes = Nothing
			alParams = New ArrayList(New Object() {strTipoDoc})
			' When a customer override handles this call, its result is returned and the standard
			' completion below is skipped.
			If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), alParams, objCustomRes) Then
				' CBool turns a Nothing result into False.
				Return CBool(objCustomRes)
			End If
			
			Return Completa(strTipoDoc, 0, "", 0)
			
		Catch Excp As Exception
			
			' Gestione errore
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Excp, Me, "", oApp.InfoError, "", False))
			Else : ThrowRemoteEvent(New NTSEventArgs("", GestError(Excp, Me, "", oApp.InfoError, "", False)))
			End If
			
		End Try
	End Function
	
End Class
