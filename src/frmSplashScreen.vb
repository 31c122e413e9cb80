Public NotInheritable Class frmSplashScreen

  ''' <summary>
  ''' Version's designer text is a format string: version 2.5.x.x shows "Version 2.5".
  ''' </summary>
  Private Sub frmSplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Set the title of the form.
    If Not String.IsNullOrEmpty(My.Application.Info.Title) Then
      ApplicationTitle.Text = My.Application.Info.Title
    Else
      ' Used when no title is set.
      ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
    End If

    ' Initialize all of the text displayed on the splash screen.
    Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
    Copyright.Text = My.Application.Info.Copyright
  End Sub

End Class
