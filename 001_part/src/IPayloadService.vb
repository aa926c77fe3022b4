' Defines a WCF service contract with one byte-array-in, byte-array-out operation.
Imports System.ServiceModel

<ServiceContract()>
Public Interface IPayloadService
  <OperationContract()>
  Function ProcessBytes(ByVal data() As Byte) As Byte()
End Interface
