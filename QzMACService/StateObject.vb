''' <summary> 
''' State object for reading client data asynchronously 
''' </summary> 
Public Class StateObject
  ' Client  socket. 
  Public workSocket As System.Net.Sockets.Socket = Nothing
  ' Size of receive buffer. 
  Public Const BufferSize As Integer = 10
  ' Receive buffer. 
  Public buffer(BufferSize) As Byte
  ' Received data string. 
  Public sb As New System.Text.StringBuilder
End Class
