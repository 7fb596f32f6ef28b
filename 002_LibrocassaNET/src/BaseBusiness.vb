Imports System.ComponentModel

''' <summary>
''' Keeps validation messages by column name and exposes them through IDataErrorInfo, so bound
''' controls can show a message for each column.
''' </summary>
Public Class BaseBusiness
    Implements IDataErrorInfo

    Public Sub New()
        UserCancelSave = False
        ValidationErrors = New Dictionary(Of String, String)
        ValidationControlsName = New Dictionary(Of String, String)
    End Sub
    ''' <summary>
    ''' Reverse lookup over the control-to-column map; it returns the first control found, or an
    ''' empty string when none is mapped.
    ''' </summary>
    Private Function FindControlNameByColumnName(columnName As String) As String
        For Each controlName As String In ValidationControlsName.Keys
            If ValidationControlsName(controlName) = columnName Then
                Return controlName
            End If
        Next
        Return ""
    End Function
    ''' <summary>
    ''' A second error for the same column replaces the first message, and a control name, when
    ''' given, is mapped to that column.
    ''' </summary>
    Public Sub AddError(columnName As String, msg As String, Optional controlName As String = "")
        If Not ValidationErrors.ContainsKey(columnName) Then
            ValidationErrors.Add(columnName, msg)
        Else
            ValidationErrors(columnName) = msg
        End If
        If controlName <> "" Then
            If Not ValidationControlsName.ContainsKey(controlName) Then
                ValidationControlsName.Add(controlName, columnName)
            Else
                ValidationControlsName(controlName) = columnName
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only one control mapped to the column is unmapped per call.
    ''' </summary>
    Public Sub RemoveError(columnName As String)
        If ValidationErrors.ContainsKey(columnName) Then
            ValidationErrors.Remove(columnName)
        End If
        Dim controlName = FindControlNameByColumnName(columnName)
        If controlName <> "" Then
            ValidationControlsName.Remove(controlName)
        End If
    End Sub
    Public Sub RemoveAllErrors()
        ValidationErrors.Clear()
        ValidationControlsName.Clear()
        ' Also resets UserCancelSave, so a fresh validation starts with no cancelled save.
        UserCancelSave = False
    End Sub

    Public Overridable ReadOnly Property HasValidationErrors() As Boolean
        Get
            Return ValidationErrors.Count > 0
        End Get
    End Property

    Public ReadOnly Property [Error]() As String _
        Implements IDataErrorInfo.Error
        Get
            ' Gives a single object-level message naming the runtime type, for example "Cliente
            ' data is invalid." for an instance of a class named Cliente, and Nothing when there
            ' are no errors.
            If ValidationErrors.Count > 0 Then
                Return [String].Format("{0} data is invalid.", _
                TypeName(Me))
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Item(ByVal columnName As String) As String _
        Implements IDataErrorInfo.Item
        Get
            If ValidationErrors.ContainsKey(columnName) Then
                Return ValidationErrors(columnName).ToString
            End If
            Return Nothing
        End Get
    End Property
    Public Sub ShowValidationErrors()
        Utilities.CursoreDefault()
        For Each valItem In ValidationErrors
            Beep()
            ' The key is compared in upper case, so "Errore generico" in any casing is shown
            ' without the field prefix.
            If valItem.Key.ToString.ToUpper = "ERRORE GENERICO" Then
                MessageBox.Show(valItem.Key.ToString & " : " & valItem.Value, _
                                valItem.Key, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Errore di validità per il campo '" & valItem.Key.ToString & "' : " & valItem.Value, _
                               valItem.Key, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Next
    End Sub
    Public UserCancelSave As Boolean
    ''' <summary>
    ''' Column name to message; errors are added through AddError.
    ''' </summary>
    Public ValidationErrors As Dictionary(Of String, String)
    ''' <summary>
    ''' Control name to column name, filled only when AddError receives a control name.
    ''' </summary>
    Public ValidationControlsName As Dictionary(Of String, String)

End Class
