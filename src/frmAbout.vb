Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' My.Application.Info reads the program that hosts the dialog; this reads the dialog's own assembly.
        Dim info As New ApplicationServices.AssemblyInfo(GetType(frmAbout).Assembly)
        lblAbout.Text = info.Title & vbCrLf & "Version " & info.Version.ToString
    End Sub
End Class
