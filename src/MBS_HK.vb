Public Class MBS_HK
    Dim Verbunden As Boolean = False

    ''' <summary>
    ''' Starts the plug-in on Load, not in the constructor: GetEvent creates a second default
    ''' instance on the event thread. EventDelegat is set before the automatic connection.
    ''' </summary>
    Private Sub MBS_HK_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsPlugin = ReadData()
        EventDelegat = AddressOf ZeigeEvent
        BVerbinden_Click(sender, e)
    End Sub

    Private Sub BVerbinden_Click(sender As Object, e As EventArgs) Handles BVerbinden.Click
        Verbunden = Connect()
        ZeigeStatus(If(Verbunden, "Verbunden", "Keine Verbindung: " & CE_Error.Message))
    End Sub

    ''' <summary>
    ''' Disconnect uses the clients unchecked, so Trennen is enabled only after a successful Connect.
    ''' </summary>
    Private Sub BTrennen_Click(sender As Object, e As EventArgs) Handles BTrennen.Click
        Disconnect()
        Verbunden = False
        ZeigeStatus("Getrennt")
    End Sub

    Private Sub MBS_HK_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If Verbunden Then Disconnect()
    End Sub

    Private Sub ZeigeStatus(Text As String)
        LStatus.Text = Text
        BVerbinden.Enabled = Not Verbunden
        BTrennen.Enabled = Verbunden
    End Sub

    Private Sub BSenden_Click(sender As Object, e As EventArgs) Handles BSenden.Click
        ZeigeAntwort(Send_Command(TBKommando.Text))
    End Sub

    ''' <summary>
    ''' 10 or Begin opens a group, the members follow, and 11 or End lists every reply line.
    ''' </summary>
    Private Sub BGruppe_Click(sender As Object, e As EventArgs) Handles BGruppe.Click
        ZeigeAntwort(Send_CommandGroup(TBKommando.Text))
        If TBKommando.Text = "11" Or TBKommando.Text = "End" Then LBAntworten.Items.AddRange(Answerlist.OfType(Of String).ToArray)
    End Sub

    Private Sub ZeigeAntwort(Ok As Boolean)
        LBAntworten.Items.Add(TBKommando.Text & " → " & Ok & " " & String.Join(";", C_Parameter))
    End Sub

    ''' <summary>
    ''' EventDelegat's handler: it runs on the event thread and lists the line on the UI thread.
    ''' </summary>
    Private Sub ZeigeEvent(EText As String)
        BeginInvoke(New Action(Sub() LBEvents.Items.Add(EText)))
    End Sub

    Private Sub Hilfe_Click(sender As Object, e As EventArgs) Handles MAllgemein.Click, MOptionen.Click, MWeichen.Click, MStrecken.Click
        Using Hilfe As New FHelp
            Dim Seiten = {Hilfe.ListBox1, Hilfe.ListBox2, Hilfe.ListBox3, Hilfe.ListBox4}
            Seiten(MHilfe.DropDownItems.IndexOf(sender)).BringToFront()
            Hilfe.ShowDialog(Me)
        End Using
    End Sub
End Class
