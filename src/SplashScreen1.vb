Imports System.IO
Public NotInheritable Partial Class SplashScreen1

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Título
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ' An empty title falls back to the assembly name without its extension.
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        Version.Text = My.Application.Info.Version.Major & " . " & My.Application.Info.Version.Minor


        'Establecer el texto de los derechos de autor
        Copyright.Text = My.Application.Info.Copyright

    End Sub

End Class
