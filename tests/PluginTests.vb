''' <summary>
''' The main program's stand-in from stubs/, on the default ports for the whole class.
''' </summary>
Public Class StandIn
    Implements IDisposable
    ''' <summary>
    ''' IClassFixture starts this once for all of PluginTests, and Start blocks until the peer is
    ''' ready, so each test constructor finds listeners on 31285 and 31286.
    ''' </summary>
    ReadOnly Peer As Process = Start("31285 31286")

    ''' <summary>
    ''' Starts a program built beside the tests under Mono, as the main program starts the plug-in.
    ''' </summary>
    Shared Function Run(Program As String, Arguments As String) As Process
        ' The path is quoted so a base directory with spaces stays one argument, and standard
        ' output is redirected so callers can read the peer's console lines.
        Return Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Program) & """ " & Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
    End Function

    Shared Function Start(Ports As String) As Process
        Dim Peer = Run("MBS.exe", Ports)
        ' The peer prints "Bereit" only after both listeners have started, so a later Connect
        ' cannot race them.
        Assert.Equal("Bereit", Peer.StandardOutput.ReadLine())
        Return Peer
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill is needed because the peer's accept loop never returns by itself.
        Peer.Kill()
    End Sub
End Class

''' <summary>
''' Each test starts connected to the stand-in, as the window connects on Load, and ends disconnected.
''' One class, so that the tests of the shared Clients state run one after another.
''' </summary>
Public Class PluginTests
    Implements IClassFixture(Of StandIn), IDisposable
    ''' <summary>
    ''' Add runs on the event thread, and this blocking collection lets a test wait with a timeout
    ''' for the line.
    ''' </summary>
    ReadOnly Events As New Concurrent.BlockingCollection(Of String)

    Public Sub New()
        ' Set before Connect so that the first event already has a handler.
        EventDelegat = AddressOf Events.Add
        Assert.True(Connect())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Disconnect()
    End Sub

    <Fact>
    Sub Start_ConnectsOnThePortsThatTheMainProgramPasses()
        ' Own ports, because a peer serves one plug-in at a time and the fixture's peer is taken
        ' by this class.
        Dim Peer = StandIn.Start("32395 32396")
        Dim Plugin = StandIn.Run("WMBSHK1.exe", "/DataDir:. /Locale:de-DE /CommandPort:32395 /EventPort:32396")
        Try
            ' The peer prints "Verbunden" only after it has accepted both the command and the
            ' event connection, so this proves that the plug-in used both passed ports.
            Dim Line = Peer.StandardOutput.ReadLineAsync()
            Assert.True(Line.Wait(60000))
            Assert.Equal("Verbunden", Line.Result)
        Finally
            Plugin.Kill()
            Peer.Kill()
        End Try
    End Sub

    <Fact>
    Sub Connect_FailsWhenNothingListensAndSendsAreRefused()
        Disconnect()
        ' Nothing listens on 32397 or 32398, so Connect returns False and CE_Error is set.
        Assert.False(Connect(, 32397, 32398))
        Assert.NotNull(CE_Error)
        Assert.False(Send_Command("Get;W1"))
        Assert.Equal("Keine Verbindung zum Server", C_Parameter(0))
    End Sub

    <Fact>
    Sub Command_ReturnsTheReplyFieldsAndRefusesGroupCommands()
        ' The reply "1;W1;1" gives True, and C_Parameter holds the fields after the status.
        Assert.True(Send_Command("Set;W1;1"))
        Assert.Equal({"W1", "1"}, C_Parameter)
        Assert.False(Send_Command("Get;W9"))
        Assert.Equal("Unbekannter Name W9", C_Parameter(0))
        Assert.False(Send_Command("Begin"))
        Assert.Equal("Gruppenkommandos verwenden!", C_Parameter(0))
    End Sub

    <Fact>
    Sub Group_ReturnsEveryReplyAndFailsWithAFailingMember()
        Assert.False(Send_CommandGroup("End"))
        Assert.Equal("Gruppen-Komando ist nicht aktiv", C_Parameter(0))
        Assert.True(Send_CommandGroup("Begin"))
        Assert.False(Send_CommandGroup("10"))
        Assert.Equal("Gruppen-Komando ist bereits aktiv", C_Parameter(0))
        Assert.True(Send_CommandGroup("Set;W3;1"))
        Assert.True(Send_CommandGroup("Get;W3"))
        Assert.True(Send_CommandGroup("End"))
        ' The peer's header "1;2" is Group.Count - 1, with three lines ("1;10" and two members)
        ' giving 2.
        Assert.Equal({"1;2", "1;10", "1;W3;1", "1;W3;1"}, Answerlist)
        Send_CommandGroup("10")
        Send_CommandGroup("Get;W9")
        ' The member reply "0;Unbekannter Name W9" makes the whole group fail at 11.
        Assert.False(Send_CommandGroup("11"))
        Assert.Equal("Fehler innerhalb der Gruppe", C_Parameter(0))
    End Sub

    <Fact>
    Sub Group_FailsAndEventsStopWhenTheMainProgramEnds()
        Disconnect()
        ' A private peer, so killing it leaves the fixture's peer running for the other tests.
        Dim Peer = StandIn.Start("32399 32400")
        Assert.True(Connect(, 32399, 32400))
        Assert.True(Send_Command("Set;W4;1"))
        Assert.True(Send_CommandGroup("Begin"))
        Peer.Kill()
        Peer.WaitForExit()
        Dim Cpu = Process.GetCurrentProcess().TotalProcessorTime
        Threading.Thread.Sleep(1000)
        ' Over one idle second, more than 500 ms of CPU would mean the event reader loops on the
        ' closed connection.
        Assert.InRange(Process.GetCurrentProcess().TotalProcessorTime - Cpu, TimeSpan.Zero, TimeSpan.FromMilliseconds(500))
        Assert.False(Send_CommandGroup("End"))
        Assert.NotNull(CE_Error)
    End Sub

    <Fact>
    Sub Event_ReachesEventDelegat()
        Send_Command("Set;W2;0")
        Dim Line As String = Nothing
        ' For each Set the peer writes "name;state" on the event connection.
        Assert.True(Events.TryTake(Line, 10000))
        Assert.Equal("W2;0", Line)
    End Sub

    <Fact>
    Sub Window_ConnectsOnLoadListsRepliesAndEventsAndReconnects()
        ' The window connects on Load itself, so the test's own connection is dropped first.
        Disconnect()
        Dim Window As New MBS_HK
        Window.Show()
        Window.TBKommando.Text = "Set;W5;1"
        Window.BSenden.PerformClick()
        For Each Line In {"10", "Get;W5", "11"}
            Window.TBKommando.Text = Line
            Window.BGruppe.PerformClick()
        Next
        Assert.Equal("Set;W5;1 → True W5;1", Window.LBAntworten.Items(0))
        ' Skip(3) passes the Set, 10 and Get;W5 lines; the trailing space shows that C_Parameter
        ' is empty after 11, and "1;1" counts one member.
        Assert.Equal({"11 → True ", "1;1", "1;10", "1;W5;1"}, Window.LBAntworten.Items.Cast(Of String).Skip(3))
        Dim Deadline = Now.AddSeconds(10)
        ' BeginInvoke only posts to the UI queue, so DoEvents must pump it until the event
        ' arrives.
        Do While Window.LBEvents.Items.Count = 0 AndAlso Now < Deadline
            Application.DoEvents()
        Loop
        Assert.Equal("W5;1", Window.LBEvents.Items(0))
        Window.BTrennen.PerformClick()
        Assert.False(Send_Command("Get;W5"))
        Window.BVerbinden.PerformClick()
        Assert.True(Send_Command("Get;W5"))
        Window.Close()
        Assert.False(Send_Command("Get;W5"))
    End Sub

    <Fact>
    Sub HelpMenu_ShowsItsPageInFrontAndSchliessenClosesIt()
        Dim Front As String = Nothing, Result As DialogResult
        ' ShowDialog blocks this thread in a modal loop, so a WinForms timer ticking inside that
        ' loop finds and closes the dialog.
        Dim Closer As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler Closer.Tick, Sub()
                                    Dim Help = Application.OpenForms.OfType(Of FHelp).FirstOrDefault
                                    If Help Is Nothing Then Return
                                    Closer.Stop()
                                    ' BringToFront puts the shown page at index 0, and MWeichen is
                                    ' the third help item, hence ListBox3.
                                    Front = Help.Controls(0).Name
                                    Help.BOK.PerformClick()
                                    Result = Help.DialogResult
                                End Sub
        Using Window As New MBS_HK
            Window.MWeichen.PerformClick()
        End Using
        Assert.Equal("ListBox3", Front)
        Assert.Equal(DialogResult.OK, Result)
    End Sub
End Class
