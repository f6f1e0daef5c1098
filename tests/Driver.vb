' The tests share one display and one stand-in: they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the program's dialogs from the test's own thread, as a user would.</summary>
Public Module Driver

    ''' <summary>
    ''' Clicks button and, while the dialogs it opens are up, calls answer every 50 ms until it
    ''' returns True; after two minutes every dialog is closed instead. There are two timers: Mono
    ''' does not tick a timer again while its handler waits in a dialog that the handler opened.
    ''' </summary>
    Public Sub ClickAndAnswer(ByVal button As Button, ByVal answer As Func(Of Boolean))
        Dim timers As Timer() = {New Timer With {.Interval = 50}, New Timer With {.Interval = 50}}
        Dim deadline As Date = Date.Now.AddMinutes(2)
        Dim done As Boolean = False
        For Each timer In timers
            AddHandler timer.Tick, Sub()
                                       If done Then Return
                                       If answer() Then
                                           done = True
                                       ElseIf Date.Now > deadline Then
                                           done = True
                                           For Each leftOpen In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot Form1).Reverse().ToList()
                                               leftOpen.Close()
                                           Next
                                       End If
                                   End Sub
            timer.Start()
        Next
        button.PerformClick()
        For Each timer In timers
            timer.Dispose()
        Next
    End Sub

    Public Function MessageBoxShown() As Form
        Return Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
    End Function

End Module
