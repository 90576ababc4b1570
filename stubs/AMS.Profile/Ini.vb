' Stand-in for the AMS.Profile library's Ini class, which no package registry serves. Written from
' the program's calls in src/frmKeyTypeRequest.vb: it reads and writes a plain INI file
' ([Section] lines, Entry=Value lines) with only GetValue and SetValue.
Imports System.Collections.Generic
Imports System.IO

Namespace AMS.Profile

    Public Class Ini

        Private ReadOnly sFileName As String

        Public Sub New(ByVal fileName As String)
            sFileName = fileName
        End Sub

        Public Function GetValue(ByVal section As String, ByVal entry As String, ByVal defaultValue As String) As String
            Dim lines As List(Of String) = ReadLines()
            Dim i As Integer = FindEntry(lines, section, entry)
            If i < 0 Then Return defaultValue
            Return lines(i).Substring(lines(i).IndexOf("="c) + 1).Trim()
        End Function

        Public Function GetValue(ByVal section As String, ByVal entry As String, ByVal defaultValue As Integer) As Integer
            Dim iValue As Integer
            If Integer.TryParse(GetValue(section, entry, ""), iValue) Then Return iValue
            Return defaultValue
        End Function

        ' Replaces the entry's line, or adds it at the end of its section (the section at the end of
        ' the file when it is new).
        Public Sub SetValue(ByVal section As String, ByVal entry As String, ByVal value As Object)
            Dim lines As List(Of String) = ReadLines()
            ' A value of Nothing is written here as an entry with nothing after the "=", because
            ' Convert.ToString gives an empty string. The AMS.Profile classes instead remove the
            ' entry when the value is null.
            Dim sLine As String = entry & "=" & Convert.ToString(value)
            Dim i As Integer = FindEntry(lines, section, entry)
            If i >= 0 Then
                lines(i) = sLine
            Else
                Dim iSection As Integer = lines.FindIndex(Function(l) IsSection(l, section))
                If iSection < 0 Then
                    lines.Add("[" & section & "]")
                    lines.Add(sLine)
                Else
                    Dim iEnd As Integer = iSection + 1
                    While iEnd < lines.Count AndAlso Not lines(iEnd).TrimStart().StartsWith("[")
                        iEnd += 1
                    End While
                    While iEnd > iSection + 1 AndAlso lines(iEnd - 1).Trim() = ""
                        iEnd -= 1
                    End While
                    lines.Insert(iEnd, sLine)
                End If
            End If
            File.WriteAllLines(sFileName, lines)
        End Sub

        Private Function ReadLines() As List(Of String)
            If Not File.Exists(sFileName) Then Return New List(Of String)
            Return New List(Of String)(File.ReadAllLines(sFileName))
        End Function

        Private Shared Function IsSection(ByVal sLine As String, ByVal section As String) As Boolean
            Dim s As String = sLine.Trim()
            Return s.StartsWith("[") AndAlso s.EndsWith("]") AndAlso String.Equals(s.Substring(1, s.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function FindEntry(ByVal lines As List(Of String), ByVal section As String, ByVal entry As String) As Integer
            Dim bInSection As Boolean = False
            For i As Integer = 0 To lines.Count - 1
                Dim s As String = lines(i).Trim()
                If s.StartsWith("[") Then
                    bInSection = IsSection(s, section)
                ElseIf bInSection AndAlso s.Contains("=") AndAlso String.Equals(s.Substring(0, s.IndexOf("="c)).Trim(), entry, StringComparison.OrdinalIgnoreCase) Then
                    Return i
                End If
            Next
            Return -1
        End Function
    End Class
End Namespace
