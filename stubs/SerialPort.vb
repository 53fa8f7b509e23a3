' Stand-in for System.IO.Ports.SerialPort, compiled into the program only where $(OS) is not
' Windows_NT (a type in source shadows the one in System.dll). Mono's own class throws
' NotImplementedException from the ReceivedBytesThreshold setter and never raises DataReceived.
' This one opens the device file named by PortName for reading, reads it on a background thread
' and raises DataReceived on that thread whenever at least ReceivedBytesThreshold bytes wait.
' It holds only the members that the program calls.
Namespace Global.System.IO.Ports

    Public Class SerialPort
        Inherits ComponentModel.Component

        Public Event DataReceived As SerialDataReceivedEventHandler

        Public Property PortName As String = ""
        Public Property BaudRate As Integer = 9600
        Public Property ReadBufferSize As Integer = 4096
        Public Property ReadTimeout As Integer = -1
        Public Property ReceivedBytesThreshold As Integer = 1
        Public Property WriteBufferSize As Integer = 2048
        Public Property WriteTimeout As Integer = -1

        Private Geraet As FileStream
        Private ReadOnly Empfangen As New Collections.Generic.Queue(Of Byte)

        Public Sub New(ByVal container As ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return Geraet IsNot Nothing
            End Get
        End Property

        ''' <summary>
        ''' Throws, as the real one does, when the device is missing.
        ''' </summary>
        Public Sub Open()
            Geraet = New FileStream(PortName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
            Dim Leser As New Threading.Thread(AddressOf Lesen)
            Leser.IsBackground = True
            Leser.Start(Geraet)
        End Sub

        ''' <summary>
        ''' The reading thread ends with the next read that returns, since its stream is no longer
        ''' the open one.
        ''' </summary>
        Public Sub Close()
            If Geraet IsNot Nothing Then Geraet.Dispose()
            Geraet = Nothing
            SyncLock Empfangen
                Empfangen.Clear()
            End SyncLock
        End Sub

        Public ReadOnly Property BytesToRead As Integer
            Get
                SyncLock Empfangen
                    Return Empfangen.Count
                End SyncLock
            End Get
        End Property

        Public Function ReadByte() As Integer
            SyncLock Empfangen
                Return Empfangen.Dequeue()
            End SyncLock
        End Function

        Private Sub Lesen(ByVal Strom As Object)
            Dim Block(ReadBufferSize - 1) As Byte
            Dim Anzahl As Integer
            Try
                Do
                    Anzahl = Strom.Read(Block, 0, Block.Length)
                    If Anzahl <= 0 OrElse Strom IsNot Geraet Then Exit Do
                    SyncLock Empfangen
                        For i As Integer = 0 To Anzahl - 1
                            Empfangen.Enqueue(Block(i))
                        Next
                        Anzahl = Empfangen.Count
                    End SyncLock
                    If Anzahl >= ReceivedBytesThreshold Then RaiseEvent DataReceived(Me, Nothing)
                Loop
            Catch ex As Exception
                ' The device went away or the port was closed; the thread ends.
            End Try
        End Sub

        Public Shared Function GetPortNames() As String()
            Dim Namen As New Collections.Generic.List(Of String)
            For Each Muster As String In New String() {"ttyS*", "ttyUSB*", "ttyACM*"}
                Namen.AddRange(Directory.GetFiles("/dev", Muster))
            Next
            Return Namen.ToArray()
        End Function
    End Class

End Namespace
