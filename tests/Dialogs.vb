''' <summary>
''' Base of the tests that drive modal dialogs: WhenShown acts on the next form of a name once the
''' message loop shows it. A dialog that never comes, or one left open, closes every form after
''' 20 seconds and fails the test instead of hanging it.
''' </summary>
Public MustInherit Class DialogTest
    Implements IDisposable

    Private failure As Exception
    Private ReadOnly guard As New Timer With {.Interval = 20000}

    Protected Sub New()
        AddHandler guard.Tick, Sub() Fail(New TimeoutException("Dialog left open"))
        guard.Start()
    End Sub

    Private Sub Fail(ByVal ex As Exception)
        If failure Is Nothing Then failure = ex
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Close()
        Next
    End Sub

    Protected Sub WhenShown(ByVal formName As String, ByVal action As Action(Of Form))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(o) o.Name = formName AndAlso o.Visible)
                                   If f Is Nothing Then Return
                                   timer.Dispose()
                                   Try
                                       action(f)
                                   Catch ex As Exception
                                       Fail(ex)
                                   End Try
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Text of the next SyvozaMessage, which is closed; read it after the dialog that shows it returns.</summary>
    Protected Function NextMessage() As Func(Of String)
        Dim text As String = Nothing
        WhenShown("SyvozaMessage", Sub(m)
                                       text = m.Text & ": " & Find(Of Label)(m, "lblMessage").Text
                                       m.Close()
                                   End Sub)
        Return Function() text
    End Function

    Protected Shared Function Find(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return DirectCast(f.Controls.Find(name, True).Single, T)
    End Function

    Protected Shared Sub Click(ByVal f As Form, ByVal name As String)
        Find(Of Button)(f, name).PerformClick()
    End Sub

    Protected Const WM_KEYDOWN As Integer = &H100, WM_CHAR As Integer = &H102

    ''' <summary>A key reaching the control as from the keyboard, before the control handles it.</summary>
    Protected Shared Sub Press(ByVal target As Control, ByVal msg As Integer, ByVal key As Integer)
        Dim args() As Object = {Message.Create(target.Handle, msg, New IntPtr(key), IntPtr.Zero)}
        GetType(Control).GetMethod("ProcessKeyMessage", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, args)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        guard.Dispose()
        If failure IsNot Nothing Then Throw New Exception("Dialog driving failed", failure)
    End Sub
End Class
