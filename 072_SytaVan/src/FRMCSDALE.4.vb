' A child form (derived from FRM__CHIL) whose OK button simply closes it, while any error raised
' during closing is passed to CLN__STD.GestError.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Partial Public Class FRMCSDALE
	Inherits FRM__CHIL
	
    Public dsDett As New DataSet
    Public dcDett As New BindingSource

#Region " Codice generato da Progettazione Windows Form "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose; the base Dispose runs whether
        ' disposing is true or false.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
#End Region

    Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            Close()
        Catch ex As Exception
			' The cursor goes back to the default before the error is handled.
			Me.Cursor = System.Windows.Forms.Cursors.Default
            ' The string GestError returns is stored but not used afterwards.
            Dim sTmp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
