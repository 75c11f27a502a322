''' <summary>
''' Holds module-wide values whose setters store a new value only when it differs, then raise a
''' private change event that outside code reaches by registering callbacks; the force-notify method
''' re-raises that event on demand with a property's current value.
''' </summary>
Public Module GlobalVariables

    Private Delegate Sub PropertyChangedHandler(propertyName As String, propertyValue As Object)
    Private Event PropertyChanged As PropertyChangedHandler
    
    Private _variable1 As String = Nothing

    
    Public Property variable1 As String
        Get
            Return _variable1
        End Get

        Set(value As String)
            ' Use SetIfChanged to update and notify
            If SetIfChanged(value, _variable1) Then
                RaiseEvent PropertyChanged("variable1", value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the type's default equality comparer, so assigning an equal string, or Nothing over
    ''' Nothing, leaves the field alone and raises no event.
    ''' </summary>
    Private Function SetIfChanged(Of T)(newValue As T, ByRef field As T) As Boolean
        If EqualityComparer(Of T).Default.Equals(newValue, field) Then Return False
        field = newValue
        Return True
    End Function

    ''' <summary>
    ''' Registers a callback for when properties change
    ''' </summary>
    ''' <param name="callback">Function that is called when properties change, function(name,value)</param>
    Friend Sub SubscribeToPropertyChanged(callback As Action(Of String, Object))
        ' Each call adds a separate handler, so registering the same callback twice makes it run
        ' twice per change.
        AddHandler PropertyChanged, Sub(name, value) callback(name, value)
    End Sub


    Friend Sub ForceNotifyPropertyChanged(propertyName As String)
        ' Module members are shared, so Public Or Static finds variable1; a misspelled or
        ' non-public name returns Nothing and raises nothing.
        Dim prop = GetType(GlobalVariables).GetProperty(propertyName, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
        If prop IsNot Nothing Then
            RaiseEvent PropertyChanged(propertyName, prop.GetValue(Nothing))
        End If
    End Sub

End Module
