Public NotInheritable Class frmSimplifySplashScreen

    ''' <summary>
    ''' Version.Text starts as the designer pattern "Version {0}.{1:00}", so version 1.5 shows as
    ''' "Version 1.05".
    ''' </summary>
    Private Sub SplashScreen1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set up the dialog text at runtime according to the application's assembly information.  

        ' Format label control with revision information returned from My.Application.Info
        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        ' Format copyright information returned from My.Application.Info
        Copyright.Text = My.Application.Info.Copyright
    End Sub

End Class
