Namespace My

    ''' <summary>
    ''' Startup of the program through My.Application: MainForm is its main form.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.DbAdmin.MainForm
        End Sub

    End Class

End Namespace
