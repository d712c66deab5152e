' An on-screen keypad builds a command string one key at a time and then types it out as
' keystrokes. Each button handler passes one token to LeggiComandoTastierino, which appends it to
' oCleGsre.strComandiTestierino or, for "C", trims its last character. MostraComandiTastierino
' then redraws lbComandi, showing M as "%+" and S as "%-". cmdROk_Click takes the label text,
' strips the percent signs, sends it through NTSSendKeys followed by ENTER, and clears both the
' stored string and the label. Every handler passes exceptions to CLN__STD.GestError instead of
' letting them escape the click.
Imports System.Data.SqlClient
Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__DATI

Partial Public Class FRMREGSRE
    Inherits FRM__CHIL


#Region " Metodi Tastierino "
    ''' <summary>
    ''' The digit buttons, "00" and the decimal point each pass their literal text. Routing every
    ''' token through LeggiComandoTastierino keeps the stored string and the label in step.
    ''' </summary>
    Public Overridable Sub cmdR0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdR0.Click
        Try
            LeggiComandoTastierino("0")
        Catch ex As Exception
            ' GestError receives the form, the application's error info and its log file, so a
            ' failure in a keypad click is reported there rather than raised to the caller.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdR00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdR00.Click
        Try
            LeggiComandoTastierino("00")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdRPunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdRPunto.Click
        Try
            LeggiComandoTastierino(".")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdR1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdR1.Click
        Try
            LeggiComandoTastierino("1")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdR2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdR2.Click
        Try
            LeggiComandoTastierino("2")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdR3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdR3.Click
        Try
            LeggiComandoTastierino("3")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdR4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdR4.Click
        Try
            LeggiComandoTastierino("4")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdR5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdR5.Click
        Try
            LeggiComandoTastierino("5")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdR6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdR6.Click
        Try
            LeggiComandoTastierino("6")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdR7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdR7.Click
        Try
            LeggiComandoTastierino("7")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdR8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdR8.Click
        Try
            LeggiComandoTastierino("8")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdR9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdR9.Click
        Try
            LeggiComandoTastierino("9")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' X is stored and shown unchanged; only M and S get a different display form.
    ''' </summary>
    Public Overridable Sub cmdRX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdRX.Click
        Try
            LeggiComandoTastierino("X")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' This button adds a plain "-". Stored "5-" is shown as "5-" and sent as "5-", while stored
    ''' "5S" is shown as "5%-" but is also sent as "5-" once the percent sign is stripped.
    ''' </summary>
    Public Overridable Sub cmdRAbbuono_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdRAbbuono.Click
        Try
            LeggiComandoTastierino("-")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' S is stored as one character, so a single C press removes it even though the label shows it
    ''' as two characters.
    ''' </summary>
    Public Overridable Sub cmdRSconto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdRSconto.Click
        Try
            LeggiComandoTastierino("S")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' M is stored as one character and shown as "%+".
    ''' </summary>
    Public Overridable Sub cmdRMagg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdRMagg.Click
        Try
            LeggiComandoTastierino("M")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdROk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdROk.Click
        Try
            ' With an empty label nothing is sent and the stored string is left as it is.
            If lbComandi.Text.Length = 0 Then Exit Sub
            Dim strCampioDaPassare As String
            ' The text comes from the label, not from the stored string, so the translated forms
            ' are what get sent. For example, stored "10M" is shown as "10%+" and sent as "10+".
            strCampioDaPassare = lbComandi.Text.Replace("%", "")
            NTSSendKeys.SendWait(0, strCampioDaPassare)
            ' ENTER is sent only after the command text, as a separate call.
            NTSSendKeys.SendWait(0, "{ENTER}")
            ' Both must be reset. If only the label were cleared, the old stored string would
            ' reappear at the next key press, because MostraComandiTastierino rebuilds the label
            ' from it.
            oCleGsre.strComandiTestierino = ""
            lbComandi.Text = ""
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdRC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdRC.Click
        Try
            LeggiComandoTastierino("C")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub LeggiComandoTastierino(ByVal strComando As String)
        Try
            ' C works as a backspace, not a full clear. For example, "12M" becomes "12".
            If strComando = "C" Then
                ' gestione cancellazione 
                If oCleGsre.strComandiTestierino.Length > 0 Then
                    oCleGsre.strComandiTestierino = oCleGsre.strComandiTestierino.Remove(oCleGsre.strComandiTestierino.Length - 1, 1)
                End If
            Else
                ' Multi-character tokens are appended whole, so "00" adds two characters and a
                ' later C removes only one of them.
                oCleGsre.strComandiTestierino &= strComando
            End If
            ' The label is redrawn after every change, including a C press that had nothing to
            ' remove.
            MostraComandiTastierino()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub MostraComandiTastierino()
        Try
            ' The translation affects only the display; the stored string keeps the single letters
            ' M and S. Since no key produces a literal "%", the strip in cmdROk_Click removes only
            ' the characters added here.
            lbComandi.Text = oCleGsre.strComandiTestierino.Replace("M", "%+").Replace("S", "%-")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


#End Region


End Class
