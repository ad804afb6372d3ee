Imports System.Reflection

''' <summary>
''' Answers, in order, the modal windows (dialogs and message boxes) that a test's call opens, the
''' way a user would: each action gets the next modal form that is shown.
''' </summary>
Friend Class Modal

    Private ReadOnly _actions As New Queue(Of Action(Of Form))
    Private ReadOnly _handled As New List(Of Form)
    Private WithEvents _timer As New Timer With {.Interval = 50}

    ''' <summary>Text of every message box answered, in order.</summary>
    Public ReadOnly Messages As New List(Of String)

    Public Shared Function Answer(ByVal ParamArray actions() As Action(Of Form)) As Modal
        Dim m As New Modal
        For Each a As Action(Of Form) In actions
            m._actions.Enqueue(a)
        Next
        m._timer.Start()
        Return m
    End Function

    Private _failure As Exception

    ''' <summary>True when every action has run; an action that failed is thrown here.</summary>
    Public ReadOnly Property Done As Boolean
        Get
            If _failure IsNot Nothing Then Throw New InvalidOperationException("A modal action failed.", _failure)
            Return _actions.Count = 0
        End Get
    End Property

    ''' <summary>Drops the actions not yet run, kept for modal windows that did not come.</summary>
    Public Sub [Stop]()
        _actions.Clear()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        _handled.RemoveAll(Function(f) Not f.Visible)
        If _actions.Count = 0 Then
            _timer.Stop()
            Return
        End If
        ' The newest modal form is the one waiting for an answer.
        For Each f As Form In Application.OpenForms.Cast(Of Form).Reverse()
            If f.Modal AndAlso f.Visible AndAlso Not _handled.Contains(f) Then
                _handled.Add(f)
                If f.GetType().Name = "MessageBoxForm" Then Messages.Add(MessageText(f))
                ' Run from the message loop, not inside Tick, so that this timer keeps ticking while
                ' the action waits on a message box of its own.
                Dim action As Action(Of Form) = _actions.Dequeue()
                f.BeginInvoke(New MethodInvoker(Sub()
                                                    Try
                                                        action(f)
                                                    Catch ex As Exception
                                                        _failure = ex
                                                    End Try
                                                End Sub))
                Return
            End If
        Next
    End Sub

    ''' <summary>Closes a modal form with the given result, as its button would.</summary>
    Public Shared Function Press(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    ''' <summary>Types a full path into a file dialog and presses its open / save button.</summary>
    Public Shared Function ChooseFile(ByVal path As String) As Action(Of Form)
        Return Sub(f)
                   Find(Of ComboBox)(f, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   Find(Of Button)(f, Function(b) b.Text.Contains("Open") OrElse b.Text.Contains("Save")).PerformClick()
               End Sub
    End Function

    Public Shared Function Find(Of T As Control)(ByVal parent As Control, Optional ByVal match As Func(Of T, Boolean) = Nothing) As T
        For Each c As Control In parent.Controls
            Dim found As T = TryCast(c, T)
            If found IsNot Nothing AndAlso (match Is Nothing OrElse match(found)) Then Return found
            found = Find(c, match)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Shared Function MessageText(ByVal f As Form) As String
        Dim field As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If field Is Nothing Then Return f.Text
        Return CStr(field.GetValue(f))
    End Function

End Class
