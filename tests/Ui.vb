Imports System.Collections.Generic

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Runs the program as its Sub Main does, and plays each step on the next form that comes to the front
' (frmMain, the save dialog or a message box), from a WinForms Timer that ticks on under modal dialogs;
' a step runs after the tick, since a Mono Timer does not tick again until its Tick handler returns.
Module Ui
    Sub Run(ParamArray steps As Action(Of Form)())
        Dim pending As New Queue(Of Action(Of Form))(steps)
        Dim last As Form = Nothing, idle = 0, failure As Exception = Nothing
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                If Application.OpenForms.Count = 0 Then Return
                Dim top = Application.OpenForms(Application.OpenForms.Count - 1)
                If failure IsNot Nothing Then
                    top.Close()
                ElseIf top IsNot last AndAlso top.Visible AndAlso pending.Count > 0 Then
                    last = top
                    idle = 0
                    Dim [step] = pending.Dequeue()
                    top.BeginInvoke(Sub()
                                        Try
                                            [step](top)
                                        Catch ex As Exception
                                            failure = ex
                                        End Try
                                    End Sub)
                Else
                    idle += 1
                    If idle = 50 Then failure = New Exception($"{pending.Count} steps left; in front: {top.GetType().Name}")
                End If
            End Sub
        timer.Start()
        Try
            Call New EasyViewDownloader.My.MyApplication().Run(New String() {})
        Finally
            timer.Dispose()
        End Try
        If failure IsNot Nothing Then Throw failure
    End Sub

    ' The control of type T with the text, anywhere on the form; the step fails where there is none.
    Function Find(Of T As Control)(form As Form, text As String) As T
        Dim all As New List(Of Control) From {form}, i = 0
        Do While i < all.Count
            If TypeOf all(i) Is T AndAlso all(i).Text = text Then Return all(i)
            all.AddRange(all(i).Controls.Cast(Of Control)())
            i += 1
        Loop
        Throw New Exception($"no {GetType(T).Name} ""{text}"" on {form.GetType().Name}")
    End Function
End Module
