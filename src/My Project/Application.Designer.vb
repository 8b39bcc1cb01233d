Namespace My
    ' The start: My.MyApplication opens Form1 as the main window.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Diablo_3_DPS_Calculator_v1._12.Form1
        End Sub
    End Class
End Namespace
