''' <summary>
''' Image-button cell whose pictures are missing art: blank placeholders for every state.
''' </summary>
Public MustInherit Class DataGridViewImageButtonPlaceholderCell
    Inherits DataGridViewImageButtonCell

    ''' <summary>
    ''' New Bitmap(16, 16) is fully transparent, so every state shows an empty 16×16 picture.
    ''' </summary>
    Public Overrides Sub LoadImages()
        _buttonImageNormal = New Bitmap(16, 16)
        _buttonImageDisabled = New Bitmap(16, 16)
        _buttonImageHot = New Bitmap(16, 16)
    End Sub
End Class

''' <summary>
''' These subclasses add no members and behave as the placeholder cell; only their type differs.
''' </summary>
Public Class DataGridViewImageButtonBrowseCell
    Inherits DataGridViewImageButtonPlaceholderCell
End Class

Public Class DataGridViewImageButtonLookupPrezziCell
    Inherits DataGridViewImageButtonPlaceholderCell
End Class

Public Class DataGridViewImageButtonOptionsCell
    Inherits DataGridViewImageButtonPlaceholderCell
End Class

Public Class DataGridViewImageButtonPrintCell
    Inherits DataGridViewImageButtonPlaceholderCell
End Class

Public Class DataGridViewImageButtonRunCell
    Inherits DataGridViewImageButtonPlaceholderCell
End Class

Public Class DataGridViewImageButtonSaveCell
    Inherits DataGridViewImageButtonPlaceholderCell
End Class

Public Class DataGridViewImageButtonThreePointsCell
    Inherits DataGridViewImageButtonPlaceholderCell
End Class
