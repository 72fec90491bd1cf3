Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.EEPROMRWUty.EEPROMRWUty
        End Sub

    End Class

End Namespace
