Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.velriLin.frm_NetworkDrives
        End Sub
    End Class
End Namespace
