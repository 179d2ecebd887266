' Stand-in for Windows Media Player's COM interop (Interop.WMPLib), which can't be had here: only the
' members that ROL Player calls. play() opens the URL for real, over HTTP, on a background thread, and
' openState follows it as it goes; the stream is then read and dropped: there is no audio output.
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Enum WMPOpenState
    wmposUndefined = 0
    wmposMediaLocating = 8
    wmposMediaConnecting = 9
    wmposMediaOpening = 11
    wmposMediaOpen = 12
End Enum

Public Class Settings
    Public Property volume As Integer = 50
End Class

Public Class Controls
    Private ReadOnly player As WindowsMediaPlayer

    Friend Sub New(player As WindowsMediaPlayer)
        Me.player = player
    End Sub

    Public Sub play()
        player.Play()
    End Sub
End Class

Public Class WindowsMediaPlayer
    Public ReadOnly Property settings As New Settings()
    Public ReadOnly Property controls As Controls
    Private direccion As String = ""
    Private estado As WMPOpenState
    Private lectura As Integer      ' the number of the current read; an older one reports nothing more
    Private cliente As TcpClient

    Public Sub New()
        controls = New Controls(Me)
    End Sub

    Public Property URL As String
        Get
            Return direccion
        End Get
        Set(value As String)
            Detener()
            direccion = value
        End Set
    End Property

    Public ReadOnly Property openState As WMPOpenState
        Get
            SyncLock Me
                Return estado
            End SyncLock
        End Get
    End Property

    Friend Sub Play()
        Detener()
        Dim numero As Integer = lectura
        Dim url As String = direccion
        Dim hilo As New Thread(Sub() Leer(url, numero))
        hilo.IsBackground = True
        hilo.Start()
    End Sub

    ' Ends the read before, if any, and closes its connection.
    Private Sub Detener()
        SyncLock Me
            lectura += 1
            If cliente IsNot Nothing Then cliente.Close()
            cliente = Nothing
            estado = WMPOpenState.wmposUndefined
        End SyncLock
    End Sub

    ' Sets the state while the read is still the current one, and says whether it is.
    Private Function Informar(numero As Integer, nuevo As WMPOpenState, Optional tcp As TcpClient = Nothing) As Boolean
        SyncLock Me
            If numero <> lectura Then
                If tcp IsNot Nothing Then tcp.Close()
                Return False
            End If
            If tcp IsNot Nothing Then cliente = tcp
            estado = nuevo
            Return True
        End SyncLock
    End Function

    Private Sub Leer(url As String, numero As Integer)
        Try
            Dim destino As New Uri(url)
            If Not Informar(numero, WMPOpenState.wmposMediaLocating) Then Return
            Dim ips As IPAddress() = Dns.GetHostAddresses(destino.DnsSafeHost)
            Dim tcp As New TcpClient()
            If Not Informar(numero, WMPOpenState.wmposMediaConnecting, tcp) Then Return
            tcp.Connect(ips, destino.Port)
            Dim flujo As Stream = tcp.GetStream()
            If destino.Scheme = Uri.UriSchemeHttps Then
                Dim ssl As New SslStream(flujo)
                ssl.AuthenticateAsClient(destino.DnsSafeHost)
                flujo = ssl
            End If
            Dim peticion As Byte() = Encoding.ASCII.GetBytes("GET " & destino.PathAndQuery & " HTTP/1.0" & vbCrLf &
                "Host: " & destino.Authority & vbCrLf & vbCrLf)
            flujo.Write(peticion, 0, peticion.Length)
            ' The status line, such as "HTTP/1.0 200 OK" or "ICY 200 OK": the server answered.
            Dim partes As String() = LeerLinea(flujo).Split(" "c)
            If partes.Length < 2 OrElse Not partes(1).StartsWith("2") Then
                Informar(numero, WMPOpenState.wmposUndefined)
                Return
            End If
            If Not Informar(numero, WMPOpenState.wmposMediaOpening) Then Return
            Do While LeerLinea(flujo) <> ""
            Loop
            Dim bufer(8191) As Byte
            Dim leidos As Integer = flujo.Read(bufer, 0, bufer.Length)
            If leidos = 0 OrElse Not Informar(numero, WMPOpenState.wmposMediaOpen) Then Return
            Do While flujo.Read(bufer, 0, bufer.Length) > 0
            Loop
        Catch ex As Exception
            Informar(numero, WMPOpenState.wmposUndefined)
        End Try
    End Sub

    ' Reads one header line, without its line end; the stream ending before it is an error.
    Private Shared Function LeerLinea(flujo As Stream) As String
        Dim linea As New StringBuilder()
        Do
            Dim b As Integer = flujo.ReadByte()
            If b < 0 Then Throw New EndOfStreamException()
            If b = 10 Then Return linea.ToString().TrimEnd(ChrW(13))
            linea.Append(ChrW(b))
        Loop
    End Function
End Class
