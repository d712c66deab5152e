' Each method hands fields of this class to the matching method of oCldSpes and returns that
' call's Boolean result. On any exception, GestErrorCallThrow decides whether the error formatted
' by GestError is rethrown as an NTSException or raised through ThrowRemoteEvent.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports System.Math
Imports SytaVan.CLN_SQL

Partial Public Class CLEEFSPES
	Inherits CLE__BASE
	
	'Variabili di appoggio 
	'Variabili per la testata di elaborazione
		
    
    Public Overridable Function SalvaElaborazione() As Boolean
        Try
            ' The result depends on bNew, strDescriz, dttTestata and dsShared, so these fields
            ' must be set before calling.
            SalvaElaborazione = oCldSpes.SalvaElaborazione(strDittaCorrente, bNew, strDescriz, dttTestata, dsShared)
		Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, ""))
            Else
                ' On this path the return value is never assigned, so the caller gets False.
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "")))
            End If
		End Try
	End Function
    
    Public Overridable Function SalvaElaborazioneQuadroTU() As Boolean
        Try
            ' Only the company code and lIdelab are passed here.
            SalvaElaborazioneQuadroTU = oCldSpes.SalvaElaborazioneQuadroTU(strDittaCorrente, lIdelab)
		Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "")))
            End If
		End Try
	End Function
    
    'Variabili per punto di annullamento
				
    Public Overridable Function SalvaSPTESTATE_Annullamento() As Boolean
        Try
            ' The arguments are positional, so their order must match the oCldSpes signature.
            SalvaSPTESTATE_Annullamento = oCldSpes.SalvaSPTESTATE_Annullamento(strDittaCorrente, lNuspIdelab, strNuspDescriz, nNuspAnno, nNuspMeseAnnullamento, strNuspProtcom, lNuspProtdoc)
		Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, ""))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "")))
            End If
		End Try
	End Function
End Class
