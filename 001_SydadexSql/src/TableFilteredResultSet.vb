' Turns a table reference, with or without function arguments, into the SQL source that stands in
' a FROM clause. BaseQuery picks one of four outputs in a fixed order. In RenreVo mode the name is
' written as given. A built-in view gets its SQL from GetSql. A custom function table is found by
' reflection from the full name and has its properties set from named arguments. Anything else
' becomes a plain table name. Every member reads the two fields set in the constructor, and
' Arguments may be Nothing throughout.
Imports System.Reflection
Imports Sydadex
Imports Sydadex.Excel

Friend Class TableFilteredResultSet
    Inherits ResultSet

    Friend ReadOnly TableIdentifier As TableName
    ''' <summary>
    ''' May be Nothing when the reference has no argument list, so every member that reads it checks
    ''' first.
    ''' </summary>
    Private ReadOnly Arguments As FunctionArguments

    Sub New(tableName As TableName, funcArgument As FunctionArguments)
        Me.TableIdentifier = tableName
        Me.Arguments = funcArgument
    End Sub

    ''' <summary>
    ''' Appends the identifier's code and, only when an argument list exists, that list's code in
    ''' parentheses. If Arguments.Code returns "1, 2" for identifier code F, the result is "F(1,
    ''' 2)". A list that is present but renders empty still yields "F()".
    ''' </summary>
    Private Function TableName(config As Config) As String
        Dim st As New System.Text.StringBuilder
        st.Append(CStr(Me.TableIdentifier.Code(config)))
        If Not Me.Arguments Is Nothing Then
            st.Append($"({ Me.Arguments.Code(config)})")
        End If
        Return st.ToString
    End Function

    Public Overrides ReadOnly Property DefaultTableAlias As String
        Get
            ' Built from Name, not FullName.
            Return Me.TableIdentifier.Name
        End Get
    End Property

    ''' <summary>
    ''' Builds a new instance on every access, so argument values are applied fresh each time. It
    ''' assumes IsCustomFunctionTable has already found the type, which BaseQuery ensures by
    ''' checking it first.
    ''' </summary>
    Private ReadOnly Property CustomFunctionTable As ICustomFunctionTable
        Get
            Dim instance As ICustomFunctionTable = GetType(ICustomFunctionTable).ConcreteTypeNamed(Me.TableIdentifier.FullName).InvokeConstructor

            ' With no arguments the default-constructed instance is returned unchanged.
            If Me.Arguments Is Nothing Then Return instance
            For Each argumentItem As ArgumentItem In Me.Arguments.Items
                ' Positional arguments have no Name and are skipped, so only named arguments reach
                ' the instance.
                If argumentItem.Name IsNot Nothing Then
                    Dim propInfo As PropertyInfo = instance.GetType.GetPropertyByName(argumentItem.Name.Name)
                    ' A named argument with no matching property is ignored without error.
                    If propInfo IsNot Nothing Then
                        ' The argument expression is converted to the property's own type before
                        ' assignment.
                        Dim value = propInfo.PropertyType.CreateFrom(argumentItem.Expression, Nothing)
                        propInfo.SetValue(instance, value)
                    End If
                End If
            Next

            Return instance
        End Get
    End Property

    Public Overrides ReadOnly Property IsCustomFunctionTable As Boolean
        Get
            ' Repeats the reflection lookup on each call; the result is true only when a concrete
            ' ICustomFunctionTable type exists under the full name.
            Return GetType(ICustomFunctionTable).ConcreteTypeNamed(Me.TableIdentifier.FullName) IsNot Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property IsSydadexView As Boolean
        Get
            ' The name must be a known view and either carry no schema or be an information-schema
            ' view. An unqualified name such as "Tables" qualifies. A schema-qualified name
            ' qualifies only if it is an information-schema view, and otherwise falls through to
            ' the custom-table or plain-table branch.
            Return Language.GetSydadexViewName(Me.TableIdentifier.Name) IsNot Nothing AndAlso
                (Me.TableIdentifier.Schema.IsNullOrEmpty Or
                Language.IsInformationSchemaView(Me.TableIdentifier.Name))
        End Get
    End Property

    ''' <summary>
    ''' The order sets precedence: RenreVo output keeps the name as written, built-in views win
    ''' over custom function tables, and anything else is a plain table reference.
    ''' </summary>
    Public Overrides Function BaseQuery(config As Config) As SqlString
        ' Checked first, so in RenreVo mode even a name that matches a built-in view is emitted as
        ' written.
        If config.IsRenreVo Then
            Return Me.TableName(config)
        ElseIf Me.IsSydadexView Then
            Dim result = GetSql(Language.GetSydadexViewName(Me.TableIdentifier.Name).Value, Me.Arguments, config)
            ' Only a schema-qualified information-schema view is retargeted; for an unqualified
            ' one the generated SQL is used as is.
            If Language.IsInformationSchemaView(Me.TableIdentifier.Name) AndAlso Not Me.TableIdentifier.Schema.IsNullOrEmpty Then
                ' Every part except the last, each passed through EncorchetaSiToca, is joined with
                ' "." and parsed back into an identifier that serves as the target prefix.
                Dim dbFullName = Me.TableIdentifier.Parts.AllButLast.Select(Function(part) part.EncorchetaSiToca).Join(".").ToIdentifier
                Dim dbName = dbFullName.Name
                ' With prefix P, " INFORMATION_SCHEMA." becomes " P.INFORMATION_SCHEMA." and "
                ' sys." becomes " P.sys.". Only occurrences preceded by a space match.
                For Each schema In {"INFORMATION_SCHEMA", "sys"}
                    result = result.ToString.ReplaceCaseInsensitive($" {schema}.", $" {dbFullName.FullName}.{schema}.")
                Next
                ' db_id() with no argument refers to the current database, so the prefix's name is
                ' inserted to make it refer to the target database instead.
                result = result.ToString.ReplaceCaseInsensitive("db_id()", $"db_id({dbName.SydadexSerialize})")
            End If
            ' Parenthesized so the generated query can be used as a derived table.
            Return Parenthesis(CStr(result))
        ElseIf Me.IsCustomFunctionTable Then
            ' The instance's table is rendered by TableToSql and, like a view, wrapped in
            ' parentheses.
            Return Parenthesis(Me.CustomFunctionTable.Table.TableToSql)
        Else
            Return Me.TableName(config)
        End If
    End Function

    ''' <summary>
    ''' Maps each view name to SQL text. Embedded SQL resources are transpiled to the configured
    ''' dialect through ParseOptions. CSV resources and lists built at runtime go through CsvToSql
    ''' without those options. Logs comes straight from the config. A view name with no case throws
    ''' NotExpectedException.
    ''' </summary>
    Public Shared Function GetSql(viewName As SydadexViewName, arguments As FunctionArguments, config As Config) As SqlString
        Dim dialect = config.Dialect
        Dim options As New ParseOptions With {.SqlDialect = dialect}
        ' Evaluates the first argument's expression, or gives Nothing when there is no list or no
        ' items. Only the Active Directory users, groups and groups-of cases read it.
        Dim argumentValue = arguments?.Items?.FirstOrDefault?.Expression?.Evaluate
        Select Case viewName
            Case SydadexViewName.SydadexViews
                ' Each name in Language.SydadexViews is passed through EntrecomillaSimple,
                ' followed by the text "SydadexViewName", and comma-joined inside COLUMN(...),
                ' which is then transpiled.
                Return String.Format("SELECT * FROM COLUMN({0})", String.Join(",", Language.SydadexViews.Select(Function(t) t.EntrecomillaSimple + "SydadexViewName"))).
                    TranspileSingle(options)
            Case SydadexViewName.Dates
                Return EmbeddedResources.Dates.TranspileSingle(options)
            Case SydadexViewName.Transactions
                Return EmbeddedResources.Transactions.TranspileSingle(options)
            Case SydadexViewName.Databases
                ' Postgres has its own databases resource; every other dialect shares the general
                ' one.
                Return If(dialect = SqlDialect.Postgres, EmbeddedResources.PostgresDatabases, EmbeddedResources.Databases).TranspileSingle(options)
            Case SydadexViewName.Schemas
                Return EmbeddedResources.Schemas.TranspileSingle(options)
            Case SydadexViewName.Tables
                Return EmbeddedResources.Tables.TranspileSingle(options)
            Case SydadexViewName.TableSizes
                Return EmbeddedResources.TableSizes.TranspileSingle(options)
            Case SydadexViewName.TablesInfo
                Return EmbeddedResources.TablesInfo.TranspileSingle(options)
            Case SydadexViewName.Columns
                Return EmbeddedResources.Columns.TranspileSingle(options)
            Case SydadexViewName.AnsiColumns
                Return EmbeddedResources.AnsiColumns.TranspileSingle(options)
            Case SydadexViewName.Weeks
                Return EmbeddedResources.Weeks.TranspileSingle(options)
            Case SydadexViewName.Indexes
                Return EmbeddedResources.Indexes.TranspileSingle(options)
            Case SydadexViewName.IndexColumns
                Return EmbeddedResources.IndexColumns.TranspileSingle(options)
            Case SydadexViewName.ForeignKeys
                Return EmbeddedResources.ForeignKeys.TranspileSingle(options)
            Case SydadexViewName.AnsiForeignKeys
                Return EmbeddedResources.AnsiForeignKeys.TranspileSingle(options)
            Case SydadexViewName.Constraints
                Return EmbeddedResources.Constraints.TranspileSingle(options)
            Case SydadexViewName.Procedures
                Return EmbeddedResources.Procedures.TranspileSingle(options)
            Case SydadexViewName.Routines
                Return EmbeddedResources.Routines.TranspileSingle(options)
            Case SydadexViewName.Parameters
                Return EmbeddedResources.Parameters.TranspileSingle(options)
            Case SydadexViewName.ProcedureExtendedProperties
                Return EmbeddedResources.ProcedureExtendedProperties.TranspileSingle(options)
            Case SydadexViewName.ConstraintsColumns
                Return EmbeddedResources.ConstraintsColumns.TranspileSingle(options)
            Case SydadexViewName.LogTable
                Return EmbeddedResources.LogTable.TranspileSingle(options)
            Case SydadexViewName.Logs
                Return config.LogSql
            Case SydadexViewName.Countries
                ' CSV-based views take no dialect options; CsvToSql turns the data directly into
                ' SQL.
                Return EmbeddedResources.Countries.CsvToSql
            Case SydadexViewName.SpanishRegions
                Return EmbeddedResources.SpanishRegions.CsvToSql
            Case SydadexViewName.SpanishProvinces
                Return EmbeddedResources.SpanishProvinces.CsvToSql
            Case SydadexViewName.SpanishCities
                Return EmbeddedResources.SpanishCities.CsvToSql
            Case SydadexViewName.Months
                Return EmbeddedResources.Months.CsvToSql
            Case SydadexViewName.SqlFunctions
                Return EmbeddedResources.SqlFunctions.CsvToSql
            Case SydadexViewName.DatabaseExtendedProperties
                Return EmbeddedResources.DatabaseExtendedProperties.TranspileSingle(options)
            Case SydadexViewName.TableExtendedProperties
                Return EmbeddedResources.TableExtendedProperties.TranspileSingle(options)
            Case SydadexViewName.ColumnExtendedProperties
                Return EmbeddedResources.ColumnExtendedProperties.TranspileSingle(options)
            Case SydadexViewName.UnicodeTable
                Return EmbeddedResources.UnicodeTable.TranspileSingle(options)
            Case SydadexViewName.UnicodeChars
                ' The transpiled resource holds the placeholder "XXX". Each occurrence is replaced
                ' with the CSV data as SQL in parentheses on their own lines, after transpiling,
                ' so that data never passes through the dialect options.
                Dim sql = EmbeddedResources.UnicodeChars.TranspileSingle(options)
                Dim stUnicodeChars = New System.Text.StringBuilder
                stUnicodeChars.AppendLine("(")
                stUnicodeChars.AppendLine(EmbeddedResources.UnicodeCharsCSV.CsvToSql.TabuladoTalCual())
                stUnicodeChars.AppendLine(")")
                Return sql.Replace("XXX", stUnicodeChars.ToString())
            Case SydadexViewName.Emojis
                Dim sql = EmbeddedResources.Emojis.TranspileSingle(options)
                Dim stEmojis = New System.Text.StringBuilder
                stEmojis.AppendLine("(")
                stEmojis.AppendLine(EmbeddedResources.EmojisCSV.CsvToSql.TabuladoTalCual())
                stEmojis.AppendLine(")")
                Return sql.Replace("XXX", stEmojis.ToString())
            Case SydadexViewName.TimeZones
                Return EmbeddedResources.WindowsTimeZones.CsvToSql
            Case SydadexViewName.SydadexFunctions
                ' Builds a one-column CSV with header "Name": two function names F1 and F2 give
                ' the lines "Name", "F1" and "F2".
                Return {"Name"}.Concat(Language.SydadexFunctionNames).JoinLines.CsvToSql
            Case SydadexViewName.Functions
                Return EmbeddedResources.Functions.TranspileSingle(options)
            Case SydadexViewName.Keywords
                Return {"Name"}.Concat(Language.SydadexKeywords).JoinLines.CsvToSql
            Case SydadexViewName.Actions
                ' Semicolon-separated CSV with one row per action type, holding its SdlName passed
                ' through EncorchetaSiToca and its type name.
                Dim csv = {"Name;TypeName"}.Concat(CurrentDomain.ActionTypes.Select(Function(t) $"{t.SdlName.EncorchetaSiToca};{t.Name}")).JoinLines
                Return csv.CsvToSql
            Case SydadexViewName.ActionProperties
                ' One row for each serializable property of each action type, so a type with three
                ' such properties adds three rows.
                Dim csv = {"Name;PropertyName;PropertyType"}.Concat(CurrentDomain.ActionTypes.SelectMany(Function(t) t.GetSerializableProperties.Select(Function(p) $"{t.SdlName.EncorchetaSiToca};{p.Name};{p.PropertyType.Name}"))).JoinLines
                Return csv.CsvToSql
            Case SydadexViewName.ActiveDirectoryUsers
                ' A new concrete ISydadexViewActiveDirectory is created for each request, and its
                ' result passes through ToCsv and then CsvToSql.
                Dim activeDirectoryView = CurrentDomain.CreateConcreteType(Of ISydadexViewActiveDirectory)
                Return activeDirectoryView.ActiveDirectoryUsers(CStr(argumentValue)).ToCsv.CsvToSql
            Case SydadexViewName.ActiveDirectoryGroups
                Dim activeDirectoryView = CurrentDomain.CreateConcreteType(Of ISydadexViewActiveDirectory)
                Return activeDirectoryView.ActiveDirectoryGroups(CStr(argumentValue)).ToCsv.CsvToSql
            Case SydadexViewName.ActiveDirectoryMyGroups
                Dim activeDirectoryView = CurrentDomain.CreateConcreteType(Of ISydadexViewActiveDirectory)
                ' The only Active Directory case that reads no argument.
                Return activeDirectoryView.ActiveDirectoryMyGroups.ToCsv.CsvToSql
            Case SydadexViewName.ActiveDirectoryGroupsOf
                Dim activeDirectoryView = CurrentDomain.CreateConcreteType(Of ISydadexViewActiveDirectory)
                Return activeDirectoryView.ActiveDirectoryUserGroups(CStr(argumentValue)).ToCsv.CsvToSql
            Case Else
                Throw New NotExpectedException
        End Select
    End Function

End Class
