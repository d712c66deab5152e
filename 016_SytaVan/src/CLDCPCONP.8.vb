' Builds a Visual Basic script class from procedure text stored in the database, compiles it
' through the application object, and pushes the current configuration context into the compiled
' instance's public fields by reflection. CreaAssemblyScript fills a source template with every
' script procedure for the company, asks oApp.MakeScript to compile it as class CP_1, and then
' sets each declared global by name, so the template's field names and the reflection lookups must
' match. In validation mode a candidate procedure text replaces its stored version and only
' compilation is checked. The other functions read the text of preload procedures that are not
' script procedures, or start one of two script control variants.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports System.Text

Partial Public Class CLDCPCONP
  Inherits CLD__BASE

  ''' <summary>
  ''' Returns True when the script compiled, or when no compile was needed, and its fields were set;
  ''' returns False if compilation or the case lookup fails. Any exception is rethrown as
  ''' NTSException.
  ''' </summary>
  Public Overridable Function CreaAssemblyScript(ByRef oScrCp As INT__SCRIPT, ByVal oCldComm As CLDLBMENU _
                                                , ByVal dbConn As DbConnection, ByVal strDitta As String, ByVal nCodProc As Integer _
                                                , ByVal strTestoProc As String _
                                                , ByVal bValida As Boolean _
                                                , Optional ByVal lInstidTTCompcax As Integer = 0 _
                                                , Optional ByVal strCodart As String = "" _
                                                , Optional ByVal strCombin As String = "" _
                                                , Optional ByVal bSpeciale As Boolean = False _
                                                , Optional ByVal nGruppo As Integer = 0 _
                                                , Optional ByVal nSottoGruppo As Integer = 0 _
                                                , Optional ByVal strDesart As String = "" _
                                                , Optional ByVal strUnmis As String = "" _
                                                , Optional ByVal nUltfase As Integer = 0 _
                                                , Optional ByVal dtDataValListini As Date = #12:00:00 AM# _
                                                , Optional ByVal lConto As Integer = 0 _
                                                , Optional ByVal nListino As Integer = 0 _
                                                , Optional ByVal nValuta As Integer = 0 _
                                                , Optional ByVal dQuant As Decimal = 0 _
                                                , Optional ByVal lCasid As Integer = 0 _
                                                , Optional ByVal strSelez As String = "" _
                                                , Optional ByVal dMisura As Decimal = 0 _
                                                , Optional ByVal strDescompcas As String = "" _
                                                , Optional ByVal dPrezzo As Decimal = 0 _
                                                , Optional ByVal strCodconfPadre As String = "" _
                                                , Optional ByVal strIstanza As String = "" _
                                                , Optional ByVal strComponente As String = "" _
                                                , Optional ByVal nLingua As Integer = 0 _
                                                , Optional ByVal strDesartL As String = "" _
                                                , Optional ByVal dCoeff As Decimal = 0 _
                                                , Optional ByVal dCoeffUM As Decimal = 0 _
                                                , Optional ByVal strNewCodart As String = "" _
                                                , Optional ByVal dTempoAttr As Decimal = 0 _
                                                , Optional ByVal dTempoEsec As Decimal = 0 _
                                                ) As Boolean

    Dim strHeader As String = ""
    Dim strReference As String = ""
    Dim strImports As New StringBuilder
    Dim strGlobals As New StringBuilder
    Dim strCode As New StringBuilder
    Dim dttFields As New DataTable
    Dim mysql As String
    Dim rowProcedCp As DataRow
    Try
      ' An existing instance is reused when not validating, so compilation is skipped and only the
      ' field values below are refreshed. A Nothing instance, or any validation call, rebuilds the
      ' source and compiles again.
      If Not oScrCp Is Nothing And Not bValida Then
      Else
        ' The template holds five markers, *REFERENCE*, *IMPORTS*, *GLOBALS*, *CLASSNAME* and
        ' *CODE*, which are replaced below. The procedure texts land after Exec as members of the
        ' generated class. Exec itself just returns Nothing and sends errors to GestError.
        strHeader = "<nts>" & vbCrLf & _
                      "*REFERENCE*" & vbCrLf & _
                      "<reference assembly=""BDLBMENU.dll"" />" & vbCrLf & _
                      "<reference assembly=""BDCPCONP.dll"" />" & vbCrLf & _
                      "<scriptCode><![CDATA[" & vbCrLf & _
                      "Option Strict On" & vbCrLf & _
                      "Imports Microsoft.VisualBasic" & vbCrLf & _
                      "Imports System" & vbCrLf & _
                      "Imports System.Collections" & vbCrLf & _
                      "Imports System.Data" & vbCrLf & _
                      "Imports System.Data.Common" & vbCrLf & _
                      "Imports SytaVan" & vbCrLf & _
                      "Imports SytaVan.CLN__STD" & vbCrLf & _
                      "Imports SytaVan.CLDCPCONP" & vbCrLf & _
                      "*IMPORTS*" & vbCrLf & _
                      "Public Class *CLASSNAME*" & vbCrLf & _
                      "Implements INT__SCRIPT" & vbCrLf & _
                      "*GLOBALS*" & vbCrLf & _
                      "Public Function Exec(ByVal strCommand As String, byref oApp as Object, ByRef oIn As Object, ByRef oParam As Object) as Object Implements INT__SCRIPT.Exec" & vbCrLf & _
                      "  Try" & vbCrLf & _
                      "    Return Nothing" & vbCrLf & _
                      "  Catch ex As Exception" & vbCrLf & _
                      "    Dim strErr As String =  """"" & vbCrLf & _
                      "    strErr  = CLN__STD.GestError(ex, Nothing, """", ctype(oApp,cle__app).InfoError, ctype(oApp,cle__app).ErrorLogFile, True)" & vbCrLf & _
                      "    Return Nothing" & vbCrLf & _
                      "  End Try" & vbCrLf & _
                      "End Function" & vbCrLf & vbCrLf & _
                      "*CODE*" & vbCrLf & vbCrLf & _
                      "End Class" & vbCrLf & _
                      "]]></scriptCode>" & vbCrLf & _
                      "</nts>" & vbCrLf


        ' Leggo le procedure
        If bValida Then
          ' While validating, the stored copy of the procedure being checked (pr_codice =
          ' nCodProc) is left out and only context 'F' rows are read. The candidate text is then
          ' appended instead, so it compiles together with the other procedures. The normal build
          ' takes every script procedure of the company, in any context.
          mysql = " SELECT * FROM confproc  WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND pr_context = 'F' AND pr_scriptnet = 'S' AND pr_codice <> " & nCodProc
        Else
          mysql = " SELECT * FROM confproc  WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND pr_scriptnet = 'S'"
        End If
        ' Runs on the caller's connection against the company database. The same DataTable
        ' variable is reused later for the case lookup.
        dttFields = OpenRecordset(mysql, CLE__APP.DBTIPO.DBAZI, dbConn)
        If dttFields.Rows.Count > 0 Then
          For i As Integer = 0 To dttFields.Rows.Count - 1
            ' Each procedure body is appended on its own line, in the order the query returns the
            ' rows. An empty result leaves *CODE* with only the candidate text, or nothing at all.
            strCode.Append(CLN__STD.NTSCStr(dttFields.Rows(i).Item("pr_testo")) & vbCrLf)
          Next
        End If

        If bValida Then
          ' The candidate text goes last, indented two spaces. When it is the only code, the Trim
          ' applied later removes that indent.
          strCode.Append("  " & strTestoProc & vbCrLf)
        Else

        End If

        ' Every global declared here is a target of the GetField calls below. Renaming one on only
        ' one side makes the value silently skip, because a missing field yields Nothing and is
        ' ignored.
        strGlobals.Append("Public oApp as CLE__APP = Nothing" & vbCrLf)

        strGlobals.Append("Public oCldComm as CLDLBMENU = Nothing" & vbCrLf)
        strGlobals.Append("Public oCldConp as CLDCPCONP = Nothing" & vbCrLf)
        strGlobals.Append("Public dbConn as DbConnection = Nothing" & vbCrLf)
        strGlobals.Append("Public Z_CODART as string" & vbCrLf)
        strGlobals.Append("Public Z_COMBIN as string" & vbCrLf)
        strGlobals.Append("Public Z_SPECIALE as string" & vbCrLf)
        strGlobals.Append("Public Z_GRUPPO as integer" & vbCrLf)
        strGlobals.Append("Public Z_SOTTOGRUPPO as integer" & vbCrLf)
        strGlobals.Append("Public Z_DESART as string" & vbCrLf)
        strGlobals.Append("Public Z_UNMIS as string" & vbCrLf)
        strGlobals.Append("Public Z_FASE as integer" & vbCrLf)
        ' Declared as a string because the date is passed in as its short date text.
        strGlobals.Append("Public Z_DATAVALLISTINO as string" & vbCrLf)
        strGlobals.Append("Public Z_CLIENTE as integer" & vbCrLf)
        strGlobals.Append("Public Z_LISTINO as integer" & vbCrLf)
        strGlobals.Append("Public Z_VALUTA as integer" & vbCrLf)
        strGlobals.Append("Public Z_QUANT as decimal" & vbCrLf)
        strGlobals.Append("Public Z_NEUTROPAD as string" & vbCrLf)
        strGlobals.Append("Public Z_ISTANZA as string" & vbCrLf)
        strGlobals.Append("Public Z_COMPONENTE as string" & vbCrLf)
        strGlobals.Append("Public Z_INSTIDTTCOMPCAX as integer" & vbCrLf)
        strGlobals.Append("Public Z_COEFFICIENTE as decimal" & vbCrLf)
        strGlobals.Append("Public Z_COEFFICIENTE_UM as decimal" & vbCrLf)
        strGlobals.Append("Public Z_NEWCODART as string" & vbCrLf)
        strGlobals.Append("Public Z_TEMPOATTR as decimal" & vbCrLf)
        strGlobals.Append("Public Z_TEMPOESEC as decimal" & vbCrLf)
        strGlobals.Append("Public Z_LINGUA as integer" & vbCrLf)
        strGlobals.Append("Public Z_DESARTL as string" & vbCrLf)
        strGlobals.Append("Public Z_CODCAS as string" & vbCrLf)
        ' Boolean, unlike Z_SPECIALE, which carries "S"/"N" as a string.
        strGlobals.Append("Public Z_SELCAS as boolean" & vbCrLf)
        strGlobals.Append("Public Z_MISURA as decimal" & vbCrLf)
        strGlobals.Append("Public Z_TESTO as string" & vbCrLf)
        strGlobals.Append("Public Z_PREZZO as decimal" & vbCrLf)
        strGlobals.Append("Public Z_DESCAS as string" & vbCrLf)
        strGlobals.Append("Public Z_DESRIDCAS as string" & vbCrLf)
        ' strReference and strImports are never filled, so their markers become empty lines.
        strHeader = strHeader.Replace("*REFERENCE*", strReference)
        strHeader = strHeader.Replace("*IMPORTS*", strImports.ToString)
        strHeader = strHeader.Replace("*GLOBALS*", strGlobals.ToString)
        ' The class name must equal the "CP_1" passed to MakeScript, or the compiled class will
        ' not be found under that name.
        strHeader = strHeader.Replace("*CLASSNAME*", "CP_1")
        ' Trim removes the trailing line break left by the last Append, along with any leading
        ' whitespace.
        strHeader = strHeader.Replace("*CODE*", strCode.ToString.Trim)

        ' Debug.Print is compiled only into debug builds; these two lines time the compilation.
        Debug.Print("PRIMA MAKE SCRIPT " & Now & "." & Now.Millisecond)
        ' A failed compile returns False before any field is touched.
        If Not oApp.MakeScript("", "CP_1", oScrCp, strHeader) Then
          Return False
        End If
        Debug.Print("DOPO MAKE SCRIPT " & Now & "." & Now.Millisecond)
      End If

      ' Validation ends here: the caller only learns whether the combined source compiled, and no
      ' context is pushed.
      If bValida Then
        Return True
      End If
      ' From here oScrCp must be an instance. Each GetField looks up a public instance field by
      ' exact name, and a field the class does not declare is simply skipped.
      Dim fldInfo As System.Reflection.FieldInfo = Nothing

      fldInfo = oScrCp.GetType().GetField("oApp")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, oApp)

      fldInfo = oScrCp.GetType().GetField("oCldComm")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, oCldComm)

      fldInfo = oScrCp.GetType().GetField("oCldConp")
      ' The instance receives this object, so procedure code can call back into the members of
      ' this class.
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, Me)

      fldInfo = oScrCp.GetType().GetField("dbConn")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, dbConn)

      fldInfo = oScrCp.GetType().GetField("Z_CODART")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, strCodart)

      fldInfo = oScrCp.GetType().GetField("Z_COMBIN")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, strCombin)

      fldInfo = oScrCp.GetType().GetField("Z_SPECIALE")
      ' IIf returns Object; NTSCStr turns "S" or "N" into the string the global expects.
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, CLN__STD.NTSCStr(IIf(bSpeciale, "S", "N")))

      fldInfo = oScrCp.GetType().GetField("Z_GRUPPO")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, nGruppo)

      fldInfo = oScrCp.GetType().GetField("Z_SOTTOGRUPPO")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, nSottoGruppo)

      fldInfo = oScrCp.GetType().GetField("Z_DESART")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, strDesart)

      fldInfo = oScrCp.GetType().GetField("Z_UNMIS")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, strUnmis)

      fldInfo = oScrCp.GetType().GetField("Z_FASE")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, nUltfase)

      fldInfo = oScrCp.GetType().GetField("Z_DATAVALLISTINO")
      ' The default parameter is Date.MinValue, so an omitted date becomes the culture-dependent
      ' short text of that minimum date, not an empty string.
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, CLN__STD.NTSCStr(dtDataValListini.ToShortDateString))

      fldInfo = oScrCp.GetType().GetField("Z_CLIENTE")
      ' The account code is published to scripts under the name Z_CLIENTE.
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, lConto)

      fldInfo = oScrCp.GetType().GetField("Z_LISTINO")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, nListino)

      fldInfo = oScrCp.GetType().GetField("Z_VALUTA")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, nValuta)

      fldInfo = oScrCp.GetType().GetField("Z_QUANT")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, dQuant)

      fldInfo = oScrCp.GetType().GetField("Z_NEUTROPAD")
      ' The parent configuration code is published under the name Z_NEUTROPAD.
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, strCodconfPadre)

      fldInfo = oScrCp.GetType().GetField("Z_ISTANZA")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, strIstanza)

      fldInfo = oScrCp.GetType().GetField("Z_COMPONENTE")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, strComponente)

      fldInfo = oScrCp.GetType().GetField("Z_INSTIDTTCOMPCAX")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, lInstidTTCompcax)

      fldInfo = oScrCp.GetType().GetField("Z_COEFFICIENTE")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, dCoeff)

      fldInfo = oScrCp.GetType().GetField("Z_COEFFICIENTE_UM")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, dCoeffUM)

      fldInfo = oScrCp.GetType().GetField("Z_NEWCODART")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, strNewCodart)

      fldInfo = oScrCp.GetType().GetField("Z_TEMPOATTR")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, dTempoAttr)

      fldInfo = oScrCp.GetType().GetField("Z_TEMPOESEC")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, dTempoEsec)

      fldInfo = oScrCp.GetType().GetField("Z_LINGUA")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, nLingua)

      fldInfo = oScrCp.GetType().GetField("Z_DESARTL")
      If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, strDesartL)

      ' The seven case fields are filled only when lCasid > 0 and the lookup returns a row with a
      ' non-empty cca_codcas. Every other path resets them to "", False or 0, so a reused instance
      ' cannot keep case values from an earlier call.
      If lCasid > 0 Then
        ' The lookup refills dttFields, replacing the procedure rows, which are no longer needed.
        ' A False result aborts the whole call with False.
        If Not Me.LeggiTTCompcaxCasid(lInstidTTCompcax, strDitta, lCasid, dttFields) Then Return False
        ' With Option Strict Off, the row count converts to Boolean: zero is False, and any other
        ' count is True.
        If dttFields.Rows.Count Then
          ' Only the first row is read; any further rows are ignored.
          If NTSCStr(dttFields.Rows(0)("cca_codcas")) <> "" Then
            fldInfo = oScrCp.GetType().GetField("Z_CODCAS")
            If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, NTSCStr(dttFields.Rows(0)("cca_codcas")))

            fldInfo = oScrCp.GetType().GetField("Z_SELCAS")
            ' Only the exact string "S" gives True. "s", "", or any other value gives False.
            If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, CBool(IIf(strSelez = "S", True, False)))

            fldInfo = oScrCp.GetType().GetField("Z_MISURA")
            If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, dMisura)

            fldInfo = oScrCp.GetType().GetField("Z_TESTO")
            If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, strDescompcas)

            fldInfo = oScrCp.GetType().GetField("Z_PREZZO")
            If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, dPrezzo)

            fldInfo = oScrCp.GetType().GetField("Z_DESCAS")
            ' The two descriptions come from the lookup row, while measure, text and price come
            ' from the caller's parameters.
            If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, NTSCStr(dttFields.Rows(0)("cca_descase")))

            fldInfo = oScrCp.GetType().GetField("Z_DESRIDCAS")
            If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, NTSCStr(dttFields.Rows(0)("cca_desridot")))

          Else
            ' A row exists but has an empty case code: treated the same as no case.
            fldInfo = oScrCp.GetType().GetField("Z_CODCAS")
            If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, "")

            fldInfo = oScrCp.GetType().GetField("Z_SELCAS")
            If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, False)

            fldInfo = oScrCp.GetType().GetField("Z_MISURA")
            If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, CLN__STD.NTSCDec(0))

            fldInfo = oScrCp.GetType().GetField("Z_TESTO")
            If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, "")

            fldInfo = oScrCp.GetType().GetField("Z_PREZZO")
            If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, CLN__STD.NTSCDec(0))

            fldInfo = oScrCp.GetType().GetField("Z_DESCAS")
            If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, "")

            fldInfo = oScrCp.GetType().GetField("Z_DESRIDCAS")
            If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, "")

          End If
        Else
          ' The lookup succeeded but returned no rows, so the same reset is applied.
          fldInfo = oScrCp.GetType().GetField("Z_CODCAS")
          If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, "")

          fldInfo = oScrCp.GetType().GetField("Z_SELCAS")
          If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, False)

          fldInfo = oScrCp.GetType().GetField("Z_MISURA")
          If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, CLN__STD.NTSCDec(0))

          fldInfo = oScrCp.GetType().GetField("Z_TESTO")
          If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, "")

          fldInfo = oScrCp.GetType().GetField("Z_PREZZO")
          If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, CLN__STD.NTSCDec(0))

          fldInfo = oScrCp.GetType().GetField("Z_DESCAS")
          If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, "")

          fldInfo = oScrCp.GetType().GetField("Z_DESRIDCAS")
          If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, "")

        End If
      Else
        ' No case id was given (lCasid is 0 or negative), so the reset is applied.
        fldInfo = oScrCp.GetType().GetField("Z_CODCAS")
        If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, "")

        fldInfo = oScrCp.GetType().GetField("Z_SELCAS")
        If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, False)

        fldInfo = oScrCp.GetType().GetField("Z_MISURA")
        If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, CLN__STD.NTSCDec(0))

        fldInfo = oScrCp.GetType().GetField("Z_TESTO")
        If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, "")

        fldInfo = oScrCp.GetType().GetField("Z_PREZZO")
        If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, CLN__STD.NTSCDec(0))

        fldInfo = oScrCp.GetType().GetField("Z_DESCAS")
        If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, "")

        fldInfo = oScrCp.GetType().GetField("Z_DESRIDCAS")
        If Not fldInfo Is Nothing Then fldInfo.SetValue(oScrCp, "")


      End If

      Return True
    Catch ex As Exception
      ' The generated source is passed to GestError as context. A fault during compilation
      ' therefore carries the full script text, while a fault before the template is built carries
      ' an empty string.
      Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, strHeader, oApp.InfoError))
    End Try

  End Function

  ''' <summary>
  ''' Fills dttOut with the text of every procedure flagged for preload that is not a script
  ''' procedure, across all companies. It uses OpenRecordset without an explicit connection and
  ''' replaces whatever table the caller passed in.
  ''' </summary>
  Public Overridable Function GetProcedPreload(ByRef dttOut As DataTable) As Boolean
    Dim mySQL As String = ""
    Try
      mySQL = " SELECT pr_testo FROM proced WHERE pr_preload = 'S' AND pr_scriptnet = 'N'"
      dttOut = OpenRecordset(mySQL, CLE__APP.DBTIPO.DBAZI)
      Return True
    Catch ex As Exception
      Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, mySQL, oApp.InfoError))
    End Try
  End Function


  ''' <summary>
  ''' Same idea as GetProcedPreload, but it reads company procedures, limited to the given company
  ''' and context 'F', again excluding script procedures.
  ''' </summary>
  Public Overridable Function GetConfPrcPreload(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
    Dim mySQL As String = ""
    Try
      ' CStrSQL formats the company code as a SQL string literal before it is concatenated into
      ' the query.
      mySQL = " SELECT pr_testo FROM confproc WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND pr_context = 'F' AND pr_scriptnet = 'N'"
      dttOut = OpenRecordset(mySQL, CLE__APP.DBTIPO.DBAZI)
      Return True
    Catch ex As Exception
      Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, mySQL, oApp.InfoError))
    End Try
  End Function


  ''' <summary>
  ''' Selects one of the two script control initializers. Any value other than 1 or 2 does nothing,
  ''' leaves oMsScriptCp as passed, and still returns True.
  ''' </summary>
  Public Overridable Function ScriptStart(ByVal nMsScriptControl As Integer, ByVal strDitta As String, ByVal nHandle As Integer, ByRef oMsScriptCp As MSScriptControl.ScriptControl) As Boolean
    Try
      Select Case nMsScriptControl
        Case 1
          MsScriptCP_Init(strDitta, nHandle, oMsScriptCp)
        Case 2
          MsScriptCP2_Init(strDitta, nHandle, oMsScriptCp)
      End Select
      Return True
    Catch ex As Exception
      ' No query or script text exists here, so the error context is empty.
      Throw New SytaVan.NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
    End Try

  End Function

End Class
