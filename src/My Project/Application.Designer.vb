Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' The compiler's My template supplies Sub Main, which runs this application with MBS_HK as its main window.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.WMBS_HK1.MBS_HK
        End Sub
    End Class
End Namespace
