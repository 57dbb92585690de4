Imports System.Reflection

''' <summary>
''' Answers the program's modal dialogs from a timer, the way a user at the screen would: each answer
''' waits until a dialog of its form class is open, then runs on it. An answer only acts and
''' records; the asserts come after the call that showed the dialogs.
''' </summary>
Friend Class DialogAnswers
    Implements IDisposable

    Private ReadOnly pending As New Queue(Of Tuple(Of String, Action(Of Form)))
    Private WithEvents ticker As New Timer With {.Interval = 50}
    Private deadline As Date = Date.Now.AddSeconds(30)
    Private busy As Boolean
    Private failure As Exception

    Friend Sub New()
        ticker.Start()
    End Sub

    Friend Sub Add(ByVal formClass As String, ByVal answer As Action(Of Form))
        pending.Enqueue(Tuple.Create(formClass, answer))
    End Sub

    Private Sub ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ticker.Tick
        If busy Then
            Return
        End If
        Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToList
        Dim target As Form = Nothing
        If pending.Count > 0 Then
            target = open.LastOrDefault(Function(f) f.GetType.Name = pending.Peek.Item1)
        End If
        If target IsNot Nothing Then
            Dim answer As Action(Of Form) = pending.Dequeue.Item2
            busy = True
            ' Posted, so that a dialog which the answer opens finds this timer free to answer it.
            target.BeginInvoke(New MethodInvoker(Sub() Run(answer, target)))
        ElseIf Date.Now > deadline AndAlso open.Count > 0 Then
            ' A dialog that no answer fits is closed, so that the test ends and reports it.
            If failure Is Nothing Then
                failure = New TimeoutException("No answer for " & open.Last.GetType.Name)
            End If
            open.Last.Close()
        End If
    End Sub

    Private Sub Run(ByVal answer As Action(Of Form), ByVal target As Form)
        busy = False
        Try
            answer(target)
        Catch ex As Exception
            failure = ex
            deadline = Date.Now
        End Try
    End Sub

    Friend Sub AssertDone()
        If failure IsNot Nothing Then
            Throw New Exception("A dialog was not answered as planned", failure)
        End If
        Assert.Empty(pending)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ticker.Dispose()
    End Sub

    ''' <summary>Clicks the button with this text, wherever it sits on the form.</summary>
    Friend Shared Sub Press(ByVal f As Form, ByVal text As String)
        If Not TryPress(f, text) Then
            Throw New ArgumentException("No button " & text & " on " & f.Name)
        End If
    End Sub

    Private Shared Function TryPress(ByVal parent As Control, ByVal text As String) As Boolean
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text = text Then
                CType(c, Button).PerformClick()
                Return True
            End If
            If TryPress(c, text) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>Mono's folder browser: the dialog behind its form takes the folder, then OK.</summary>
    Friend Shared Function Browse(ByVal folder As String) As Action(Of Form)
        Return Sub(f)
                   Dim dialog As FolderBrowserDialog = f.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                   dialog.SelectedPath = folder
                   Press(f, "OK")
               End Sub
    End Function

    ''' <summary>The text of Mono's message box.</summary>
    Friend Shared Function MessageText(ByVal f As Form) As String
        Return f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function
End Class
