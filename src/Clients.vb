' Keeps a client to a server over two TCP connections: a command connection used
' request-and-reply, and an event connection read by a background thread that passes each received
' line to EventDelegat. Connect must run first; it opens both sockets and clears Clients_End,
' which every send path checks before writing. Single commands go through Send_Command, which
' refuses while Group is set. Grouped commands go through Send_CommandGroup: "10" or "Begin" sets
' Group, later commands are only written, and "11" or "End" reads all replies into Answerlist.
' Results are left in the shared ResultCode, C_Parameter, ResultLength and CE_Error fields.
Imports System.IO
Imports System.Net.Sockets

Module Clients
    Dim C_Client As TcpClient
    Dim E_Client As TcpClient
    Dim C_Stream As NetworkStream
    Dim E_Stream As NetworkStream
    Dim C_Write As StreamWriter
    Dim C_Read As StreamReader
    Dim E_Read As StreamReader
    Dim EventThread As System.Threading.Thread
    ''' <summary>
    ''' Reply count taken from the header line at group end; the loop then reads Answers + 1 further
    ''' lines.
    ''' </summary>
    Dim Answers As Integer
    ''' <summary>
    ''' Starts True, so any send before Connect is refused with the no-connection message; setting
    ''' it True also stops the event loop.
    ''' </summary>
    Dim Clients_End As Boolean = True
    ''' <summary>
    ''' Holds the reply fields of the last command, or a single message when a command is refused.
    ''' </summary>
    Public C_Parameter As New List(Of String)
    Public Group As Boolean = False
    Public CE_Error As Exception
    Public ResultCode As String
    Public ResultLength As Integer
    Public MakeFile As Boolean = False

    Public Answerlist As New List(Of String)
    ''' <summary>
    ''' Must be set before Connect, because the event thread invokes it for every received line.
    ''' </summary>
    Public EventDelegat As MBSEDelegate

    Public DataDir As String = ""
    ''' <summary>
    ''' These defaults are replaced by ReadData from the command-line arguments.
    ''' </summary>
    Public Locale As String = "de-DE"
    Public CommandPort As String = "31285"
    Public EventPort As String = "31286"
    Public DataFile As String
    Public IsPlugin As Boolean = False

    Delegate Sub MBSEDelegate(EText As String) 'definiert eine Delegatenklasse

    ''' <summary>
    ''' In plugin mode the port arguments are ignored and the string ports are converted to Integer
    ''' here, before the Try, so a non-numeric port throws to the caller.
    ''' </summary>
    Function Connect(Optional ByVal IP As String = "127.0.0.1", Optional ByVal Port1 As Integer = 31285, Optional ByVal Port2 As Integer = 31286) As Boolean
        If IsPlugin Then
            Port1 = CommandPort
            Port2 = EventPort
        End If
        C_Client = New TcpClient
        E_Client = New TcpClient
        Try
            C_Client.Connect(IP, Port1)
            C_Stream = C_Client.GetStream
            C_Write = New StreamWriter(C_Stream)
            C_Read = New StreamReader(C_Stream)

            E_Client.Connect(IP, Port2)
            E_Stream = E_Client.GetStream()
            E_Read = New StreamReader(E_Stream)

        Catch ex As Exception
            ' The exception is kept in CE_Error and Clients_End is not changed, so later sends
            ' still report no connection.
            C_Client.Close()
            CE_Error = ex
            Return False
        End Try

        ' Started only after both connections succeed; as a background thread it does not keep the
        ' process alive.
        EventThread = New Threading.Thread(AddressOf GetEvent)
        EventThread.IsBackground = True
        Clients_End = False
        EventThread.Start()
        Return True
    End Function

    Function Disconnect() As Boolean
        ' Set before closing, so the read failure this causes in GetEvent is treated as expected
        ' and shows no message.
        Clients_End = True
        C_Client.Close()
        C_Stream.Close()
        C_Write.Close()
        C_Read.Close()
        E_Client.Close()
        E_Stream.Close()
        E_Read.Close()
        ' All streams are already closed at this point; a failing Abort is reported only through
        ' CE_Error and False.
        If EventThread.IsAlive Then
            Try
                EventThread.Abort()
            Catch ex As Exception
                CE_Error = ex
                Return False
            End Try
        End If
        Return True
    End Function

    Sub GetEvent()
        Dim MBSEZiel As IntPtr
        MBSEZiel = MBS_HK.Handle ' Work around um immer die Adresse zu haben
        Dim Zeile As String

        Try
            While Clients_End = False
                ' Blocks until a line arrives; Nothing means the server closed the event
                ' connection, which ends the loop.
                Zeile = E_Read.ReadLine()

                If Not IsNothing(Zeile) Then
                    ' Runs the handler synchronously on this background thread; an exception from
                    ' it ends the loop through the Catch.
                    EventDelegat.Invoke(Zeile)
                Else
                    Exit While
                End If
            End While


        Catch ex As Exception
            ' Any read failure ends this thread, and no further events are received. After
            ' Disconnect the failure is the closed connection itself, and no error is shown.
            If Not Clients_End Then MessageBox.Show(ex.Message, "Verbindungsfehler Event")
        End Try
    End Sub

    ''' <summary>
    ''' Writes one line and reads one reply line split on ";", where a first field of "1" means
    ''' success. Example: reply "1;abc;5" gives C_Parameter {"abc","5"}, ResultLength 3 and True;
    ''' reply "0" keeps the single field, ResultLength 1 and False. ResultCode is not set on the
    ''' reply path.
    ''' </summary>
    Function Send_Command(ByVal Command As String) As Boolean
        'Prüfen ob  Connect Fehler
        C_Parameter.Clear()
        CE_Error = Nothing
        If Clients_End Then
            ResultCode = "0"
            ' Always False here, since ResultCode was just set to "0"; the same pattern recurs
            ' below.
            C_Parameter = {"Keine Verbindung zum Server"}.ToList
            Return (ResultCode = "1")
        End If

        'Prüfen ob Gruppencmd
        If Command = "10" Or Command = "11" Or Group = True Or Command = "Begin" Or Command = "End" Then
            ResultCode = "0"
            C_Parameter = {"Gruppenkommandos verwenden!"}.ToList
            Return (ResultCode = "1")
        End If

        Try
            C_Write.WriteLine(Command)
            C_Write.Flush()
            C_Parameter = C_Read.ReadLine.Split(";").ToList
            Dim StrRes As String = C_Parameter(0)
            ResultLength = C_Parameter.Count
            If ResultLength > 1 Then
                C_Parameter.RemoveAt(0)
            End If
            Return (StrRes = "1")
        Catch ex As Exception
            CE_Error = ex
            ResultCode = "0"
            Return (ResultCode = "1")
        End Try
    End Function


    Public Function Send_CommandGroup(ByVal Command As String) As Boolean

        'Gruppen_cmd begin
        Select Case Command
            Case "10", "Begin"
                C_Parameter.Clear()
                CE_Error = Nothing

                'Prüfen ob schon in Gruppe

                If Group Then
                    ResultCode = "0"
                    C_Parameter = {"Gruppen-Komando ist bereits aktiv"}.ToList
                    Return (ResultCode = "1")
                End If

                ''Prüfen ob  Connect Fehler
                If Clients_End Then
                    ResultCode = "0"
                    C_Parameter = {"Keine Verbindung zum Server"}.ToList
                    Return (ResultCode = "1")
                End If

                Try
                    ' Only the begin marker is written; no reply is read for it.
                    C_Write.WriteLine("10")
                    C_Write.Flush()
                Catch ex As Exception
                    CE_Error = ex
                    ResultCode = "0"
                    Return (ResultCode = "1")
                End Try


                ' Group is set only after the write succeeded.
                If Not Group = True Then
                    Group = Not Group
                End If
                ResultCode = "1"
                Return (ResultCode = "1")


                'Gruppen_cmd End  
            Case "11", "End"

                C_Parameter.Clear()
                CE_Error = Nothing

                Dim Zeile As String = "0"
                ResultCode = ""
                Answerlist.Clear()

                'Prüfen ob  Gruppenstart bereits gemacht

                If Not Group = True Then
                    ResultCode = "0"
                    C_Parameter = {"Gruppen-Komando ist nicht aktiv"}.ToList
                    Return (ResultCode = "1")


                End If

                ''Prüfen ob  Connect Fehler
                If Clients_End Then
                    ResultCode = "0"
                    C_Parameter = {"Keine Verbindung zum Server"}.ToList
                    Return (ResultCode = "1")
                End If


                ' Cleared before the command is written, so group mode is off even if sending or reading fails.
                If Group Then
                    Group = Not Group
                End If

                Try
                    C_Write.WriteLine("11")
                    C_Write.Flush()

                    ' The header line carries the count in its second field. Example: "1;2" gives
                    ' Answers 2, so the loop reads three lines; replies starting "1","1","0" build
                    ' ResultCode "110". A missing field or failed conversion lands in the Catch.
                    Zeile = C_Read.ReadLine
                    Answerlist.Add(Zeile)
                    Dim Parameter As String() = Zeile.Split(";")
                    Answers = Parameter(1)

                    For i As Integer = 1 To Answers + 1
                        Zeile = C_Read.ReadLine
                        Answerlist.Add(Zeile)
                        If Zeile.StartsWith("1") Then
                            ResultCode = ResultCode & "1"
                        Else
                            ResultCode = ResultCode & "0"
                        End If
                    Next
                Catch ex As Exception
                    CE_Error = ex
                    ResultCode = "0"
                    Return (ResultCode = "1")
                End Try
                ' Any reply not starting with "1" fails the whole group; the header line is not
                ' counted in ResultCode.
                If ResultCode.Contains("0") Then
                    C_Parameter = {"Fehler innerhalb der Gruppe"}.ToList
                End If

                Return Not (ResultCode.Contains("0"))


            ' Commands inside a group are written without reading a reply; their replies are
            ' collected at group end.
            Case Else  'alle anderen Cmd innerhalb einer Gruppe übergeben.
                C_Parameter.Clear()
                CE_Error = Nothing
                If Not Group = True Then
                    ResultCode = "0"
                    C_Parameter = {"Gruppen-Komando ist nicht aktiv"}.ToList
                    Return (ResultCode = "1")

                End If
                ''Prüfen ob  Connect Fehler
                If Clients_End Then
                    ResultCode = "0"
                    C_Parameter = {"Keine Verbindung zum Server"}.ToList
                    Return (ResultCode = "1")
                End If
                Try
                    C_Write.WriteLine(Command)
                    C_Write.Flush()
                Catch ex As Exception
                    CE_Error = ex
                    ResultCode = "0"
                    Return (ResultCode = "1")
                End Try
                ResultCode = "1"
                Return (ResultCode = "1")
        End Select


    End Function

    ''' <summary>
    ''' Counts one match per recognised option; True needs four matches in total, e.g. all four
    ''' options given once. Values are assigned even when it returns False.
    ''' </summary>
    Function ReadData() As Boolean
        Dim Ok As Integer = 0
        If My.Application.CommandLineArgs.Count = 0 Then
            Return (False)
        End If

        For Each arg As String In My.Application.CommandLineArgs
            If arg.StartsWith("/DataDir:") Then
                DataDir = arg.Remove(0, "/DataDir:".Length)
                Ok = Ok + 1
            End If
            If arg.StartsWith("/Locale:") Then
                Locale = arg.Remove(0, "/Locale:".Length)
                Ok = Ok + 1
            End If
            If arg.StartsWith("/CommandPort:") Then
                CommandPort = arg.Remove(0, "/CommandPort:".Length)
                Ok = Ok + 1
            End If
            If arg.StartsWith("/EventPort:") Then
                EventPort = arg.Remove(0, "/EventPort:".Length)
                Ok = Ok + 1
            End If
        Next
        If Not Ok = 4 Then
            Return (False)
        Else
            Return (True)
        End If
    End Function
End Module
