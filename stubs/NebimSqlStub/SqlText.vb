' Part of the SQL Server stand-in: turns the T-SQL that NebimToTsoft sends into PostgreSQL's
' dialect where the schema can't, and gives result columns the spelling that SQL Server would.
Imports System.Text
Imports System.Text.RegularExpressions

Module SqlText
    Private Const Flags As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

    ''' <summary>Splits a batch at the carriage returns that stand outside string literals.</summary>
    Function SplitStatements(batch As String) As List(Of String)
        Dim statements As New List(Of String)
        Dim current As New StringBuilder
        Dim quoted As Boolean = False
        For Each c As Char In batch
            If c = "'"c Then quoted = Not quoted
            If c = vbCr AndAlso Not quoted Then
                statements.Add(current.ToString()) : current.Clear()
            Else
                current.Append(c)
            End If
        Next
        statements.Add(current.ToString())
        statements.RemoveAll(Function(s) s.Trim() = "")
        Return statements
    End Function

    Function Rewrite(sql As String) As String
        sql = Regex.Replace(sql, "\bisnull\s*\(", "coalesce(", Flags)
        sql = Regex.Replace(sql, "\(\s*select\s+top\s+(\d+)\s+([^()]*)\)", "(select $2 limit $1)", Flags)
        ' (select expr as name from ... for xml path) gives <row><name>value</name></row> per row
        sql = Regex.Replace(sql, "\(\s*select\s+([\w.]+(?:\([\w.]+\))?)\s+as\s+(\w+)\s+(from\s+[^()]*?)\s+for\s+xml\s+path\s*\)",
                            "(select string_agg('<row><$2>' || $1 || '</$2></row>', '') $3)", Flags)
        ' style 103 reads the text day first
        sql = Regex.Replace(sql, "convert\s*\(\s*char\s*\(\s*10\s*\)\s*,\s*'([^']*)'\s*,\s*103\s*\)", "to_date('$1', 'DD/MM/YYYY')", Flags)
        Return sql
    End Function

    ''' <summary>Adds each name of text that isn't a function's, by its lower-case form, first spelling first.</summary>
    Sub AddNames(text As String, names As Dictionary(Of String, String))
        For Each m As Match In Regex.Matches(Regex.Replace(text, "'[^']*'", "''"), "\b[A-Za-z_]\w*\b(?!\s*\()")
            names.TryAdd(m.Value.ToLowerInvariant(), m.Value)
        Next
    End Sub

    ''' <summary>
    ''' The names SQL Server gives the result columns: the alias or column as the SQL spells it, the
    ''' schema's spelling for "select *", and none for an expression that has no alias.
    ''' </summary>
    Function ColumnNames(pgNames As IEnumerable(Of String), sql As String) As List(Of String)
        Dim bare As String = Regex.Replace(sql, "'[^']*'", "''")
        Dim names As New Dictionary(Of String, String)
        AddNames(bare, names)
        Return pgNames.Select(
            Function(pgName)
                Dim named As Match = Regex.Match(bare, "\bas\s+(" & Regex.Escape(pgName) & ")\b", Flags)
                If named.Success Then Return named.Groups(1).Value
                Dim spelled As String = Nothing
                If names.TryGetValue(pgName, spelled) OrElse SchemaNames.TryGetValue(pgName, spelled) Then Return spelled
                Return ""
            End Function).ToList()
    End Function
End Module
