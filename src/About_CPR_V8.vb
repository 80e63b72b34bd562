''' <summary>
''' Shows the program's title and the version of its assembly.
''' </summary>
Public Class About_CPR_V8

    Private LocalRM As New System.Resources.ResourceManager("CPR.LocalStrings", GetType(About_CPR_V8).Assembly)

    Private Sub About_CPR_V8_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim vers As Version = New Version(Application.ProductVersion)
        LblTitle.Text = LocalRM.GetString("Program_Title")
        LblVersion.Text = String.Format(LocalRM.GetString("About_CPR_V8.Version"), vers.Major, vers.Minor, vers.Build)
    End Sub

End Class
