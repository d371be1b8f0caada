<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MBS_HK
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.MAllgemein = New System.Windows.Forms.ToolStripMenuItem()
        Me.MOptionen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MWeichen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MStrecken = New System.Windows.Forms.ToolStripMenuItem()
        Me.BVerbinden = New System.Windows.Forms.Button()
        Me.BTrennen = New System.Windows.Forms.Button()
        Me.LStatus = New System.Windows.Forms.Label()
        Me.TBKommando = New System.Windows.Forms.TextBox()
        Me.BSenden = New System.Windows.Forms.Button()
        Me.BGruppe = New System.Windows.Forms.Button()
        Me.LBAntworten = New System.Windows.Forms.ListBox()
        Me.LBEvents = New System.Windows.Forms.ListBox()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MHilfe})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'MHilfe
        '
        Me.MHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MAllgemein, Me.MOptionen, Me.MWeichen, Me.MStrecken})
        Me.MHilfe.Name = "MHilfe"
        Me.MHilfe.Text = "Hilfe"
        Me.MAllgemein.Name = "MAllgemein"
        Me.MAllgemein.Text = "Allgemein"
        Me.MOptionen.Name = "MOptionen"
        Me.MOptionen.Text = "Optionen"
        Me.MWeichen.Name = "MWeichen"
        Me.MWeichen.Text = "Weichen"
        Me.MStrecken.Name = "MStrecken"
        Me.MStrecken.Text = "Strecken"
        '
        'BVerbinden
        '
        Me.BVerbinden.Location = New System.Drawing.Point(12, 32)
        Me.BVerbinden.Name = "BVerbinden"
        Me.BVerbinden.Size = New System.Drawing.Size(75, 23)
        Me.BVerbinden.Text = "Verbinden"
        '
        'BTrennen
        '
        Me.BTrennen.Enabled = False
        Me.BTrennen.Location = New System.Drawing.Point(93, 32)
        Me.BTrennen.Name = "BTrennen"
        Me.BTrennen.Size = New System.Drawing.Size(75, 23)
        Me.BTrennen.Text = "Trennen"
        '
        'LStatus
        '
        Me.LStatus.Location = New System.Drawing.Point(174, 37)
        Me.LStatus.Name = "LStatus"
        Me.LStatus.Size = New System.Drawing.Size(296, 18)
        '
        'TBKommando
        '
        Me.TBKommando.Location = New System.Drawing.Point(12, 63)
        Me.TBKommando.Name = "TBKommando"
        Me.TBKommando.Size = New System.Drawing.Size(296, 20)
        '
        'BSenden
        '
        Me.BSenden.Location = New System.Drawing.Point(314, 61)
        Me.BSenden.Name = "BSenden"
        Me.BSenden.Size = New System.Drawing.Size(75, 23)
        Me.BSenden.Text = "Senden"
        '
        'BGruppe
        '
        Me.BGruppe.Location = New System.Drawing.Point(395, 61)
        Me.BGruppe.Name = "BGruppe"
        Me.BGruppe.Size = New System.Drawing.Size(75, 23)
        Me.BGruppe.Text = "Gruppe"
        '
        'LBAntworten
        '
        Me.LBAntworten.Location = New System.Drawing.Point(12, 92)
        Me.LBAntworten.Name = "LBAntworten"
        Me.LBAntworten.Size = New System.Drawing.Size(458, 160)
        '
        'LBEvents
        '
        Me.LBEvents.Location = New System.Drawing.Point(12, 260)
        Me.LBEvents.Name = "LBEvents"
        Me.LBEvents.Size = New System.Drawing.Size(458, 108)
        '
        'MBS_HK
        '
        Me.AcceptButton = Me.BSenden
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 380)
        Me.Controls.Add(Me.LBEvents)
        Me.Controls.Add(Me.LBAntworten)
        Me.Controls.Add(Me.BGruppe)
        Me.Controls.Add(Me.BSenden)
        Me.Controls.Add(Me.TBKommando)
        Me.Controls.Add(Me.LStatus)
        Me.Controls.Add(Me.BTrennen)
        Me.Controls.Add(Me.BVerbinden)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MBS_HK"
        Me.Text = "WMBS_HK1"
        Me.MenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MAllgemein As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MOptionen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MWeichen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MStrecken As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BVerbinden As System.Windows.Forms.Button
    Friend WithEvents BTrennen As System.Windows.Forms.Button
    Friend WithEvents LStatus As System.Windows.Forms.Label
    Friend WithEvents TBKommando As System.Windows.Forms.TextBox
    Friend WithEvents BSenden As System.Windows.Forms.Button
    Friend WithEvents BGruppe As System.Windows.Forms.Button
    Friend WithEvents LBAntworten As System.Windows.Forms.ListBox
    Friend WithEvents LBEvents As System.Windows.Forms.ListBox
End Class
