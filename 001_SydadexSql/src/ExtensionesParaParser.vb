' String extensions that parse Sydadex SQL through a parsing Context into a whole script, its
' top-level nodes, one statement or one select. IsValidSelect turns any parse failure into False.
Imports System.Runtime.CompilerServices
Imports Sydadex.Sql.ScriptNode

Public Module ExtensionesParaParser

  <Extension()> Friend Function ParseScript(sydadexSql As String) As IStatement
    Return New Context().ParseScript(sydadexSql)
  End Function

  <Extension()> Friend Function ParseScript(sydadexSql As String, strategyfile As IO.FileInfo) As IStatement
    Return New Context(strategyfile).ParseScript(sydadexSql)
  End Function


  ''' <summary>
  ''' Returns Nothing when the statement is not a union. A supplied catalog is attached before that
  ''' check.
  ''' </summary>
  <Extension()> Public Function ParseSingleSelect(sydadexSql As String, Optional cat As ICatalog = Nothing) As SelectStm
    Dim statement As SqlStm = CType(sydadexSql.ToInstruction, SqlStm)
    If cat IsNot Nothing Then statement.TranspileContext = New SharedContext(cat)
    Return statement.[TryCast](Of UnionStatement)?.SelectStatement
  End Function

  <Extension()> Friend Function ParseSingleSentence(sydadexSql As String) As SqlStm
    Dim adapter As New Context
    Dim script = adapter.ParseScript(sydadexSql)
    ' Single throws unless the script holds exactly one node, so input with several statements
    ' fails here.
    Return CType(script.Items.Cast(Of ScriptNode).Single, SqlStm)
  End Function

  <Extension()> Friend Function ParseInstructions(sydadexSql As String) As IEnumerable(Of ScriptNode)
    Dim adapter As New Context
    Dim script = adapter.ParseScript(sydadexSql)
    Return script.Items.Cast(Of ScriptNode)
  End Function


  <Extension()> Public Function IsValidSelect(SydadexSql As String) As Boolean
    Try
      Return SydadexSql.ParseSingleSentence.Type = InstructionType.Union
    Catch ex As Exception
      Return False
    End Try
  End Function

End Module
