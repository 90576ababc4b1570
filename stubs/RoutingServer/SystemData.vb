' Stand-in for the routing server that MultiPanel EX drives, written from the client's code
' (src/MsgTx.vb, src/MsgRx.vb), not the real server. This file reads the stand-in's system from
' its plain-text data file (system.txt beside the program).
'
' Format: one setting a line, "KEY value...". Blank lines and lines starting with # are skipped.
' Channels count from 0 in the order their lines appear. Names are the rest of the line, kept to
' 7-bit ASCII and cut or padded with spaces to 8 characters.
'   password  TEXT                      Setup password (80) accepted by the server
'   version   TEXT                      version string sent in E5 (module type 6021, one entry)
'   devices   N                         device ids 0..N-1 reported at start-up (D9 cmd 0)
'   group     NAME                      the single user group (its display lists hold everything)
'   input     NAME                      one input
'   output    NAME                      one output
'   opto      NAME                      one opto
'   relay     NAME                      one relay
'   inlinks   L0 L1 ...                 stereo link byte per input (0 none, 1 linked to n Xor 1)
'   outlinks  L0 L1 ...                 stereo link byte per output
'   route     INPUT OUTPUT              input on output at start
'   template  NAME                      starts a button template
'   button    TYPE ITEM1 ITEM2 LABEL    one button of the last template (options 0)

Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text

''' <summary>One button of a template, as the FD message carries it.</summary>
Public Class TemplateButton
    Public ButtonType As Integer
    Public Item1 As Integer
    Public Item2 As Integer
    Public Label As String
End Class

''' <summary>One button template, as the FD message carries it.</summary>
Public Class ButtonTemplateData
    Public Name As String
    Public Buttons As New List(Of TemplateButton)
End Class

''' <summary>The system read from the data file.</summary>
Public Class SystemData
    Public Password As String = ""
    Public Version As String = "2.2.2.0"
    Public DeviceCount As Integer = 8
    Public GroupName As String = "All"
    Public Inputs As New List(Of String)
    Public Outputs As New List(Of String)
    Public Optos As New List(Of String)
    Public Relays As New List(Of String)
    Public InLinks As New List(Of Integer)
    Public OutLinks As New List(Of Integer)
    Public Routes As New List(Of Integer())       ' {input, output}
    Public Templates As New List(Of ButtonTemplateData)

    ''' <summary>Cuts or pads a name to 8 characters and keeps it 7-bit ASCII.</summary>
    Public Shared Function Label8(ByVal s As String) As String
        Return FixLabel(s, 8)
    End Function

    Public Shared Function FixLabel(ByVal s As String, ByVal size As Integer) As String
        Dim sb As New StringBuilder()
        For Each c As Char In If(s, "")
            If sb.Length >= size Then Exit For
            Dim code As Integer = AscW(c)
            sb.Append(If(code >= 32 AndAlso code < 127, c, "?"c))
        Next
        Return sb.ToString().PadRight(size)
    End Function

    ''' <summary>The text that follows the first n words of s.</summary>
    Private Shared Function AfterWords(ByVal s As String, ByVal n As Integer) As String
        Dim i As Integer = 0
        For w As Integer = 1 To n
            While i < s.Length AndAlso Char.IsWhiteSpace(s(i)) : i += 1 : End While
            While i < s.Length AndAlso Not Char.IsWhiteSpace(s(i)) : i += 1 : End While
        Next
        Return s.Substring(i).Trim()
    End Function

    Public Shared Function Load(ByVal path As String) As SystemData
        Dim d As New SystemData()
        Dim lineNo As Integer = 0
        For Each raw As String In File.ReadAllLines(path)
            lineNo += 1
            Dim line As String = raw.Trim()
            If line.Length = 0 OrElse line.StartsWith("#") Then Continue For
            Dim key As String
            Dim rest As String
            Dim sp As Integer = line.IndexOfAny(New Char() {" "c, ControlChars.Tab})
            If sp < 0 Then
                key = line
                rest = ""
            Else
                key = line.Substring(0, sp)
                rest = line.Substring(sp + 1).Trim()
            End If
            Dim nums() As String = rest.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            Select Case key.ToLowerInvariant()
                Case "password" : d.Password = rest
                Case "version" : d.Version = rest
                Case "devices" : d.DeviceCount = CInt(nums(0))
                Case "group" : d.GroupName = rest
                Case "input" : d.Inputs.Add(Label8(rest))
                Case "output" : d.Outputs.Add(Label8(rest))
                Case "opto" : d.Optos.Add(Label8(rest))
                Case "relay" : d.Relays.Add(Label8(rest))
                Case "inlinks"
                    d.InLinks.Clear()
                    For Each n As String In nums : d.InLinks.Add(CInt(n)) : Next
                Case "outlinks"
                    d.OutLinks.Clear()
                    For Each n As String In nums : d.OutLinks.Add(CInt(n)) : Next
                Case "route" : d.Routes.Add(New Integer() {CInt(nums(0)), CInt(nums(1))})
                Case "template"
                    Dim t As New ButtonTemplateData()
                    t.Name = rest
                    d.Templates.Add(t)
                Case "button"
                    If d.Templates.Count = 0 Then Throw New InvalidDataException(path & ":" & lineNo & ": button before any template")
                    Dim b As New TemplateButton()
                    b.ButtonType = CInt(nums(0))
                    b.Item1 = CInt(nums(1))
                    b.Item2 = CInt(nums(2))
                    b.Label = Label8(AfterWords(rest, 3))
                    d.Templates(d.Templates.Count - 1).Buttons.Add(b)
                Case Else
                    Throw New InvalidDataException(path & ":" & lineNo & ": unknown key '" & key & "'")
            End Select
        Next
        ' The client stalls its start-up without at least one of each (FC count must be >= 1).
        If d.Inputs.Count < 1 OrElse d.Outputs.Count < 1 OrElse d.Optos.Count < 1 OrElse d.Relays.Count < 1 Then
            Throw New InvalidDataException(path & ": needs at least one input, output, opto and relay")
        End If
        While d.InLinks.Count < d.Inputs.Count : d.InLinks.Add(0) : End While
        While d.OutLinks.Count < d.Outputs.Count : d.OutLinks.Add(0) : End While
        Return d
    End Function
End Class
