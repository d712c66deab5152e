Imports System.Globalization

''' <summary>What the product configurator (016, CLDCPCONP.ConvQuantUMP) calls on the common library.</summary>
Partial Public Class CLDLBMENU

    ''' <summary>
    ''' Evaluates an article's quantity formula (ar_formula) for the fourth unit of measure. The
    ''' formula is an arithmetic expression (numbers with a decimal point, + - * / %, brackets and
    ''' the functions of DataColumn.Expression) over the values the caller passes, named as the
    ''' caller names them: Mis1, Mis2, Mis3 (the three measures), QtaUM (the quantity in the unit
    ''' given) and Conver (the article's conversion factor), in any case. A division by zero (for
    ''' example by a Conver of 0) or a formula that can't be read raises an error.
    ''' </summary>
    Public Overridable Function FormulaVal(ByVal strFormula As String, ByVal dMis1 As Decimal, ByVal dMis2 As Decimal, ByVal dMis3 As Decimal, _
                                           ByVal dQtaUM As Decimal, ByVal dConver As Decimal) As Double
        Dim dttFormula As New DataTable("FORMULA")
        dttFormula.Locale = CultureInfo.InvariantCulture
        For Each strNome As String In New String() {"Mis1", "Mis2", "Mis3", "QtaUM", "Conver"}
            dttFormula.Columns.Add(strNome, GetType(Decimal))
        Next
        dttFormula.Rows.Add(dMis1, dMis2, dMis3, dQtaUM, dConver)
        Try
            dttFormula.Columns.Add("Risultato", GetType(Double), strFormula)
            Dim oRis As Object = dttFormula.Rows(0)!Risultato
            Dim dRis As Double = If(IsDBNull(oRis), 0, CDbl(oRis))
            If Double.IsInfinity(dRis) OrElse Double.IsNaN(dRis) Then Throw New DivideByZeroException()
            Return dRis
        Catch ex As DivideByZeroException
            Throw New NTSException("Formula '" & strFormula & "': divisione per zero (Mis1 " & dMis1.ToString(CultureInfo.InvariantCulture) & _
                                   ", Mis2 " & dMis2.ToString(CultureInfo.InvariantCulture) & ", Mis3 " & dMis3.ToString(CultureInfo.InvariantCulture) & _
                                   ", Conver " & dConver.ToString(CultureInfo.InvariantCulture) & ").", ex)
        Catch ex As Exception When TypeOf ex Is EvaluateException OrElse TypeOf ex Is SyntaxErrorException
            If TypeOf ex.InnerException Is DivideByZeroException Then
                Throw New NTSException("Formula '" & strFormula & "': divisione per zero (Conver " & dConver.ToString(CultureInfo.InvariantCulture) & ").", ex)
            End If
            Throw New NTSException("Formula '" & strFormula & "' non valida: " & ex.Message, ex)
        End Try
    End Function

End Class
