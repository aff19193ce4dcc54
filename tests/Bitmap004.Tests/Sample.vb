''' <summary>
''' Sample 004's folder, image, bitmap name and unit for the shared tests.
''' </summary>
Module Sample
    Public Const Folder = "004_Bitmap", Image = "europe.png", BitmapName = "Europe", Unit = "km"
End Module
