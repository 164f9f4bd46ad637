Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Every dialog here ends by hiding itself, and Mono then leaves the forms under it disabled.
        ''' When the program is idle, the topmost dialog still shown, or else every shown form, is
        ''' enabled again.
        ''' </summary>
        Friend Shared Sub EnableDialogOwners(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Shown As List(Of Form) = System.Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(OpenForm) OpenForm.Visible).ToList
            Dim Dialog As Form = Shown.LastOrDefault(Function(OpenForm) OpenForm.Modal)
            For Each OpenForm As Form In If(Dialog Is Nothing, Shown, New List(Of Form) From {Dialog})
                OpenForm.Enabled = True
            Next
        End Sub

    End Class

End Namespace
