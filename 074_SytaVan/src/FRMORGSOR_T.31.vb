' Form-side helpers for a document entry form that hand nearly all work to the CLEMGDOCU object
' held in oCleGsor. They colour the ABI/CAB bank fields from a code lookup, bind the promotions
' grid, and forward promotion and contract button clicks. They also show the gift proposal child
' form, decide whether promotions must be applied before saving, reset the form for a new document
' number and decide whether to reopen a document after saving. Each shown method traps its
' exceptions and passes them to GestError, so errors are reported on the form rather than thrown
' to the caller.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports System.windows.Forms

Partial Public Class FRMORGSOR_T
	Inherits FRM__CHIL
#Region "Metodi Locali"
    ''' <summary>
    ''' Reads et_abi and et_cab from the header row at dcGsor.Position. A zero code leaves both
    ''' paired fields transparent. Otherwise the code is looked up with ValCodiceDb into dt, and the
    ''' pair turns Salmon when the lookup returns no row or its check column is 1. For example, ABI
    ''' 1234 found with abiabichk 0 stays transparent, while the same code with abiabichk 1 turns
    ''' Salmon.
    ''' </summary>
    Public Overridable Sub ColoraCampoAbiCab()
        Dim dt As New DataTable
        Dim num_abi As Integer
        Dim num_cab As Integer
        Try
            num_abi = NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(dcGsor.Position).Item("et_abi"))
            num_cab = NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(dcGsor.Position).Item("et_cab"))

            If num_abi = 0 Then
                Me.edEt_abi.BackColor = Color.Transparent
                Me.edEt_banc1.BackColor = Color.Transparent
            Else
                oMenu.ValCodiceDb(num_abi.ToString, Me.DittaCorrente, "ABI", "N", "", dt, "", "", "")
                ' OrElse short-circuits, so dt.Rows(0) is read only when the lookup returned at
                ' least one row.
                If dt.Rows.Count = 0 OrElse NTSCInt(dt.Rows(0)("abiabichk")) = 1 Then
                    Me.edEt_abi.BackColor = Color.Salmon
                    Me.edEt_banc1.BackColor = Color.Salmon
                Else
                    Me.edEt_abi.BackColor = Color.Transparent
                    Me.edEt_banc1.BackColor = Color.Transparent
                End If
            End If
            If num_cab = 0 Then
                Me.edEt_cab.BackColor = Color.Transparent
                Me.edEt_banc2.BackColor = Color.Transparent
            Else
                ' The same dt is reused for the CAB lookup, which also passes the ABI number read
                ' above. The CAB result therefore depends on num_abi, and a CAB checked with ABI 0
                ' is looked up using "0".
                oMenu.ValCodiceDb(num_cab.ToString, Me.DittaCorrente, "CAB", "N", "", dt, num_abi.ToString, "", "")
                If dt.Rows.Count = 0 OrElse NTSCInt(dt.Rows(0)("abcabichk")) = 1 Then
                    Me.edEt_cab.BackColor = Color.Salmon
                    Me.edEt_banc2.BackColor = Color.Salmon
                Else
                    Me.edEt_cab.BackColor = Color.Transparent
                    Me.edEt_banc2.BackColor = Color.Transparent
                End If
            End If
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Contract loading is done entirely by CLEMGDOCU; the form only reports errors.
    ''' </summary>
    Public Overridable Sub cmdCaricaContratti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCaricaContratti.Click
        Try
            CType(oCleGsor, CLEMGDOCU).CaricaContrattiCliente()
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' A new BindingSource is built on each call, so calling this again rebinds grPromo to whatever
    ''' dttPromozioni currently references.
    ''' </summary>
    Public Overridable Sub CaricaGrigliaPromozioni()
        Try
            dcPromozioni = New BindingSource
            dcPromozioni.DataSource = CType(Me.oCleGsor, CLEMGDOCU).dttPromozioni
            Me.grPromo.DataSource = dcPromozioni
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdAnnullaPromo_Click( _
       ByVal sender As Object, _
       ByVal e As System.EventArgs _
       ) _
       Handles cmdAnnullaPromo.Click
        ' The wait cursor is set before the promotion call, and Finally restores the default
        ' cursor even when the call throws.
        Try
            Cursor = Cursors.WaitCursor
            CType(Me.oCleGsor, CLEMGDOCU).AnnullaPromozioni()
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Public Overridable Sub cmdApplicaPromo_Click( _
       ByVal sender As Object, _
       ByVal e As System.EventArgs _
       ) _
       Handles cmdApplicaPromo.Click
        Try
            ' This follows the same cursor pattern as cancelling, around ApplicaPromozioni.
            Cursor = Cursors.WaitCursor
            CType(Me.oCleGsor, CLEMGDOCU).ApplicaPromozioni()
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' The first contract slot is identified by an empty string, while the other five buttons pass
    ''' "2" to "6".
    ''' </summary>
    Public Overridable Sub cmdCancContratto1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto1.Click
        Try
            CType(oCleGsor, CLEMGDOCU).CancellaContratto("")
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdCancContratto2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto2.Click
        Try
            CType(oCleGsor, CLEMGDOCU).CancellaContratto("2")
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdCancContratto3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto3.Click
        Try
            CType(oCleGsor, CLEMGDOCU).CancellaContratto("3")
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdCancContratto4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto4.Click
        Try
            CType(oCleGsor, CLEMGDOCU).CancellaContratto("4")
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdCancContratto5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto5.Click
        Try
            CType(oCleGsor, CLEMGDOCU).CancellaContratto("5")
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdCancContratto6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto6.Click
        Try
            CType(oCleGsor, CLEMGDOCU).CancellaContratto("6")
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Passes dttOmaggi to the FRMMGOMGP child form through clePar.ctlPar1. Gift articles are added
    ''' only if clePar.bPar1 is True once RunChild returns.
    ''' </summary>
    Public Overridable Sub MostraPropostaOmaggi()
        Dim clePar As CLE__CLDP
        Try
            clePar = New CLE__CLDP
            clePar.ctlPar1 = CType(oCleGsor, CLEMGDOCU).dttOmaggi
            oMenu.RunChild("SytaVan", "FRMMGOMGP", "", Me.DittaCorrente, "", "BNMGDOCU", clePar, "", True, True)
            If Not clePar.bPar1 Then Exit Sub
            CType(oCleGsor, CLEMGDOCU).AggiungiArticoliOmaggio()
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False only when the user answers Cancel, or when an exception is caught, because the
    ''' Catch path ends without a Return and a Boolean function then yields False. True lets the
    ''' caller go on. Nothing is asked when there are no promotions or dttEC has no rows.
    ''' </summary>
    Public Overridable Function RicalcoloPromozioni() As Boolean
        Dim sMsgErr As String
        Dim sMsg As String = ""
        Try
            If CType(oCleGsor, CLEMGDOCU).dttPromozioni Is Nothing OrElse CType(oCleGsor, CLEMGDOCU).dttPromozioni.Rows.Count = 0 OrElse CType(oCleGsor, CLEMGDOCU).dttEC.Rows.Count = 0 Then
                Return True
            End If
            ' When this flag is set, promotions are applied without asking the user.
            If CType(oCleGsor, CLEMGDOCU).bSalvaNuovoDocApplicaPromo Then
                CType(oCleGsor, CLEMGDOCU).ApplicaPromozioni()
            Else

                ' Asks to apply the promotions when every promotion row has backcolor_row -1.
                If CType(oCleGsor, CLEMGDOCU).dttPromozioni.Select("backcolor_row = -1").Length = CType(oCleGsor, CLEMGDOCU).dttPromozioni.Rows.Count Then
                    sMsg = oApp.Tr(Me, 130602744612769343, "Non sono state applicate le promozioni associate ai contratti presenti." & vbCrLf & _
                       "Procedere ora l'applicazione delle promozioni?")
                ElseIf CType(oCleGsor, CLEMGDOCU).dttPromozioni.Select("backcolor_row = " & Color.MistyRose.ToArgb).Length > 0 Then
                    ' Reached when at least one row carries the MistyRose ARGB value in
                    ' backcolor_row, which this code treats as the document having changed after
                    ' promotions were calculated. Any other mix of colours returns True with no
                    ' prompt.
                    sMsg = oApp.Tr(Me, 130602744700534334, "Sono state apportate delle modifiche al documento dopo aver calcolato le promozioni." & vbCrLf & _
                       "Procedere con il ricalcolo delle promozioni?" & vbCrLf & _
                       "NOTA: Eventuali rettifiche alle righe generate da una promozione saranno perse.")
                Else
                    Return True
                End If
                ' Yes applies the promotions, No falls through to Return True without applying,
                ' and Cancel returns False.
                Select Case oApp.MsgBoxInfoYesNoCancel_DefYes(sMsg)
                    Case MsgBoxResult.Cancel
                        Return False
                    Case MsgBoxResult.Yes
                        CType(oCleGsor, CLEMGDOCU).ApplicaPromozioni()
                End Select
            End If
            Return True
        Catch ex As Exception
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    ''' <summary>
    ''' Resets the state through SetStato(0, False), then zeroes the document number and selects it
    ''' so a new number can be typed straight over it.
    ''' </summary>
    Public Overridable Sub RipristinaInterfaccia()
        Try
            SetStato(0, False)
            Me.edNumDoc.TextInt = 0
            Me.edNumDoc.SelectAll()
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Function CheckRiapriDocSuSalva() As Boolean
        Try
            ' A value of -1 always asks for a reopen, 1 asks only when the toolbar toggle is
            ' checked, and any other value returns False. And does not short-circuit, so Checked
            ' is read even when the first test fails.
            If CType(oCleGsor, CLEMGDOCU).bRiapriDocSuSalva = -1 Then
                Return True
            ElseIf CType(oCleGsor, CLEMGDOCU).bRiapriDocSuSalva = 1 And Me.tlbRiapriDopoSalva.Checked Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Dim sMsgErr As String
            sMsgErr = GestError(ex, Me, "", _
            oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
#End Region
End Class
