''' <summary>
''' Round-trips three bytes through a service hosted on port 18733, expecting them reversed.
''' </summary>
Public Class PayloadServiceTests

    <Fact>
    Public Sub ProcessBytesMakesARoundTripThroughAServiceHost()
        Assert.Equal(New Byte() {3, 2, 1}, Program.RoundTrip(18733, New Byte() {1, 2, 3}))
    End Sub
End Class
