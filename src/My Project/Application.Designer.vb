Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.SR_CH_Taskbar.Form1
        End Sub

    End Class

End Namespace
