Namespace My
  Partial Friend Class MyApplication
    Protected Overrides Sub OnCreateMainForm()
      Me.MainForm = Global.rateClick.Main
    End Sub
  End Class
End Namespace
