' Carga el logotipo de la empresa (Logo.png en la carpeta de imágenes) para mostrarlo en las formas.
Public Class claseExhibeLogo

    Public clase_imgLogo As Image

    Public Sub clase_ExhibeLogo()
        Dim strArchivo As String = IO.Path.Combine(modPathImag, "Logo.png")
        If IO.File.Exists(strArchivo) Then clase_imgLogo = Image.FromFile(strArchivo)
    End Sub

End Class
