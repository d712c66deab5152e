Imports System.IO
Imports Xunit

''' <summary>062: the file manager FRM__GESF (BN__GESF) on CLE__BASN, opened through RunChild in the program's office folder.</summary>
Public Class GesfFormTest
  ''' <summary>A folder zz062gesf in the office folder with a file (prova.txt) and a folder holding a file (piena).</summary>
  Private Function Cartella() As String
    Dim strDir As String = Path.Combine(NuovaApp().OfficeDir, "zz062gesf")
    If Directory.Exists(strDir) Then Directory.Delete(strDir, True)
    Directory.CreateDirectory(Path.Combine(strDir, "piena"))
    File.WriteAllText(Path.Combine(Path.Combine(strDir, "piena"), "dentro.txt"), "x")
    File.WriteAllText(Path.Combine(strDir, "prova.txt"), "x")
    Return strDir
  End Function

  Private Sub Posiziona(ByVal frm As Object, ByVal strNome As String)
    Dim n As Integer = frm.dcFile.Find("xx_name", strNome)
    Assert.True(n >= 0, strNome & " non è nella lista")
    frm.grvFile.FocusedRowHandle = n
  End Sub

  ''' <summary>Opens the window, goes into zz062gesf with "Passa a cartella" and deletes the row strNome with "Cancella".</summary>
  Private Function Cancella(ByRef host As Form, ByVal strNome As String) As Object
    Dim frm As Object = ApriForm("BN__GESF", "FRM__GESF", host)
    Posiziona(frm, "zz062gesf")
    frm.cmdPassaa.PerformClick()
    Application.DoEvents()
    Assert.EndsWith("zz062gesf", CStr(frm.strCurDir))
    Posiziona(frm, strNome)
    frm.cmdCancella.PerformClick()
    Application.DoEvents()
    Return frm
  End Function

  <Fact>
  Public Sub CmdCancella_FileConfermato_TolteDalDiscoEDallaLista()
    Dim strDir As String = Cartella()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Cancella(host, "prova.txt")
        Assert.False(File.Exists(Path.Combine(strDir, "prova.txt")))
        Assert.True(frm.dcFile.Find("xx_name", "prova.txt") < 0)
        Assert.True(frm.dcFile.Find("xx_name", "piena") >= 0)
        ' Only the question "Confermi la cancellazione", answered Yes.
        Assert.Equal(1, op.lstRisposte.Count)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Directory.Delete(strDir, True)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CmdCancella_CartellaConFile_NonCancella()
    Dim strDir As String = Cartella()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Cancella(host, "piena")
        Assert.True(File.Exists(Path.Combine(Path.Combine(strDir, "piena"), "dentro.txt")))
        ' The question, then "Non è possibile cancellare la directory: contiene dei files".
        Assert.Equal(2, op.lstRisposte.Count)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Directory.Delete(strDir, True)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CmdCancella_DirectorySuperiore_NonCancella()
    Dim strDir As String = Cartella()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Cancella(host, "DIRECTORY SUPERIORE")
        Assert.True(Directory.Exists(strDir))
        Assert.True(frm.dcFile.Find("xx_name", "prova.txt") >= 0)
        Assert.Equal(2, op.lstRisposte.Count)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Directory.Delete(strDir, True)
      End Try
    End Using
  End Sub

  ''' <summary>"Crea directory" in zz062gesf, the name typed in the input box and confirmed: the folder is made and listed.</summary>
  <Fact>
  Public Sub CmdCreaDir_NomeDigitato_CartellaCreata()
    Dim strDir As String = Cartella()
    Dim host As Form = Nothing
    Dim frm As Object = ApriForm("BN__GESF", "FRM__GESF", host)
    Dim op As New OperatoreCheRisponde
    Try
      Posiziona(frm, "zz062gesf")
      frm.cmdPassaa.PerformClick()
      Application.DoEvents()
      Using tmr As New Timer
        tmr.Interval = 100
        AddHandler tmr.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                 If f.Modal AndAlso f.Controls.OfType(Of TextBox).Any Then
                                   f.Controls.OfType(Of TextBox).First.Text = "nuova"
                                   f.AcceptButton.PerformClick()
                                   Exit For
                                 End If
                               Next
                             End Sub
        tmr.Start()
        frm.cmdCreaDir.PerformClick()
      End Using
      Assert.Empty(op.lstRisposte)
      Assert.True(Directory.Exists(Path.Combine(strDir, "nuova")))
      Assert.True(frm.dcFile.Find("xx_name", "nuova") >= 0)
    Finally
      op.Dispose()
      ChiudiForm(frm, host)
      Directory.Delete(strDir, True)
    End Try
  End Sub
End Class
