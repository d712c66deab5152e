Option Strict Off
Option Explicit On

''' <summary>What the document entity (500 CLEMGDOCU) and 141 CLEVEBOLL ask of the application.</summary>
Partial Public Class CLE__APP
  ''' <summary>Shows the Abort button of the progress of a long job.</summary>
  Public bVisAbortButton As Boolean = False
  ''' <summary>The BNPLUSQBE program is in use (the query program of the plus module): not here.</summary>
  Public Prg_BnpLusQbe As Boolean = False
  ''' <summary>The company's interface options.</summary>
  Public ConfUI As New ConfUIDitta

  ''' <summary>The module list of the company as the authorization levels take it (the activation key's masks).</summary>
  Public Function ListaModuliDitt(ByVal strDitta As String) As String
    Return ActKey.ModuliAzienda & ";" & ActKey.ModuliExtAzienda & ";" & ActKey.ModuliSupAzienda & ";" & ActKey.ModuliSupExtAzienda
  End Function

  ''' <summary>The name of document type strTipork (bOrdini: of the orders' types).</summary>
  Public Function TraduciTipoRk(ByVal strTipork As String, ByVal bOrdini As Boolean) As String
    If bOrdini Then
      Select Case strTipork
        Case "R" : Return "Impegno cliente"
        Case "O" : Return "Ordine fornitore"
        Case "H" : Return "Ordine di produzione"
        Case "Q" : Return "Preventivo"
        Case "V", "$" : Return "Impegno di commessa"
        Case "X" : Return "Impegno di trasferimento"
        Case "Y" : Return "Impegno di produzione"
      End Select
      Return strTipork
    End If
    Select Case strTipork
      Case "A" : Return "Fattura immediata emessa"
      Case "B" : Return "DDT emesso"
      Case "C" : Return "Corrispettivo emesso"
      Case "D" : Return "Fattura differita emessa"
      Case "E" : Return "Nota di addebito emessa"
      Case "F" : Return "Ricevuta fiscale emessa"
      Case "I" : Return "Riemissione ricevuta fiscale"
      Case "N" : Return "Nota di accredito emessa"
      Case "S" : Return "Fattura/ricevuta fiscale emessa"
      Case "T" : Return "Carico da produzione"
      Case "W" : Return "Nota di prelievo"
      Case "Z" : Return "Bolla di movimentazione interna"
      Case "J", "(" : Return "Nota di accredito ricevuta"
      Case "K" : Return "Fattura differita ricevuta"
      Case "L" : Return "Fattura immediata ricevuta"
      Case "M" : Return "DDT ricevuto"
    End Select
    Return strTipork
  End Function
End Class
