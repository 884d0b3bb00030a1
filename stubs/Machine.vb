' STAND-IN, not part of the program: the simulated laptop that every stand-in in stubs/ shares (WMI,
' cmd with sc/reg/powercfg, powershell's task cmdlets, and the memory tool PoC.exe). It is one text
' file, named by the LFC_MACHINE environment variable, else machine.txt beside the running program.
' The file is a list of [sections] of Key=Value lines; a section header may repeat (one WMI
' instance each). Each call reads the file afresh and writes it back, so what one stand-in writes
' the others read.
Imports System.IO

Friend Class MachineSection
    Public Header As String
    Public Lines As New List(Of String)

    Public Function GetValue(key As String) As String
        Dim i As Integer = IndexOf(key)
        If i < 0 Then Return Nothing
        Return Lines(i).Substring(Lines(i).IndexOf("="c) + 1).Trim()
    End Function

    Public Sub SetValue(key As String, value As String)
        Dim i As Integer = IndexOf(key)
        If i < 0 Then Lines.Add(key & "=" & value) Else Lines(i) = key & "=" & value
    End Sub

    ''' <summary>The keys in file order, for a WMI instance's properties.</summary>
    Public Function Keys() As List(Of String)
        Return Lines.Select(AddressOf KeyOf).Where(Function(k) k IsNot Nothing).ToList()
    End Function

    ''' <summary>The key of a Key=Value line; Nothing for a comment (";...") or a line without "=".</summary>
    Public Shared Function KeyOf(line As String) As String
        If line.StartsWith(";") OrElse Not line.Contains("=") Then Return Nothing
        Return line.Substring(0, line.IndexOf("="c)).Trim()
    End Function

    Private Function IndexOf(key As String) As Integer
        Return Lines.FindIndex(Function(l) String.Equals(KeyOf(l), key, StringComparison.OrdinalIgnoreCase))
    End Function
End Class

Friend Class Machine
    Private ReadOnly FilePath As String
    Private ReadOnly Preamble As New List(Of String)
    Public ReadOnly Sections As New List(Of MachineSection)

    Public Sub New()
        FilePath = Environment.GetEnvironmentVariable("LFC_MACHINE")
        If String.IsNullOrEmpty(FilePath) Then FilePath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "machine.txt")
        Dim current As MachineSection = Nothing
        For Each line In File.ReadAllLines(FilePath)
            Dim t As String = line.Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                current = New MachineSection With {.Header = Normalise(t.Substring(1, t.Length - 2))}
                Sections.Add(current)
            ElseIf current Is Nothing Then
                Preamble.Add(line)
            ElseIf t <> "" Then
                current.Lines.Add(t)
            End If
        Next
    End Sub

    Public Sub Save()
        Dim text As New List(Of String)(Preamble)
        For Each s In Sections
            text.Add("[" & s.Header & "]")
            text.AddRange(s.Lines)
            text.Add("")
        Next
        File.WriteAllLines(FilePath, text)
    End Sub

    ''' <summary>Every section under this header, in file order (case and spacing ignored).</summary>
    Public Function Find(header As String) As List(Of MachineSection)
        Return Sections.Where(Function(s) String.Equals(s.Header, Normalise(header), StringComparison.OrdinalIgnoreCase)).ToList()
    End Function

    Public Function FindOne(header As String) As MachineSection
        Return Find(header).FirstOrDefault()
    End Function

    Public Function Add(header As String) As MachineSection
        Dim s As New MachineSection With {.Header = Normalise(header)}
        Sections.Add(s)
        Return s
    End Function

    ''' <summary>A byte of the controller's memory; lines of [memory] are "0xADDRESS=b0 b1 b2 ...", one byte
    ''' per address from ADDRESS on. Memory that no line holds reads 0.</summary>
    Public Function ReadByte(address As Long) As Integer
        Dim line As Integer, index As Integer
        If Not Locate(address, line, index) Then Return 0
        Return Convert.ToInt32(MemoryBytes(FindOne("memory").Lines(line))(index), 16)
    End Function

    Public Sub WriteByte(address As Long, value As Integer)
        Dim memory As MachineSection = If(FindOne("memory"), Add("memory"))
        Dim text As String = (value And &HFF).ToString("x2")
        Dim line As Integer, index As Integer
        If Locate(address, line, index) Then
            Dim bytes As String() = MemoryBytes(memory.Lines(line))
            bytes(index) = text
            memory.Lines(line) = MachineSection.KeyOf(memory.Lines(line)) & "=" & String.Join(" ", bytes)
        ElseIf Locate(address - 1, line, index) AndAlso index = MemoryBytes(memory.Lines(line)).Length - 1 Then
            memory.Lines(line) &= " " & text
        Else
            memory.Lines.Add("0x" & address.ToString("X8") & "=" & text)
        End If
    End Sub

    Public Shared Function ParseAddress(text As String) As Long
        Return Convert.ToInt64(text.Trim().Replace("0x", "").Replace("0X", ""), 16)
    End Function

    Private Function Locate(address As Long, ByRef line As Integer, ByRef index As Integer) As Boolean
        Dim memory As MachineSection = FindOne("memory")
        If memory Is Nothing Then Return False
        For line = 0 To memory.Lines.Count - 1
            Dim start As String = MachineSection.KeyOf(memory.Lines(line))
            If start Is Nothing Then Continue For
            Dim offset As Long = address - ParseAddress(start)
            If offset >= 0 AndAlso offset < MemoryBytes(memory.Lines(line)).Length Then
                index = CInt(offset)
                Return True
            End If
        Next
        Return False
    End Function

    Private Shared Function MemoryBytes(line As String) As String()
        Return line.Substring(line.IndexOf("="c) + 1).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Shared Function Normalise(header As String) As String
        Return String.Join(" ", header.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries))
    End Function
End Class
