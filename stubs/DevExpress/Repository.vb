' Stand-in for the DevExpress XtraEditors repository items, which no registry serves: only the
' picture editor the grid's image column needs, held as a setting of that column.

Namespace DevExpress.XtraEditors.Controls

    Public Enum PictureSizeMode
        Clip
        Stretch
        Zoom
        Squeeze
    End Enum

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Public Class RepositoryItem
        Public Property Name As String = ""
    End Class

    ''' <summary>Makes a grid column show its values as images, laid out per SizeMode.</summary>
    Public Class RepositoryItemPictureEdit
        Inherits RepositoryItem

        Public Property SizeMode As DevExpress.XtraEditors.Controls.PictureSizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Clip
    End Class

End Namespace
