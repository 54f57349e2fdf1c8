' Stand-in for Microsoft SQL Server (DALVIVIO tests and start): the only rewriting of T-SQL that
' PostgreSQL can't be taught: TOP n -> LIMIT n, [name] -> name, [db].[dbo].name / dbo.name -> name.
' String literals, quoted names and comments stay untouched.
Imports System.Text
Imports System.Text.RegularExpressions

Friend Module SqlRewrite
    Private ReadOnly TopRx As New Regex("\b(select\s+(?:distinct\s+)?)top\s*(?:\(\s*(@?\w+)\s*\)|(\d+))\s*", RegexOptions.IgnoreCase)

    Function Rewrite(sql As String) As String
        ' set literals and comments aside as \x01n\x02
        Dim saved As New List(Of String), sb As New StringBuilder, i = 0
        While i < sql.Length
            Dim c = sql(i), e = -1
            Dim nxt = If(i + 1 < sql.Length, sql(i + 1), ChrW(0))
            If c = "'"c OrElse c = """"c Then
                e = i + 1
                While e < sql.Length AndAlso Not (sql(e) = c AndAlso (e + 1 >= sql.Length OrElse sql(e + 1) <> c))
                    e += If(sql(e) = c, 2, 1)
                End While
                e = Math.Min(e + 1, sql.Length)
            ElseIf c = "-"c AndAlso nxt = "-"c Then
                e = sql.IndexOf(vbLf, i, StringComparison.Ordinal)
                If e < 0 Then e = sql.Length
            ElseIf c = "/"c AndAlso nxt = "*"c Then
                e = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                e = If(e < 0, sql.Length, e + 2)
            End If
            If e < 0 Then
                sb.Append(c)
                i += 1
            Else
                saved.Add(sql.Substring(i, e - i))
                sb.Append(ChrW(1) & (saved.Count - 1) & ChrW(2))
                i = e
            End If
        End While
        Dim s = Regex.Replace(sb.ToString(), "\[([^\]]*)\]",
            Function(m) If(Regex.IsMatch(m.Groups(1).Value, "^\w+$"), m.Groups(1).Value, """" & m.Groups(1).Value.ToLowerInvariant() & """"))
        s = Regex.Replace(s, "\b(\w+\.)?dbo\.|\b\w+\.\.(?=\w)", "", RegexOptions.IgnoreCase)
        ' TOP n: LIMIT n at the end of the same query (before its closing parenthesis or ';')
        Dim top = TopRx.Match(s)
        While top.Success
            Dim depth = 0, j = top.Index + top.Length
            While j < s.Length
                If s(j) = "("c Then depth += 1
                If s(j) = ")"c Then depth -= 1
                If depth < 0 OrElse (s(j) = ";"c AndAlso depth = 0) Then Exit While
                j += 1
            End While
            s = s.Substring(0, top.Index) & top.Groups(1).Value & s.Substring(top.Index + top.Length, j - top.Index - top.Length) &
                vbLf & "LIMIT " & top.Groups(2).Value & top.Groups(3).Value & " " & s.Substring(j)
            top = TopRx.Match(s)
        End While
        Return Regex.Replace(s, ChrW(1) & "(\d+)" & ChrW(2), Function(m) saved(CInt(m.Groups(1).Value)))
    End Function
End Module
