' Stand-in for the main program's plug-in interface: the model-railway main program is a whole host
' program that can't be had here. It serves one plug-in at a time on 127.0.0.1 and keeps named switch
' states. Start: mono MBS.exe [CommandPort] [EventPort] (31285 and 31286 by default).
Module Program
    ReadOnly States As New Dictionary(Of String, String)
    Dim Events As StreamWriter

    Sub Main(Args As String())
        Dim CommandListener As New TcpListener(IPAddress.Loopback, If(Args.Length > 0, CInt(Args(0)), 31285))
        Dim EventListener As New TcpListener(IPAddress.Loopback, If(Args.Length > 1, CInt(Args(1)), 31286))
        CommandListener.Start()
        EventListener.Start()
        Console.WriteLine("Bereit")
        Do
            Using CommandClient = CommandListener.AcceptTcpClient(), EventClient = EventListener.AcceptTcpClient()
                Console.WriteLine("Verbunden")
                Events = New StreamWriter(EventClient.GetStream()) With {.AutoFlush = True}
                Try
                    Serve(New StreamReader(CommandClient.GetStream()), New StreamWriter(CommandClient.GetStream()) With {.AutoFlush = True})
                Catch ex As IOException
                End Try
                Console.WriteLine("Getrennt")
            End Using
        Loop
    End Sub

    ''' <summary>
    ''' One reply line a command; "10" begins a group whose replies wait for "11": a header "1;N",
    ''' then the group's start line and each member's reply.
    ''' </summary>
    Sub Serve(Reader As StreamReader, Writer As StreamWriter)
        Dim Group As List(Of String) = Nothing
        Dim Line = Reader.ReadLine()
        Do Until Line Is Nothing
            If Line = "10" Then
                Group = New List(Of String) From {"1;10"}
            ElseIf Line = "11" AndAlso Group IsNot Nothing Then
                Writer.WriteLine("1;" & (Group.Count - 1))
                Group.ForEach(AddressOf Writer.WriteLine)
                Group = Nothing
            ElseIf Group IsNot Nothing Then
                Group.Add(Execute(Line))
            Else
                Writer.WriteLine(Execute(Line))
            End If
            Line = Reader.ReadLine()
        Loop
    End Sub

    Function Execute(Command As String) As String
        Dim Fields = Command.Split(";"c)
        If Fields(0) = "Set" AndAlso Fields.Length = 3 Then
            States(Fields(1)) = Fields(2)
            Events.WriteLine(Fields(1) & ";" & Fields(2))
            Return "1;" & Fields(1) & ";" & Fields(2)
        ElseIf Fields(0) = "Get" AndAlso Fields.Length = 2 Then
            If States.ContainsKey(Fields(1)) Then Return "1;" & Fields(1) & ";" & States(Fields(1))
            Return "0;Unbekannter Name " & Fields(1)
        End If
        Return "0;Unbekanntes Kommando " & Command
    End Function
End Module
