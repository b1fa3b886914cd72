' STAND-IN for the Shield card printer (a device these machines lack). Joined to a serial port by
' socat, it reads ESC ... CR commands on standard input and answers on standard output, keeping the
' device's working and stored (EEPROM) values in memory. After each command it writes its state to
' the file named as its first argument, so that a person or a test can read it.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text

Module Program

    ReadOnly Initial As New Dictionary(Of String, String) From {
        {"j", "50"}, {"w", "5"}, {"h", "75"}, {"p", "0"},
        {"k100;", "0"}, {"k001;", "0"}, {"k200;", "0"}, {"k008;", "0"}, {"k080;", "0"}, {"k800;", "0"},
        {"y91", "240"}, {"y92", "240"}, {"y93", "2500"}, {"y94", "2000"}, {"y95", "2500"},
        {"yS1", "2500"}, {"yS2", "2500"}, {"R1", "0123"}, {"R2", "0456"}, {"y96", "10100"},
        {"y8a", "SB-100 Rev.3"}, {"y8b", "SHIELD-0815"}, {"y74", "001234"}, {"y8s", "+"}, {"y8m", "+"},
        {"y5t", "1"}, {"y5a", "0A"}, {"y52", "7800"}, {"y51", "1"}, {"tag", "7801"},
        {"y11", "0"}, {"y13", "0"}, {"y14", "0"}, {"y15", "0"}, {"y16", "0"}, {"y17", "0"}, {"y18", "0"},
        {"!v", "Shield FW V1.00 "}, {"manual", "0"}, {"status", "Ready"}}
    ' Keys that the held keys and motor buttons switch; they answer nothing.
    ReadOnly Held() As String = {"y11", "y13", "y14", "y15", "y16", "y17"}
    ' State that no command reads or sets directly.
    ReadOnly Internal() As String = {"tag", "R1", "R2", "manual", "status"}

    Dim working As New Dictionary(Of String, String)(Initial)
    Dim stored As New Dictionary(Of String, String)(Initial)
    Dim output As Stream = Console.OpenStandardOutput()
    Dim stateFile As String

    Sub Main(args() As String)
        If args.Length > 0 Then stateFile = args(0)
        WriteState()
        Dim input As Stream = Console.OpenStandardInput()
        Dim command As New StringBuilder, loose As String = "", record As New StringBuilder
        Dim inCommand As Boolean, programming As Boolean
        Dim image As New SortedDictionary(Of Integer, Byte)
        Do
            Dim b As Integer = input.ReadByte()
            If b < 0 Then Exit Do
            Dim c As Char = Chr(b)
            If programming Then
                ' Bootloader: Intel HEX records without line end; the length byte tells where one ends.
                If c = ":" Then record.Clear()
                record.Append(c)
                If record.Length >= 3 AndAlso record.Length = 11 + 2 * Convert.ToInt32(record.ToString(1, 2), 16) Then
                    programming = ProgramRecord(record.ToString(), image)
                    record.Clear()
                End If
            ElseIf b = 27 Then
                inCommand = True
                command.Clear()
            ElseIf inCommand Then
                If b = 13 Then
                    inCommand = False
                    Answer(command.ToString())
                Else
                    command.Append(c)
                End If
            Else
                loose &= c
                If loose.EndsWith("@&$") Then
                    Reply("V" & working("!v") & "?" & Chr(&H11))
                    programming = True
                    image.Clear()
                    loose = ""
                ElseIf loose.EndsWith("$") Then
                    Reply("Shield bootloader^")
                    loose = ""
                End If
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Checks one record's checksum: "~" for a line, "@" for the end of the file, "-" when it is
    ''' wrong. Data records are kept; at the end the first 16 data bytes are the new version text.
    ''' Returns whether programming goes on.
    ''' </summary>
    Function ProgramRecord(record As String, image As SortedDictionary(Of Integer, Byte)) As Boolean
        Dim bytes As New List(Of Byte)
        For i As Integer = 1 To record.Length - 2 Step 2
            bytes.Add(Convert.ToByte(record.Substring(i, 2), 16))
        Next
        Dim sum As Integer = 0
        For Each x As Byte In bytes
            sum += x
        Next
        If (sum And &HFF) <> 0 Then
            Reply("-")
            Return False
        End If
        Dim address As Integer = bytes(1) * 256 + bytes(2)
        Select Case bytes(3)
            Case 0
                For i As Integer = 0 To bytes(0) - 1
                    image(address + i) = bytes(4 + i)
                Next
            Case 1
                Dim version As New StringBuilder
                For Each x As Byte In image.Values
                    If version.Length = 16 Then Exit For
                    version.Append(Chr(x))
                Next
                If version.Length = 16 Then
                    working("!v") = version.ToString()
                    stored("!v") = version.ToString()
                End If
                WriteState()
                Reply("@")
                Return False
        End Select
        Reply("~")
        Return True
    End Function

    Sub Answer(command As String)
        Dim key As String = command, value As String = Nothing
        Dim semicolon As Integer = command.IndexOf(";"c)
        If command.StartsWith("k") AndAlso command.Length >= 5 Then
            key = command.Substring(0, 5)
            If command.Length > 5 Then value = command.Substring(5)
        ElseIf semicolon > 0 Then
            key = command.Substring(0, semicolon)
            value = command.Substring(semicolon + 1)
        ElseIf "jwhp".Contains(Left(command, 1)) AndAlso command.Length > 1 Then
            key = command.Substring(0, 1)
            value = command.Substring(1)
        End If

        Select Case command
            Case "#&"
                working("manual") = "1"
                Reply("&")
            Case "#*"
                working("manual") = "0"
            Case "!!"
                working = New Dictionary(Of String, String)(stored)
                working("status") = "Reset"
                Reply("Reset" & vbCr)
            Case "!e"
                working = New Dictionary(Of String, String)(Initial)
                stored = New Dictionary(Of String, String)(Initial)
                Reply(vbCr)
            Case "!c"
                working("status") = ""
                Reply(vbCr)
            Case "!f"
                Dim status As String = working("status")
                If working("y11") = "1" Then status &= " FF"
                If working("y13") = "1" Then status &= " DC"
                Reply(status & vbCr)
            Case "y901"
                Reply("SPEED " & working("j") & " DENSITY " & working("w") & vbCr)
            Case "y903"
                Reply(working("tag") & "x" & working("y52") & vbCr)
            Case "y905"
                Reply("RDK1 " & If(working("y5t") = "1", "on", "off") & " tolerance " & working("y51") & vbCr)
            Case "yS1", "yS2"
                Reply(CInt(working(command)).ToString("0000") & ";" & working("R" & command(2)) & vbCr)
            Case "yG1", "yG2"
                ' The card is taken to the sensor and measured: the reading moves on from the last one.
                Dim n As String = command(2)
                Dim reading As Integer = (CInt(working("R" & n)) + CInt(working("yS" & n)) \ 10 + 7) Mod 10000
                working("R" & n) = reading.ToString("0000")
                Dim states As Char() = working("y96").ToCharArray()
                states(CInt(n) - 1) = If(reading >= CInt(working("yS" & n)), "1"c, "0"c)
                working("y96") = New String(states)
                Reply(vbCr)
            Case "S"
                stored = New Dictionary(Of String, String)(working)
                working("status") = "Stored"
                Reply("+" & vbCr)
            Case "y8s;0", "y8m;0"
                working(key) = "-"
                stored(key) = "-"
                Reply(vbCr)
            Case Else
                If Not working.ContainsKey(key) OrElse Array.IndexOf(Internal, key) >= 0 Then
                    Reply("?" & vbCr)
                ElseIf value Is Nothing Then
                    Reply(working(key) & vbCr)
                ElseIf key <> "y5a" AndAlso key <> "!v" Then
                    working(key) = value
                    If Array.IndexOf(Held, key) < 0 Then Reply(vbCr)
                Else
                    Reply("?" & vbCr)
                End If
        End Select
        WriteState()
    End Sub

    Sub Reply(text As String)
        Dim bytes() As Byte = Encoding.ASCII.GetBytes(text)
        output.Write(bytes, 0, bytes.Length)
        output.Flush()
    End Sub

    Sub WriteState()
        If stateFile Is Nothing Then Exit Sub
        Dim lines As New List(Of String)
        For Each pair In working
            lines.Add(pair.Key & "=" & pair.Value)
        Next
        For Each pair In stored
            lines.Add("stored " & pair.Key & "=" & pair.Value)
        Next
        File.WriteAllLines(stateFile & ".tmp", lines)
        If File.Exists(stateFile) Then File.Replace(stateFile & ".tmp", stateFile, Nothing) Else File.Move(stateFile & ".tmp", stateFile)
    End Sub

End Module
