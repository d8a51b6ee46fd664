Imports System.Reflection

''' <summary>
''' Answers the modal windows that the code under test opens while it runs: message boxes are read
''' and closed, every other new one goes to the next handler (or is closed when none is left).
''' </summary>
Friend Class DialogDriver
    Implements IDisposable

    Private ReadOnly _timer As New Timer() With {.Interval = 100}
    Private ReadOnly _handlers As Queue(Of Action(Of Form))
    Private ReadOnly _seen As New HashSet(Of Form)
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Forms As New List(Of Form)

    Public Sub New(ParamArray handlers As Action(Of Form)())
        _handlers = New Queue(Of Action(Of Form))(handlers)
        For Each f As Form In Application.OpenForms
            _seen.Add(f)
        Next
        AddHandler _timer.Tick, AddressOf OnTick
        _timer.Start()
    End Sub

    Private Sub OnTick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If _seen.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
            _seen.Add(f)
            Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Messages.Add(CStr(text.GetValue(f)))
                f.Close()
            ElseIf _handlers.Count > 0 Then
                Forms.Add(f)
                _handlers.Dequeue()(f)
            Else
                Forms.Add(f)
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>Lets the message loop run for a while, so that shown forms load and paint.</summary>
    Public Shared Sub Pump(Optional milliseconds As Integer = 300)
        Dim stopAt As Date = Now.AddMilliseconds(milliseconds)
        While Now < stopAt
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
    End Sub

End Class
