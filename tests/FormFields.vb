Imports System.Reflection

''' <summary>
''' The controls and fields of the program's forms, which are Friend or Private.
''' </summary>
Public Module FormFields

    Private Const Membri As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Public Function Campo(Of T)(ByVal form As Object, ByVal name As String) As T
        Dim proprieta As PropertyInfo = form.GetType().GetProperty(name, Membri)
        If proprieta IsNot Nothing Then Return CType(proprieta.GetValue(form, Nothing), T)
        Return CType(form.GetType().GetField(name, Membri).GetValue(form), T)
    End Function

    ''' <summary>
    ''' Disposes the form and the dialogs it owns, and runs the finalizers now: a form left to a
    ''' finalizer when the test domain unloads makes Mono's GDI+ fail.
    ''' </summary>
    Public Sub Chiudi(ByVal form As Form)
        Dispose(form)
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Private Sub Dispose(ByVal form As Form)
        For Each owned As Form In form.OwnedForms
            Dispose(owned)
        Next
        form.Dispose()
    End Sub

End Module
