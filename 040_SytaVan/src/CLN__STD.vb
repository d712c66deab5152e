Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Reflection
Imports System.Globalization

''' <summary>
''' Shared helpers of the framework: conversions that treat Nothing and DBNull as empty, SQL
''' literals, error reporting, loading of parts by name. Partial: one file per area.
''' </summary>
Public Class CLN__STD
  Public Shared strSep As Char = "\"c
  Public Shared FRIENDLY As Boolean = False
  Public Shared IOS As Boolean = False
  Public Shared ANDROID As Boolean = False
  Public Shared LogDir As String = ""
  Public Shared SerieMaxLen As Integer = 3
  Public Shared CodartMaxLen As Integer = 50
  Public Shared DesartMaxLen As Integer = 40
  Public Shared dMoltiplicatoreInterfaccia As Decimal = 1

#Region " Conversioni "
  Private Shared Function IsEmpty(ByVal o As Object) As Boolean
    Return o Is Nothing OrElse TypeOf o Is DBNull
  End Function

  Public Shared Function NTSCStr(ByVal o As Object) As String
    If IsEmpty(o) Then Return ""
    Return o.ToString
  End Function

  Public Shared Function NTSCDec(ByVal o As Object) As Decimal
    If IsEmpty(o) Then Return 0
    If TypeOf o Is Boolean Then Return If(CBool(o), -1D, 0D)
    If TypeOf o Is String Then
      Dim s As String = CStr(o).Trim
      If s = "" Then Return 0
      Dim d As Decimal
      ' A point with no comma is a decimal point (text the code wrote invariant), not a thousands one.
      If Decimal.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, d) Then Return d
      If Decimal.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
      If Decimal.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, d) Then Return d
      If Decimal.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, d) Then Return d
      Return CDec(Val(s))
    End If
    Return Convert.ToDecimal(o)
  End Function

  Public Shared Function NTSCInt(ByVal o As Object) As Integer
    Return CInt(Math.Round(NTSCDec(o), MidpointRounding.AwayFromZero))
  End Function

  Public Shared Function NTSCLng(ByVal o As Object) As Long
    Return CLng(Math.Round(NTSCDec(o), MidpointRounding.AwayFromZero))
  End Function

  Public Shared Function NTSCDate(ByVal o As Object) As Date
    If IsEmpty(o) Then Return IntSetDate("01/01/1900")
    If TypeOf o Is Date Then Return CDate(o)
    Dim s As String = o.ToString.Trim
    If s = "" Then Return IntSetDate("01/01/1900")
    Dim d As Date
    If Date.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
    Return Date.Parse(s, CultureInfo.InvariantCulture)
  End Function

  ''' <summary>A date written dd/MM/yyyy, whatever the machine's culture.</summary>
  Public Shared Function IntSetDate(ByVal strData As String) As Date
    Return Date.ParseExact(strData.Trim, New String() {"dd/MM/yyyy", "d/M/yyyy", "dd/MM/yyyy HH:mm:ss"}, CultureInfo.InvariantCulture, DateTimeStyles.None)
  End Function

  Public Shared Function ArrDbl(ByVal dValore As Double, ByVal nDec As Integer) As Double
    Return Math.Round(dValore, nDec, MidpointRounding.AwayFromZero)
  End Function

  ''' <summary>Rounds half away from zero, as ArrDbl, for amounts.</summary>
  Public Shared Function ArrDblEcc(ByVal dValore As Double, ByVal nDec As Integer) As Double
    Return ArrDbl(dValore, nDec)
  End Function

  Public Shared Function ValoriUguali(ByVal strVal1 As String, ByVal strVal2 As String) As Boolean
    Return NTSCStr(strVal1) = NTSCStr(strVal2)
  End Function

  ''' <summary>A value proposed for a short (Int16) column that doesn't fit in it.</summary>
  Public Shared Function CheckCellaShort(ByVal e As DataColumnChangeEventArgs, ByRef strErr As String) As Boolean
    strErr = ""
    If e.Column.DataType IsNot GetType(Short) OrElse IsEmpty(e.ProposedValue) Then Return True
    Dim d As Decimal = NTSCDec(e.ProposedValue)
    If d >= Short.MinValue AndAlso d <= Short.MaxValue Then Return True
    strErr = "Valore fuori dai limiti consentiti (" & Short.MinValue & " / " & Short.MaxValue & ")"
    Return False
  End Function

  Public Shared Function FineMese(ByVal strData As String) As Date
    Dim d As Date = NTSCDate(strData)
    Return New Date(d.Year, d.Month, Date.DaysInMonth(d.Year, d.Month))
  End Function

  ''' <summary>Hours and hundredths (1.50) to hours and minutes (1.30).</summary>
  Public Shared Function ConvOra100Ora60(ByVal dOre As Double, Optional ByVal nDec As Integer = 4) As Double
    Dim nOre As Double = Math.Truncate(dOre)
    Return ArrDbl(nOre + (dOre - nOre) * 60 / 100, nDec)
  End Function

  ''' <summary>Hours and minutes (1.30) to hours and hundredths (1.50).</summary>
  Public Shared Function ConvOra60Ora100(ByVal dOre As Double, Optional ByVal nDec As Integer = 4) As Double
    Dim nOre As Double = Math.Truncate(dOre)
    Return ArrDbl(nOre + (dOre - nOre) * 100 / 60, nDec)
  End Function

  Public Shared Function ConvOra60Minuti(ByVal dOre As Double, Optional ByVal nDec As Integer = 4) As Double
    Dim nOre As Double = Math.Truncate(dOre)
    Return ArrDbl(nOre * 60 + (dOre - nOre) * 100, nDec)
  End Function

  Public Shared Function TestSerieMaxLen(ByVal strSerie As String, ByVal bMsg As Boolean) As String
    strSerie = NTSCStr(strSerie)
    If strSerie.Length > SerieMaxLen Then Return strSerie.Substring(0, SerieMaxLen)
    Return strSerie
  End Function

  Public Shared Function AddDirSep(ByVal strDir As String) As String
    If strDir.EndsWith(strSep) Then Return strDir
    Return strDir & strSep
  End Function
#End Region

#Region " SQL "
  Public Shared Function CStrSQL(ByVal o As Object) As String
    Return "'" & NTSCStr(o).Replace("'", "''") & "'"
  End Function

  Public Shared Function CDblSQL(ByVal o As Object) As String
    Return NTSCDec(o).ToString(CultureInfo.InvariantCulture)
  End Function

  ''' <summary>A date literal that both the database and a DataTable's Select read (the code uses it in both).</summary>
  Public Shared Function CDataSQL(ByVal o As Object) As String
    Return "'" & NTSCDate(o).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture) & "'"
  End Function

  Public Shared Function CDataOraSQL(ByVal o As Object) As String
    Return "'" & NTSCDate(o).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
  End Function

  ''' <summary>Strings for report formulas: quoted, with quotes doubled.</summary>
  Public Shared Function ConvStrRpt(ByVal o As Object) As String
    Return """" & NTSCStr(o).Replace("""", """""") & """"
  End Function

  Public Shared Function ConvDataRpt(ByVal o As Object) As String
    Return "Date(" & NTSCDate(o).ToString("yyyy,MM,dd", CultureInfo.InvariantCulture) & ")"
  End Function
#End Region

#Region " Ambiente "
  Public Shared Function IsWebApp() As Boolean
    Return False
  End Function

  Public Shared Function IsBis() As Boolean
    Return False
  End Function
#End Region

#Region " Errori "
  ''' <summary>
  ''' Builds the error text (message, origin, SQL, context), appends it to strLogFile when one is
  ''' named and returns it, for the caller to wrap in NTSException; with bShow the message is shown
  ''' through the CLE__APP of obj (its oApp), which in batch writes it to BusNet_msgbox.log.
  ''' </summary>
  Public Shared Function GestError(ByVal ex As Exception, ByRef obj As Object, Optional ByVal strAdd As String = "", Optional ByVal strInfo As String = "", _
                                   Optional ByVal strLogFile As String = "", Optional ByVal bShow As Boolean = False) As String
    Dim strMsg As String = ex.Message
    Dim strLog As String = Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & If(obj Is Nothing, "", obj.GetType.FullName & ": ") & strMsg & _
        If(strAdd = "", "", vbCrLf & strAdd) & If(strInfo = "", "", vbCrLf & strInfo) & vbCrLf & ex.StackTrace
    If strLogFile <> "" Then
      Try
        File.AppendAllText(strLogFile, strLog & vbCrLf)
      Catch
      End Try
    End If
    If bShow Then
      Dim oApp As CLE__APP = AppDi(obj)
      If oApp Is Nothing Then WriteMsgBoxToLog(strLog) Else oApp.MsgBoxErr(strMsg)
    End If
    Return strMsg
  End Function

  ''' <summary>The CLE__APP that obj (a window, an entity, a data class) keeps in its oApp; Nothing if none.</summary>
  Private Shared Function AppDi(ByVal obj As Object) As CLE__APP
    Const bf As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase Or BindingFlags.DeclaredOnly
    Dim t As Type = If(obj Is Nothing, Nothing, obj.GetType)
    While t IsNot Nothing
      Dim f As FieldInfo = t.GetField("oApp", bf)
      If f IsNot Nothing AndAlso GetType(CLE__APP).IsAssignableFrom(f.FieldType) Then Return CType(f.GetValue(obj), CLE__APP)
      Dim p As PropertyInfo = t.GetProperty("oApp", bf)
      If p IsNot Nothing AndAlso GetType(CLE__APP).IsAssignableFrom(p.PropertyType) Then Return CType(p.GetValue(obj, Nothing), CLE__APP)
      t = t.BaseType
    End While
    Return Nothing
  End Function

  ''' <summary>Entities rethrow what they catch, so forms report it.</summary>
  Public Shared Function GestErrorCallThrow() As Boolean
    Return True
  End Function

  ''' <summary>
  ''' An error caught by a window (or a control of one) is shown as GestError(..., True) shows it, with the
  ''' application's error information and log, and the window goes on; one caught by an entity or a data
  ''' class goes on to its caller as NTSException.
  ''' </summary>
  Public Shared Sub GestErr(ByVal ex As Exception, ByRef obj As Object, Optional ByVal strAdd As String = "")
    If TypeOf obj Is System.Windows.Forms.Control Then
      Dim oApp As CLE__APP = AppDi(obj)
      GestError(ex, obj, strAdd, If(oApp Is Nothing, "", oApp.InfoError), If(oApp Is Nothing, "", oApp.ErrorLogFile), True)
      Return
    End If
    If TypeOf ex Is NTSException Then Throw ex
    Throw New NTSException(GestError(ex, obj, strAdd, ""), ex)
  End Sub

  Public Shared Sub WriteMsgBoxToLog(ByVal strMsg As String)
    Try
      Dim strDir As String = If(LogDir = "", Path.GetTempPath, LogDir)
      File.AppendAllText(Path.Combine(strDir, "BusNet_msgbox.log"), Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & strMsg & vbCrLf)
    Catch
    End Try
  End Sub

  Public Shared Function TraduciMessaggio(ByVal strProgram As String, ByVal strDir As String, ByVal strLingua As String, ByVal lMsgId As Long, ByVal strMsg As String) As String
    Try
      Return LocalizationManager.LoadMessage(strDir & strProgram & "_" & strLingua & ".int", lMsgId.ToString, strMsg)
    Catch
      Return strMsg.Replace("|", "")
    End Try
  End Function
#End Region

#Region " Classi personalizzate e DLL "
  ''' <summary>
  ''' A class marked CustomClass answers a method through its own "Custom" + name method, which
  ''' takes the argument list and returns the result; anything else runs the standard code.
  ''' </summary>
  Public Shared Function CheckInvokeCustomFunction(ByVal bCustomClass As Boolean, ByVal obj As Object, ByVal mi As MethodBase, _
                                                   ByRef ris As ArrayList, ByRef oOut As Object) As Boolean
    If Not bCustomClass OrElse obj Is Nothing Then Return False
    Dim m As MethodInfo = obj.GetType.GetMethod("Custom" & mi.Name, New Type() {GetType(ArrayList)})
    If m Is Nothing Then Return False
    oOut = m.Invoke(obj, New Object() {ris})
    Return True
  End Function

  ''' <summary>Folder that holds the parts: NetDir when it has them, else the running program's.</summary>
  Public Shared Function DirParti(ByVal strNetDir As String, ByVal strDll As String) As String
    If strNetDir <> "" AndAlso File.Exists(Path.Combine(strNetDir.Replace("\"c, Path.DirectorySeparatorChar), strDll & ".dll")) Then
      Return strNetDir.Replace("\"c, Path.DirectorySeparatorChar)
    End If
    Return AppDomain.CurrentDomain.BaseDirectory
  End Function

  ''' <summary>
  ''' Creates the entity of a program: the class CL + strEntity without its first letter
  ''' (BEPRCAGE gives SytaVan.CLEPRCAGE) from the part strEntity.dll.
  ''' </summary>
  Public Shared Function NTSIstanziaDll(ByVal strServerDir As String, ByVal strNetDir As String, ByVal strChild As String, _
                                        ByVal strEntity As String, ByRef oEntity As Object, ByRef strErr As String, _
                                        Optional ByVal bCustom As Boolean = False, Optional ByVal strPar1 As String = "", _
                                        Optional ByVal strPar2 As String = "") As Boolean
    Try
      strErr = ""
      Dim strFile As String = Path.Combine(DirParti(strNetDir, strEntity), strEntity & ".dll")
      Dim asm As Assembly = Assembly.LoadFrom(strFile)
      Dim strClass As String = "SytaVan.CL" & strEntity.Substring(1)
      Dim t As Type = asm.GetType(strClass, False, True)
      If t Is Nothing Then
        strErr = "Class '" & strClass & "' not found in '" & strFile & "'"
        Return False
      End If
      oEntity = Activator.CreateInstance(t)
      Return True
    Catch ex As Exception
      strErr = ex.Message
      Return False
    End Try
  End Function
#End Region
End Class
