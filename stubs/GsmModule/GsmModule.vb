' Stand-in for the GSM module, a device that cannot be had here. It answers the AT commands
' GRC_CONTROL sends, read from standard input and written to standard output, as a module does
' on its serial line: no echo, each answer line framed CR LF. It keeps the phone book, the stored
' messages, the three preferred storages and the downloaded files while it runs; the files live
' in the folder named on its command line.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Main reads commands ending in CR from standard input, drops LF and outer blanks, and passes each
''' one to Answer, which tries its patterns in turn and answers ERROR when none of them matches; the
''' loop ends when input ends. After AT+CMGW the message text runs up to byte 26, and AT+UDWNFILE
''' reads exactly the announced number of bytes and appends them, so a second download to the same
''' name adds to the first file. Both memories share one dictionary, with SIM slots at keys above
''' 300.
''' </summary>
Module GsmModule
    ' Slot 1-200 -> "number",type,"text" as +CPBR returns it.
    Dim Phone_book As New Dictionary(Of Integer, String)
    ' Memory "MT" numbers the module's messages 1-300 and the SIM's 301-350.
    Dim Messages As New Dictionary(Of Integer, String())
    Dim Storages() As String = {"MT", "SM", "MT"}
    Dim File_folder As String
    Dim Module_input As Stream
    Dim Module_output As Stream

    Sub Main(ByVal args() As String)
        Dim command As String
        File_folder = args(0)
        Module_input = Console.OpenStandardInput()
        Module_output = Console.OpenStandardOutput()
        command = Read_Until(13)
        Do While command IsNot Nothing
            Answer(Trim(Replace(command, Chr(10), "")))
            command = Read_Until(13)
        Loop
    End Sub

    ''' <summary>
    ''' Reads bytes up to the stop byte, which is dropped. Nothing at the end of the input.
    ''' </summary>
    Private Function Read_Until(ByVal stop_byte As Integer) As String
        Dim text As New StringBuilder
        Dim one_byte As Integer = Module_input.ReadByte()
        Do While one_byte <> stop_byte
            If one_byte = -1 Then
                Return Nothing
            End If
            text.Append(ChrW(one_byte))
            one_byte = Module_input.ReadByte()
        Loop
        Return text.ToString
    End Function

    Private Sub Send(ByVal text As String)
        Dim data As Byte() = Encoding.GetEncoding(28591).GetBytes(text)
        Module_output.Write(data, 0, data.Length)
        Module_output.Flush()
    End Sub

    Private Sub Send_Line(ByVal text As String)
        Send(Chr(13) + Chr(10) + text + Chr(13) + Chr(10))
    End Sub

    Private Sub Answer(ByVal command As String)
        Dim found As Match
        Dim index As Integer

        found = Regex.Match(command, "^AT\+CPB([RW])=(\d+)(,""([^""]*)"",(\d*),""(.*)"")?$")
        If found.Success Then
            index = CInt(found.Groups(2).Value)
            If index < 1 Or index > 200 Or (found.Groups(1).Value = "R" And found.Groups(3).Success) Then
                Send_Line("ERROR")
                Return
            End If
            If found.Groups(1).Value = "R" Then
                If Phone_book.ContainsKey(index) Then
                    Send_Line("+CPBR: " + index.ToString + "," + Phone_book(index))
                End If
            ElseIf found.Groups(3).Success Then
                Dim number_type As String = found.Groups(5).Value
                If number_type = "" Then
                    number_type = "129"
                End If
                Phone_book(index) = """" + found.Groups(4).Value + """," + number_type + ",""" + found.Groups(6).Value + """"
            Else
                Phone_book.Remove(index)
            End If
            Send_Line("OK")
            Return
        End If

        If command = "AT+CPMS?" Then
            Send_Line("+CPMS: " + Storage_Counts(True))
            Send_Line("OK")
            Return
        End If

        found = Regex.Match(command, "^AT\+CPMS=""(MT|SM)"",""(MT|SM)"",""(MT|SM)""$")
        If found.Success Then
            Storages = New String() {found.Groups(1).Value, found.Groups(2).Value, found.Groups(3).Value}
            Send_Line("+CPMS: " + Storage_Counts(False))
            Send_Line("OK")
            Return
        End If

        found = Regex.Match(command, "^AT\+CMG([RD])=(\d+)$")
        If found.Success Then
            index = Message_Key(Storages(0), CInt(found.Groups(2).Value))
            If found.Groups(1).Value = "D" Then
                Messages.Remove(index)
                Send_Line("OK")
            ElseIf Messages.ContainsKey(index) Then
                Send_Line("+CMGR: ""STO UNSENT"",""" + Messages(index)(0) + """,,")
                Send(Messages(index)(1) + Chr(13) + Chr(10))
                Send_Line("OK")
            Else
                Send_Line("ERROR")
            End If
            Return
        End If

        found = Regex.Match(command, "^AT\+CMGW=""([^""]*)""$")
        If found.Success Then
            Send("> ")
            Dim message As String = Read_Until(26)
            If message Is Nothing Then
                Return
            End If
            For index = 1 To Message_Total(Storages(1))
                If Not Messages.ContainsKey(Message_Key(Storages(1), index)) Then
                    Messages(Message_Key(Storages(1), index)) = New String() {found.Groups(1).Value, message}
                    Send_Line("+CMGW: " + index.ToString)
                    Send_Line("OK")
                    Return
                End If
            Next
            Send_Line("ERROR")
            Return
        End If

        found = Regex.Match(command, "^AT\+UDELFILE=""([^""]+)""$")
        If found.Success Then
            If File.Exists(Module_File(found.Groups(1).Value)) Then
                File.Delete(Module_File(found.Groups(1).Value))
                Send_Line("OK")
            Else
                Send_Line("ERROR")
            End If
            Return
        End If

        found = Regex.Match(command, "^AT\+UDWNFILE=""([^""]+)"", ?(\d+)$")
        If found.Success Then
            Dim file_data(CInt(found.Groups(2).Value) - 1) As Byte
            Dim received As Integer = 0
            Dim count As Integer
            Send(">")
            Do While received < file_data.Length
                count = Module_input.Read(file_data, received, file_data.Length - received)
                If count = 0 Then
                    Return
                End If
                received = received + count
            Loop
            Using module_file_stream As New FileStream(Module_File(found.Groups(1).Value), FileMode.Append)
                module_file_stream.Write(file_data, 0, file_data.Length)
            End Using
            Send_Line("OK")
            Return
        End If

        Send_Line("ERROR")
    End Sub

    Private Function Module_File(ByVal name As String) As String
        Return Path.Combine(File_folder, Path.GetFileName(name))
    End Function

    ''' <summary>
    ''' Index in memory "MT" of a message numbered index in the given memory.
    ''' </summary>
    Private Function Message_Key(ByVal memory As String, ByVal index As Integer) As Integer
        If memory = "SM" Then
            Return index + 300
        End If
        Return index
    End Function

    Private Function Message_Total(ByVal memory As String) As Integer
        If memory = "SM" Then
            Return 50
        End If
        Return 350
    End Function

    ''' <summary>
    ''' Used and total for each preferred storage; with names, as AT+CPMS? answers.
    ''' </summary>
    Private Function Storage_Counts(ByVal with_names As Boolean) As String
        Dim counts As New List(Of String)
        Dim used As Integer
        For Each memory As String In Storages
            used = 0
            For Each key As Integer In Messages.Keys
                If key > 300 Or memory = "MT" Then
                    used = used + 1
                End If
            Next
            If with_names Then
                counts.Add("""" + memory + """")
            End If
            counts.Add(used.ToString + "," + Message_Total(memory).ToString)
        Next
        Return String.Join(",", counts)
    End Function
End Module
