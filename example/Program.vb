''' <summary>
''' Registers a printer for reported changes, assigns each argument to variable1, then forces a
''' final report.
''' </summary>
Module Program

    Sub Main(args As String())
        SubscribeToPropertyChanged(Sub(name, value) Console.WriteLine($"{name} = {value}"))
        For Each arg In args
            variable1 = arg
        Next
        ForceNotifyPropertyChanged("variable1")
    End Sub

End Module
