' Exports the due-date schedule held in a DataSet to a file. Rows are loaded through oCldIedf, and
' unless strContoEffetti is "No", extra rows are loaded and rows matching an account filter are
' removed from SCA and SCAEC. The export goes on only if SCA, SCAEC or SCAEFF still holds a row,
' and then EsportaScadenziarioCreaFile writes the file.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports System

Partial Public Class CLETXIEDF
    Inherits CLE__BASE

    ''' <summary>
    ''' Returns True only when loading succeeds, some table has rows and file creation succeeds;
    ''' when an error is reported by event rather than thrown, the function ends with the default
    ''' False.
    ''' </summary>
    Public Overridable Function EsportaScadenziario(ByRef dsIedf As DataSet, ByVal strDittaCorrente As String, ByVal bBO As Boolean, ByVal bOR As Boolean) As Boolean
        Try
            Me.LeggiOpzioni()
            If Not oCldIedf.LeggiScaden(dsIedf, strDittaCorrente, bTestAutorizzato, bBO, bOR) Then
                Return False
            End If
            If strContoEffetti <> "No" Then
                Dim nCodConto As Integer = 0
                ' nCodConto stays 0 unless the option is "SiTABPECG", when LeggiContoEffetti
                ' receives it and may set it.
                If strContoEffetti = "SiTABPECG" Then LeggiContoEffetti(nCodConto)
                If Not oCldIedf.LeggiScadenContoEffetti(dsIedf, strDittaCorrente, nCodConto) Then Return False
                Dim strSelectConto As String = ""
                ' With 0 the filter drops every row whose sc_controp is non-zero; with 1234 it
                ' becomes "sc_conto=1234".
                If nCodConto = 0 Then
                    strSelectConto = "sc_controp<>0"
                Else
                    strSelectConto = "sc_conto=" & nCodConto
                End If
                If (Not dsIedf.Tables("SCA") Is Nothing) AndAlso dsIedf.Tables("SCA").Rows.Count > 0 Then
                    Dim oRowsSCA() As DataRow = dsIedf.Tables("SCA").Select(strSelectConto, "")
                    For I As Integer = 0 To oRowsSCA.Length - 1
                        ' Delete only marks unchanged rows; AcceptChanges then removes them, so
                        ' the Rows.Count checks below see the reduced tables.
                        oRowsSCA(I).Delete()
                    Next
                    dsIedf.Tables("SCA").AcceptChanges()
                End If
                If (Not dsIedf.Tables("SCAEC") Is Nothing) AndAlso dsIedf.Tables("SCAEC").Rows.Count > 0 Then
                    Dim oRowsSCAEC() As DataRow = dsIedf.Tables("SCAEC").Select(strSelectConto, "")
                    For I As Integer = 0 To oRowsSCAEC.Length - 1
                        oRowsSCAEC(I).Delete()
                    Next
                    dsIedf.Tables("SCAEC").AcceptChanges()
                End If
            End If
            Dim bSCARows As Boolean = False
            If (Not dsIedf.Tables("SCA") Is Nothing) AndAlso dsIedf.Tables("SCA").Rows.Count > 0 Then
                bSCARows = True
            End If
            If (Not dsIedf.Tables("SCAEC") Is Nothing) AndAlso dsIedf.Tables("SCAEC").Rows.Count > 0 Then
                bSCARows = True
            End If
            ' SCAEFF is tested with Contains, while SCA and SCAEC rely on Tables returning Nothing
            ' for an absent name.
            If dsIedf.Tables.Contains("SCAEFF") Then
                If dsIedf.Tables("SCAEFF").Rows.Count > 0 Then
                    bSCARows = True
                End If
            End If
            If Not bSCARows Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128595749233917777, "Esportazione annullata, non sono state rilevate scadenze per l'esportazione.")))
                Return False
            End If
            If Not EsportaScadenziarioCreaFile(dsIedf, strDittaCorrente) Then Return False
            Return True
        Catch ex As Exception
            ' GestErrorCallThrow chooses between rethrowing the formatted error and raising it as
            ' an event.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

End Class
