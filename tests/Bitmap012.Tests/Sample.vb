''' <summary>
''' Sample 012's folder, image, bitmap name and unit for the shared tests.
''' </summary>
Module Sample
    Public Const Folder = "012_Bitmap", Image = "schwabing.png", BitmapName = "Schwabing", Unit = "m"
End Module
