Imports System.Threading

''' <summary>Drives the windows as a user would, on the windows' own thread and message loop.</summary>
Friend Module Ventanas
    ' Every window lives on one thread, as in the program: Mono's WinForms context sends each await
    ' back to the first thread that made such a context.
    Private ReadOnly pruebas As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly hiloDeVentanas As Thread = IniciarHilo()

    Private Function IniciarHilo() As Thread
        Dim hilo As New Thread(Sub()
                                   SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                   For Each prueba In pruebas.GetConsumingEnumerable()
                                       prueba()
                                   Next
                               End Sub) With {.IsBackground = True}
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start()
        Return hilo
    End Function

    ''' <summary>Runs the test on the windows' thread, and rethrows what it throws.</summary>
    Sub EnVentanas(prueba As Action)
        Dim fallo As Exception = Nothing
        Using hecho As New ManualResetEventSlim()
            pruebas.Add(Sub()
                            Try
                                prueba()
                            Catch e As Exception
                                fallo = e
                            Finally
                                hecho.Set()
                            End Try
                        End Sub)
            hecho.Wait()
        End Using
        If fallo IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(fallo).Throw()
    End Sub

    ''' <summary>Pumps messages until the condition holds, for 30 seconds at most.</summary>
    Sub Esperar(condicion As Func(Of Boolean))
        Dim limite = DateTime.Now.AddSeconds(30)
        Do Until condicion()
            If DateTime.Now > limite Then Throw New TimeoutException("La condicion no se cumplio")
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Types the keys into the control once its window is active and it has the focus; False till then.</summary>
    Function Teclear(control As Control, teclas As String) As Boolean
        If Form.ActiveForm IsNot control.FindForm() Then
            control.FindForm().Activate()
            Return False
        End If
        If Not (control.Focus() AndAlso control.Focused) Then Return False
        SendKeys.Send(teclas)
        Return True
    End Function

    ''' <summary>While it lives, answers each modal window that opens with the next answer given (else Cancel), and keeps them.</summary>
    Class Dialogos
        Implements IDisposable
        Public ReadOnly Vistos As New List(Of Form)
        Private ReadOnly reloj As New System.Windows.Forms.Timer With {.Interval = 100}

        Sub New(ParamArray respuestas As DialogResult())
            AddHandler reloj.Tick, Sub()
                                       Dim abierto = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not Vistos.Contains(f))
                                       If abierto Is Nothing Then Return
                                       Vistos.Add(abierto)
                                       abierto.DialogResult = If(Vistos.Count <= respuestas.Length, respuestas(Vistos.Count - 1), DialogResult.Cancel)
                                   End Sub
            reloj.Start()
        End Sub

        Sub Dispose() Implements IDisposable.Dispose
            reloj.Dispose()
        End Sub
    End Class
End Module
