<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FHelp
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FHelp))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BOK = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.ListBox4 = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.PeachPuff
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(396, 232)
        Me.Label1.TabIndex = 67
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.Visible = False
        '
        'BOK
        '
        Me.BOK.Location = New System.Drawing.Point(394, 274)
        Me.BOK.Name = "BOK"
        Me.BOK.Size = New System.Drawing.Size(68, 23)
        Me.BOK.TabIndex = 66
        Me.BOK.Text = "Schliessen"
        Me.BOK.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.Color.PeachPuff
        Me.ListBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Items.AddRange(New Object() {"Allgemein:", "", "Dieses PlugIn verwaltet ihre Weichen.", "Alle Weichen werden eingelesen.", "Der soll Zustand kann gesetzt und gespeichert werden.", "So habt ihr immer die gleichen Weichenstellungen vorrätig,", "und das für jede Anlage.", "Weichen können als Rückfallweichen gesetzt werden.", "", "Ihr könnt eure Fahrstrecken für jede Anlage ", "abspeichern, laden, anzeigen, Starten und Stoppen. ", "", "Speichern, Löschen, Einlesen:", "Alles wird beim Beenden gespeichert.", "Und beim starten wieder eingelesen.", "Dateipfad ist der PlugIn Ordner.", "Es wird für jede Anlage separat gespeichert.", "", "ACHTUNG PlugIns erfordert Häkchen bei", """Weichen freischalten"" unter"" Lok Eigenschaften"".", "", "Dieses ist nicht unbedingt erforderlich.", "Es vereinfacht aber die Streckenführung,", "da nicht alle Weichen gestellt werden müssen.", "", "RFW = Rückfallweichen", "", " Das sind Weichen mit eingebauter Feder.", " Diese halten die Weiche immer ", " in der eingestellten Position.", " Vorteil: ", " Bei einer Fahrstrecke brauchen diese Weichen nicht gestellt werden.", " Das bedeutet weniger Aufwand bei der Simulation.", " Strecken Listen brauchen diese Weichen nicht umstellen.", " ""Weichen freischalten"" übernimmt das Umschalten, ", "  wenn  die Lok über die Weiche fährt.", " Danach werden die RFW Weichen wieder zurückgestellt, in ihrem", " soll Zustand."})
        Me.ListBox1.Location = New System.Drawing.Point(8, 8)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(454, 260)
        Me.ListBox1.TabIndex = 68
        '
        'ListBox2
        '
        Me.ListBox2.BackColor = System.Drawing.Color.PeachPuff
        Me.ListBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Items.AddRange(New Object() {"Optionen:", "", "Im Menü → Optionen → Fenster immer im Vordergrund", "", " Standard Einstellung ist eingeschaltet.", " Fenster wird immer im Vordergrund gehalten.", " Ohne Häkchen:", " Fenster wird wie alle Fenster behandelt.", "", "Im Menü → Optionen → Beim Start Automatisch verbinden", " ", " Standard Einstellung ist eingeschaltet.", " Es wird eine Automatische Verbindung zum Hauptprogramm hergestellt.", " Ohne Häkchen: Keine Verbindung. ", " Verbindung muss mit Icon ""Schnittstelle Verbindung aufbauen""", "", "Im Menü → Optionen → Fenster vor MBS (alle 3sec)", "", " Standard Einstellung ist ausgeschaltet.", " An: Fenster wird alle 3 Sekunden. in den Vordergrund geholt", "", "Im Menü → Optionen → Alle Fahrspuren löschen", "löscht sämtliche Fahrspuren auf der Anlage", "", "Alle Fensterpositionen sowie Fensterzustände ", "werden beim Verlassen des PlugIns abgespeichert.", "Und beim Starten wieder eingeladen."})
        Me.ListBox2.Location = New System.Drawing.Point(8, 8)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(454, 260)
        Me.ListBox2.TabIndex = 69
        '
        'ListBox3
        '
        Me.ListBox3.BackColor = System.Drawing.Color.PeachPuff
        Me.ListBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.Items.AddRange(New Object() {"RFW = Rückfallweichen", "", "Hier verwaltet ihr eure Weichen.", "", "Weichen Name = Es wird der  verwendete Weichenname eingetragen.", "Es dürfen KEINE Weichennamen doppelt vergeben werden.", "", "ist                   = Schaltzustand der weiche", "RFW = ja       =(wird als Rückfallweiche behandelt)", "RFW = Nein  =(wird nicht als Rückfallweiche behandelt)", "RFW = Neu   =(neue Weiche wurde hinzugefügt)", "RFW = Old    =(Weiche nicht mehr vorhanden)", "soll                 = Standard Schaltzustand der Weiche"})
        Me.ListBox3.Location = New System.Drawing.Point(8, 8)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(454, 260)
        Me.ListBox3.TabIndex = 70
        '
        'ListBox4
        '
        Me.ListBox4.BackColor = System.Drawing.Color.PeachPuff
        Me.ListBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox4.FormattingEnabled = True
        Me.ListBox4.Items.AddRange(New Object() {"Strecken:", "ACHTUNG: Jedes Gleis muss einen anderen Namen haben.", "Plugin Gleis Setz Tool kann Gleise nummerieren.", "------------------------------------------------------", "Anleitung Höhen erfassung", "markiere Startgleis und klicke Button", "markiere Endgleis und klicke Button", "Messung starten", "Setze eine Lok vor dem Startgleis(nicht drauf).", "drücke Messung starten und ok.", "Fahre jetzt mit der Lok über das Startgleis bis hinter dem Endgleis.", "Einlesen wird dann automatisch beendet, berechnet und angezeigt.", "", "Beim Beenden wird die eingelesene Strecke abgespeichert.", "Beim Starten eingelesen.", "", "Das setzen der Gleise geht schon, aber es gibt noch einige unschöne Effekte.", "Daher ist dies Gesperrt.", ""})
        Me.ListBox4.Location = New System.Drawing.Point(8, 9)
        Me.ListBox4.Name = "ListBox4"
        Me.ListBox4.Size = New System.Drawing.Size(454, 260)
        Me.ListBox4.TabIndex = 71
        '
        'FHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(466, 300)
        Me.Controls.Add(Me.ListBox4)
        Me.Controls.Add(Me.ListBox3)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(100, 100)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FHelp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FHelp"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BOK As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox4 As System.Windows.Forms.ListBox
End Class
