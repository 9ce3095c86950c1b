Namespace My

    ''' <summary>
    ''' The start: the application framework opens Form_ServicoAppOnline as the main window.
    ''' </summary>
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            MainForm = Global.TalriTia.Form_ServicoAppOnline
        End Sub
    End Class
End Namespace
