Public Class dlgAbout

    Private Sub dlgAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The title and version come from the assembly, so they follow the build.
        lblTitle.Text = My.Application.Info.Title & vbNewLine & "Version " & My.Application.Info.Version.ToString
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
