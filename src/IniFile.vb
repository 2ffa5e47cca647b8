Imports System.IO

''' <summary>
''' The plain ini file at a path ([section], key=value), read and written as the Windows profile
''' functions do: sections and keys match without regard to case, a missing file or key gives the
''' default, and WriteString creates what is missing and keeps the rest of the file.
''' </summary>
Public Class IniFile
    Private ReadOnly mPath As String

    Public Sub New(ByVal sPath As String)
        mPath = sPath
    End Sub

    Public Function GetString(ByVal Section As String, ByVal Key As String, ByVal sDefault As String) As String
        Dim lines As List(Of String) = ReadLines()
        Dim iLine As Integer = FindKey(lines, Section, Key, Nothing)
        If iLine < 0 Then Return sDefault
        Return lines(iLine).Substring(lines(iLine).IndexOf("=") + 1).Trim
    End Function

    ''' <summary>
    ''' A value that is not a whole number gives the default too.
    ''' </summary>
    Public Function GetInteger(ByVal Section As String, ByVal Key As String, ByVal iDefault As Integer) As Integer
        Dim iValue As Integer
        If Integer.TryParse(GetString(Section, Key, ""), iValue) Then Return iValue
        Return iDefault
    End Function

    Public Sub WriteString(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        Dim lines As List(Of String) = ReadLines()
        Dim iInsert As Integer
        Dim iLine As Integer = FindKey(lines, Section, Key, iInsert)
        If iLine >= 0 Then
            lines(iLine) = Key & "=" & Value
        ElseIf iInsert >= 0 Then
            lines.Insert(iInsert, Key & "=" & Value)
        Else
            lines.Add("[" & Section & "]")
            lines.Add(Key & "=" & Value)
        End If
        File.WriteAllLines(mPath, lines)
    End Sub

    Private Function ReadLines() As List(Of String)
        If Not File.Exists(mPath) Then Return New List(Of String)
        Return New List(Of String)(File.ReadAllLines(mPath))
    End Function

    ''' <summary>
    ''' Returns the line of the key in the section, or -1. iInsert gets the line after the last
    ''' entry of the section, or -1 when the file has no such section.
    ''' </summary>
    Private Shared Function FindKey(ByVal lines As List(Of String), ByVal Section As String, ByVal Key As String, ByRef iInsert As Integer) As Integer
        Dim bInSection As Boolean = False
        iInsert = -1
        For i As Integer = 0 To lines.Count - 1
            Dim s As String = lines(i).Trim
            If s.StartsWith("[") AndAlso s.EndsWith("]") Then
                bInSection = String.Equals(s.Substring(1, s.Length - 2).Trim, Section, StringComparison.OrdinalIgnoreCase)
                If bInSection Then iInsert = i + 1
            ElseIf bInSection AndAlso s <> "" Then
                Dim iEq As Integer = s.IndexOf("=")
                If iEq > 0 AndAlso String.Equals(s.Substring(0, iEq).Trim, Key, StringComparison.OrdinalIgnoreCase) Then Return i
                iInsert = i + 1
            End If
        Next
        Return -1
    End Function
End Class
