''' <summary>
''' Browse variant of DataGridViewImageButtonCell. Its pictures are missing art: blank placeholders.
''' </summary>
Public Class DataGridViewImageButtonBrowseCell
    Inherits DataGridViewImageButtonCell

    Public Overrides Sub LoadImages()
        _buttonImageNormal = New Bitmap(16, 16)
        _buttonImageDisabled = New Bitmap(16, 16)
        _buttonImageHot = New Bitmap(16, 16)
    End Sub
End Class

''' <summary>
''' LookupPrezzi variant of DataGridViewImageButtonCell. Its pictures are missing art: blank placeholders.
''' </summary>
Public Class DataGridViewImageButtonLookupPrezziCell
    Inherits DataGridViewImageButtonCell

    Public Overrides Sub LoadImages()
        _buttonImageNormal = New Bitmap(16, 16)
        _buttonImageDisabled = New Bitmap(16, 16)
        _buttonImageHot = New Bitmap(16, 16)
    End Sub
End Class

''' <summary>
''' Options variant of DataGridViewImageButtonCell. Its pictures are missing art: blank placeholders.
''' </summary>
Public Class DataGridViewImageButtonOptionsCell
    Inherits DataGridViewImageButtonCell

    Public Overrides Sub LoadImages()
        _buttonImageNormal = New Bitmap(16, 16)
        _buttonImageDisabled = New Bitmap(16, 16)
        _buttonImageHot = New Bitmap(16, 16)
    End Sub
End Class

''' <summary>
''' Print variant of DataGridViewImageButtonCell. Its pictures are missing art: blank placeholders.
''' </summary>
Public Class DataGridViewImageButtonPrintCell
    Inherits DataGridViewImageButtonCell

    Public Overrides Sub LoadImages()
        _buttonImageNormal = New Bitmap(16, 16)
        _buttonImageDisabled = New Bitmap(16, 16)
        _buttonImageHot = New Bitmap(16, 16)
    End Sub
End Class

''' <summary>
''' Run variant of DataGridViewImageButtonCell. Its pictures are missing art: blank placeholders.
''' </summary>
Public Class DataGridViewImageButtonRunCell
    Inherits DataGridViewImageButtonCell

    Public Overrides Sub LoadImages()
        _buttonImageNormal = New Bitmap(16, 16)
        _buttonImageDisabled = New Bitmap(16, 16)
        _buttonImageHot = New Bitmap(16, 16)
    End Sub
End Class

''' <summary>
''' Save variant of DataGridViewImageButtonCell. Its pictures are missing art: blank placeholders.
''' </summary>
Public Class DataGridViewImageButtonSaveCell
    Inherits DataGridViewImageButtonCell

    Public Overrides Sub LoadImages()
        _buttonImageNormal = New Bitmap(16, 16)
        _buttonImageDisabled = New Bitmap(16, 16)
        _buttonImageHot = New Bitmap(16, 16)
    End Sub
End Class

''' <summary>
''' ThreePoints variant of DataGridViewImageButtonCell. Its pictures are missing art: blank placeholders.
''' </summary>
Public Class DataGridViewImageButtonThreePointsCell
    Inherits DataGridViewImageButtonCell

    Public Overrides Sub LoadImages()
        _buttonImageNormal = New Bitmap(16, 16)
        _buttonImageDisabled = New Bitmap(16, 16)
        _buttonImageHot = New Bitmap(16, 16)
    End Sub
End Class
