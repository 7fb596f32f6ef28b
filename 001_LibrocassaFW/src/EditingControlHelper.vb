Imports System.Reflection

''' <summary>
''' Under Mono, DataGridViewTextBoxCell.InitializeEditingControl puts its own text box in the grid
''' whatever the cell's EditType. KeepEditType, called right after it, puts back a control of the
''' cell's EditType, as the .NET Framework leaves it; there it finds the right control and does nothing.
''' </summary>
Friend Module EditingControlHelper

    Friend Sub KeepEditType(ByVal cell As DataGridViewCell)
        Dim grid As DataGridView = cell.DataGridView
        If grid.EditingControl Is Nothing OrElse grid.EditingControl.GetType() Is cell.EditType Then Exit Sub
        Dim ctl As Control = CType(Activator.CreateInstance(cell.EditType, True), Control)
        GetType(DataGridView).GetProperty("EditingControlInternal", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(grid, ctl, Nothing)
        CType(ctl, IDataGridViewEditingControl).EditingControlDataGridView = grid
    End Sub

End Module
