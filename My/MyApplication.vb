Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Called by the Visual Basic application framework at startup to set the main form.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            MainForm = CreateMainWindow()
        End Sub

    End Class

End Namespace
