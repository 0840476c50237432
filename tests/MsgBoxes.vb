Imports System.Reflection

' Mono shows a MsgBox as a MessageBoxForm among the open forms; this reads and closes each one.
Module MsgBoxes

    Function Answered(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If box.GetType().Name = "MessageBoxForm" Then
                        texts.Add(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                        box.Close()
                    End If
                Next
            End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return texts
    End Function
End Module
