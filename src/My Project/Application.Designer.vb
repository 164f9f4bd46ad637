Namespace My

    ' The start: MyType WindowsForms makes this class the program's entry point.
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ATENAKUN.MainForm
            AddHandler System.Windows.Forms.Application.Idle, AddressOf EnableDialogOwners
        End Sub

    End Class

End Namespace
