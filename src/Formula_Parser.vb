''' <summary>
''' Exposes five native entry points of MathsFormula.dll to the rest of the program. Each returns an
''' Integer, and strings are passed ByVal as ANSI text, the default for Declare.
''' FormulaParserLib_GetStatementNumber writes its count back through the ByRef num argument.
''' </summary>
Module Formula_Parser ' Declarations of functions from the dll library MathsFormula.dll

        Declare Function FormulaParserLib_SetFormula Lib "MathsFormula.dll" (ByVal formula As String) As Integer
        Declare Function FormulaParserLib_IsValid Lib "MathsFormula.dll" (ByVal formula As String) As Integer
        Declare Function FormulaParserLib_Parse Lib "MathsFormula.dll" () As Integer
        Declare Function FormulaParserLib_GetStatementNumber Lib "MathsFormula.dll" (ByRef num As Integer) As Integer
        Declare Function FormulaParserLib_GetStatement Lib "MathsFormula.dll" (ByVal num As Integer, _
            ByVal arg1 As String, _
            ByVal arg2 As String, _
            ByVal oper As String, _
            ByVal funct As String, _
            ByVal res As String) As Integer

End Module
