''' <summary>
''' Hosts IPayloadService on 127.0.0.1 and calls it through a WCF client:
''' PayloadExample PORT TEXT... prints TEXT with its bytes reversed.
''' </summary>
Public Module Program

    Sub Main(ByVal args() As String)
        Dim reply() As Byte = RoundTrip(CInt(args(0)), Text.Encoding.UTF8.GetBytes(String.Join(" ", args, 1, args.Length - 1)))
        Console.WriteLine(Text.Encoding.UTF8.GetString(reply))
    End Sub

    ''' <summary>Serves ReversingPayloadService on the port and sends it the bytes.</summary>
    Public Function RoundTrip(ByVal port As Integer, ByVal data() As Byte) As Byte()
        Dim address As New Uri("http://127.0.0.1:" & port & "/payload")
        Using host As New ServiceHost(GetType(ReversingPayloadService), address)
            host.AddServiceEndpoint(GetType(IPayloadService), New BasicHttpBinding(), "")
            host.Open()
            Dim factory As New ChannelFactory(Of IPayloadService)(New BasicHttpBinding(), New EndpointAddress(address))
            Try
                Return factory.CreateChannel().ProcessBytes(data)
            Finally
                factory.Close()
            End Try
        End Using
    End Function
End Module

Public Class ReversingPayloadService
    Implements IPayloadService

    Public Function ProcessBytes(ByVal data() As Byte) As Byte() Implements IPayloadService.ProcessBytes
        Array.Reverse(data)
        Return data
    End Function
End Class
