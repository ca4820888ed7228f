Public Class ArranqueTests

    <Fact>
    Public Sub ElFormularioPrincipalAbreConLaVersionEnElTitulo()
        Dim f As Migrador = MelleLix.My.MyProject.Forms.Migrador
        Try
            f.Show()
            Assert.Equal("Ferretería La Tuerca - Migrador de Datos - Version: " & GetType(Migrador).Assembly.GetName().Version.ToString, f.Text)
            Assert.False(MelleLix.My.MyProject.Forms.SplashScreen1.Visible)
        Finally
            f.Close()
        End Try
    End Sub

End Class
