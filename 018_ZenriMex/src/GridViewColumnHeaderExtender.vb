''' <summary>
''' Extends the column headers of a grid view (frmEditCabinetFolder keeps one); it adds nothing to
''' the header until a view is given to it.
''' </summary>
Public Class GridViewColumnHeaderExtender
End Class
