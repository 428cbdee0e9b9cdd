Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ClearPrintQueue.testPrinterForm
        End Sub

    End Class

End Namespace
