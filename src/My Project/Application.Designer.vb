Namespace My
  Partial Friend Class MyApplication
    Protected Overrides Sub OnCreateMainForm()
      Me.MainForm = Global.Vertragsprogramm.frmVerträge
    End Sub
  End Class
End Namespace
