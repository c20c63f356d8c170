Imports System.Collections.Generic

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Runs the program as its Sub Main does, and plays each step on the next form that comes to the front
' (frmMain, the save dialog or a message box), from a WinForms Timer that ticks on under modal dialogs.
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
                    Try
                        pending.Dequeue()(top)
                    Catch ex As Exception
                        failure = ex
                    End Try
                Else
                    idle += 1
                    If idle = 50 Then failure = New Exception(pending.Count & " steps left; in front: " & top.Text)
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
End Module
