Imports System.Reflection

''' <summary>
''' Answers the modal windows that a job opens while a test drives it, from a WinForms timer that
''' ticks inside their modal loop: message boxes (their texts are kept in Messages), file dialogs
''' (given the next name in FileNames) and the program's own forms (each handed once to OnForm).
''' </summary>
Public Class DialogDriver
    Implements IDisposable

    Private WithEvents _timer As New Timer With {.Interval = 50}
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly MessageAnswers As New Queue(Of DialogResult)
    Public ReadOnly FileNames As New Queue(Of String)
    Public OnForm As Action(Of Form)
    Private ReadOnly _handed As New HashSet(Of Form)
    Private ReadOnly _answered As New List(Of Form)

    Public Sub New()
        _timer.Start()
    End Sub

    Private Shared Function Field(ByVal target As Object, ByVal name As String) As Object
        Dim t As Type = target.GetType()
        Do While t IsNot Nothing
            Dim f As FieldInfo = t.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If f IsNot Nothing Then Return f.GetValue(target)
            t = t.BaseType
        Loop
        Return Nothing
    End Function

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Not f.Modal Then Continue For
            Dim typeName As String = f.GetType().FullName
            If Not _answered.Contains(f) Then _answered.Add(f)
            If typeName.EndsWith("MessageBoxForm") Then
                Messages.Add(CStr(Field(f, "msgbox_text")))
                f.DialogResult = If(MessageAnswers.Count > 0, MessageAnswers.Dequeue(), DialogResult.OK)
            ElseIf typeName.EndsWith("CommonDialog+DialogForm") Then
                Dim dialog As Object = Field(f, "owner")
                If FileNames.Count = 0 Then
                    f.DialogResult = DialogResult.Cancel
                Else
                    CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = FileNames.Dequeue()
                    GetType(FileDialog).GetMethod("OnClickOpenSaveButton", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dialog, New Object() {Nothing, EventArgs.Empty})
                End If
            ElseIf OnForm IsNot Nothing AndAlso _handed.Add(f) Then
                ' Run after the tick, so that the timer ticks again inside the dialogs it opens.
                Dim form As Form = f
                f.BeginInvoke(New MethodInvoker(Sub() OnForm(form)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Disposes the dialogs it answered too, while their owners are still there: left to the
    ''' finalizer, they make Mono's GDI+ fail.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
        For Each f As Form In _answered
            f.Dispose()
        Next
    End Sub
End Class
