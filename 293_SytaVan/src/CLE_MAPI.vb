Imports System.Runtime.InteropServices

''' <summary>
''' An e-mail handed to the user's mail program through Simple MAPI (MAPISendMail of mapi32.dll),
''' as CLE__SEND (044) sends when Outlook is the way: recipients, attachments, then Send. A
''' failure leaves its text in Errore, ending with the MAPI code in brackets (11: an attachment
''' not found).
''' </summary>
Public Class CLE_MAPI
    Private Const MAPI_TO As Integer = 1
    Private Const MAPI_CC As Integer = 2
    Private Const MAPI_LOGON_UI As Integer = &H1
    Private Const MAPI_RECEIPT_REQUESTED As Integer = &H2
    Private Const MAPI_DIALOG As Integer = &H8

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Private Class MapiMessage
        Public ulReserved As Integer
        Public lpszSubject As String
        Public lpszNoteText As String
        Public lpszMessageType As String
        Public lpszDateReceived As String
        Public lpszConversationID As String
        Public flFlags As Integer
        Public lpOriginator As IntPtr
        Public nRecipCount As Integer
        Public lpRecips As IntPtr
        Public nFileCount As Integer
        Public lpFiles As IntPtr
    End Class

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Private Class MapiRecipDesc
        Public ulReserved As Integer
        Public ulRecipClass As Integer
        Public lpszName As String
        Public lpszAddress As String
        Public ulEIDSize As Integer
        Public lpEntryID As IntPtr
    End Class

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Private Class MapiFileDesc
        Public ulReserved As Integer
        Public flFlags As Integer
        Public nPosition As Integer
        Public lpszPathName As String
        Public lpszFileName As String
        Public lpFileType As IntPtr
    End Class

    Private Declare Ansi Function MAPISendMail Lib "mapi32.dll" (ByVal lhSession As IntPtr, ByVal ulUIParam As IntPtr, ByVal lpMessage As MapiMessage, ByVal flFlags As Integer, ByVal ulReserved As Integer) As Integer

    Private ReadOnly lstRecip As New List(Of MapiRecipDesc)
    Private ReadOnly lstFile As New List(Of String)

    ''' <summary>The text of the last failure of Send, "" after a message went.</summary>
    Public Errore As String = ""

    ''' <summary>A recipient: its name, its address (Nothing: the mail program resolves the name), as copy with bCC.</summary>
    Public Sub AddRecip(ByVal strNome As String, ByVal strIndirizzo As String, ByVal bCC As Boolean)
        Dim r As New MapiRecipDesc
        r.ulRecipClass = If(bCC, MAPI_CC, MAPI_TO)
        r.lpszName = strNome
        If strIndirizzo IsNot Nothing AndAlso strIndirizzo.Trim <> "" Then r.lpszAddress = If(strIndirizzo.ToUpper.StartsWith("SMTP:"), strIndirizzo, "SMTP:" & strIndirizzo)
        lstRecip.Add(r)
    End Sub

    Public Sub Attach(ByVal strFile As String)
        lstFile.Add(strFile)
    End Sub

    ''' <summary>
    ''' Hands the message to the mail program: shown to the user first when bModale, with a read
    ''' receipt asked when bConfermaLettura. False on failure, with Errore set.
    ''' </summary>
    Public Function Send(ByVal strOggetto As String, ByVal strTesto As String, ByVal bConfermaLettura As Boolean, ByVal bModale As Boolean) As Boolean
        Dim lstMem As New List(Of Tuple(Of IntPtr, Type, Integer))
        Try
            Errore = ""
            Dim msg As New MapiMessage
            msg.lpszSubject = strOggetto
            msg.lpszNoteText = strTesto
            If bConfermaLettura Then msg.flFlags = MAPI_RECEIPT_REQUESTED
            msg.nRecipCount = lstRecip.Count
            msg.lpRecips = Blocco(Of MapiRecipDesc)(lstRecip, lstMem)
            Dim lstDesc As New List(Of MapiFileDesc)
            For Each strFile As String In lstFile
                Dim f As New MapiFileDesc
                f.nPosition = -1
                f.lpszPathName = strFile
                f.lpszFileName = IO.Path.GetFileName(strFile)
                lstDesc.Add(f)
            Next
            msg.nFileCount = lstDesc.Count
            msg.lpFiles = Blocco(Of MapiFileDesc)(lstDesc, lstMem)
            Dim nErr As Integer = MAPISendMail(IntPtr.Zero, IntPtr.Zero, msg, MAPI_LOGON_UI Or If(bModale, MAPI_DIALOG, 0), 0)
            If nErr > 1 Then
                Errore = TestoErrore(nErr) & " [" & nErr & "]"
                Return False
            End If
            Return nErr = 0
        Catch ex As Exception
            ' No Simple MAPI on this system (mapi32.dll missing) or no mail program for it.
            Errore = "Simple MAPI non disponibile: " & ex.Message & " [2]"
            Return False
        Finally
            For Each m As Tuple(Of IntPtr, Type, Integer) In lstMem
                For i As Integer = 0 To m.Item3 - 1
                    Marshal.DestroyStructure(New IntPtr(m.Item1.ToInt64 + i * Marshal.SizeOf(m.Item2)), m.Item2)
                Next
                Marshal.FreeHGlobal(m.Item1)
            Next
        End Try
    End Function

    Public Sub Reset()
        lstRecip.Clear()
        lstFile.Clear()
        Errore = ""
    End Sub

    ''' <summary>The items laid out one after another in unmanaged memory (freed by the caller).</summary>
    Private Shared Function Blocco(Of T)(ByVal lst As List(Of T), ByVal lstMem As List(Of Tuple(Of IntPtr, Type, Integer))) As IntPtr
        If lst.Count = 0 Then Return IntPtr.Zero
        Dim nSize As Integer = Marshal.SizeOf(GetType(T))
        Dim p As IntPtr = Marshal.AllocHGlobal(nSize * lst.Count)
        For i As Integer = 0 To lst.Count - 1
            Marshal.StructureToPtr(lst(i), New IntPtr(p.ToInt64 + i * nSize), False)
        Next
        lstMem.Add(Tuple.Create(p, GetType(T), lst.Count))
        Return p
    End Function

    Private Shared Function TestoErrore(ByVal nErr As Integer) As String
        Select Case nErr
            Case 2 : Return "Errore generico di MAPI"
            Case 3 : Return "Accesso al programma di posta non riuscito"
            Case 5 : Return "Memoria insufficiente"
            Case 9 : Return "Troppi destinatari"
            Case 11 : Return "Allegato non trovato"
            Case 12 : Return "Impossibile aprire l'allegato"
            Case 14 : Return "Destinatario sconosciuto"
            Case 15 : Return "Tipo di destinatario non valido"
            Case 21 : Return "Destinatario ambiguo"
            Case 25 : Return "Nessun destinatario"
            Case Else : Return "Errore MAPI"
        End Select
    End Function
End Class
