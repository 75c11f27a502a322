''' <summary>
''' Checks that variable1 notifies every subscriber only on real value changes, and that forced
''' notifications fire only for the exactly matching name.
''' </summary>
Public Class GlobalVariablesTests

    <Fact>
    Public Sub SettingVariable1NotifiesEverySubscriberOncePerChange()
        variable1 = Nothing
        Dim seen As New List(Of String)
        Dim otherCalls = 0
        SubscribeToPropertyChanged(Sub(name, value) seen.Add($"{name}={value}"))
        SubscribeToPropertyChanged(Sub(name, value) otherCalls += 1)
        ' Repeating each value checks that an unchanged assignment stays silent: four assignments
        ' yield exactly two notifications.
        variable1 = ""
        variable1 = ""
        variable1 = "a"
        variable1 = "a"
        Assert.Equal("a", variable1)
        Assert.Equal({"variable1=", "variable1=a"}, seen)
        Assert.Equal(2, otherCalls)
    End Sub

    <Fact>
    Public Sub ForceNotifyAnnouncesOnlyAnExactlyNamedProperty()
        variable1 = "b"
        Dim seen As New List(Of String)
        SubscribeToPropertyChanged(Sub(name, value) seen.Add($"{name}={value}"))
        ' Differs from variable1 only in case, so it must not notify.
        ForceNotifyPropertyChanged("Variable1")
        ForceNotifyPropertyChanged("unknown")
        ForceNotifyPropertyChanged("variable1")
        Assert.Equal({"variable1=b"}, seen)
    End Sub

End Class
