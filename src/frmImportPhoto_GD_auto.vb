''' <summary>
''' The automatic import (/autodl) runs the same import as frmImportPhoto_GD.
''' </summary>
Public Class frmImportPhoto_GD_auto
    Inherits frmImportPhoto_GD

End Class
