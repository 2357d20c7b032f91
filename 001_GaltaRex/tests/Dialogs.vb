' Test helpers for driving the programs' windows under Mono.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Dialogs
    ''' <summary>
    ''' Runs Action and closes every other window that it opens, returning for each "caption: text"
    ''' (the text of a Mono message box; nothing after the colon for another dialog).
    ''' </summary>
    Public Function CloseDialogs(ByVal Owner As Form, ByVal Action As Action) As List(Of String)
        Dim Seen As New List(Of String)
        Dim Closer As New System.Windows.Forms.Timer With {.Interval = 200}

        AddHandler Closer.Tick,
            Sub()
                For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Open IsNot Owner AndAlso Open.Visible Then
                        Dim Message = Open.GetType().GetProperty("UIAMessage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        Seen.Add(Open.Text & ": " & If(Message Is Nothing, "", CStr(Message.GetValue(Open))))
                        Open.Close()
                    End If
                Next
            End Sub
        Closer.Start()
        Try
            Action()
        Finally
            Closer.Dispose()
        End Try
        Return Seen
    End Function
End Module
