Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports Microsoft.VisualBasic.ApplicationServices
Imports WMPLib

' WinForms under Mono crashes when forms are made on several threads at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test drives the real window, shown, with its station list in a temporary file.
Public Class FrmROLPlayerTests
    Implements IDisposable

    ''' <summary>
    ''' GetTempFileName creates the file, so each test owns one empty list file until Dispose
    ''' deletes it.
    ''' </summary>
    Private ReadOnly archivo As String = Path.GetTempFileName()
    Private form As frmROLPlayer

    ''' <summary>
    ''' Joins the lines with CRLF and no final line end, which is the exact text that later file
    ''' checks compare against; an existing form is reused, so a form set earlier in a test gets the
    ''' new list path.
    ''' </summary>
    Private Sub Abrir(ParamArray lineas As String())
        File.WriteAllText(archivo, String.Join(vbCrLf, lineas))
        If form Is Nothing Then form = New frmROLPlayer()
        form.pathArchivo = archivo
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Dispose()
        File.Delete(archivo)
    End Sub

    ' Runs the form's messages, Timer2's ticks among them, until the condition holds or time is up.
    Private Shared Function Esperar(condicion As Func(Of Boolean), Optional segundos As Double = 10) As Boolean
        ' The deadline is wall-clock time; running out returns False instead of throwing, so a
        ' test can assert that a state never came.
        Dim fin As DateTime = DateTime.Now.AddSeconds(segundos)
        Do Until condicion()
            If DateTime.Now > fin Then Return False
            ' Timer ticks and label updates run only when this thread pumps messages, so sleeping
            ' alone would never see the labels change.
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
        Return True
    End Function

    ' Answers the InputBox that the next click opens, as a user would: types the text and presses OK.
    Private Shared Sub Responder(texto As String)
        ' The timer is started before the click because the InputBox is modal: PerformClick does
        ' not return until the dialog closes, and the timer ticks inside the dialog's own message
        ' loop.
        Dim reloj As New System.Windows.Forms.Timer() With {.Interval = 50}
        AddHandler reloj.Tick,
            Sub()
                For Each ventana As Form In Application.OpenForms
                    ' Any open form other than the main window is taken as the dialog; disposing
                    ' the timer first makes it answer just once.
                    If TypeOf ventana IsNot frmROLPlayer Then
                        reloj.Dispose()
                        ventana.Controls.OfType(Of TextBox)().First().Text = texto
                        CType(ventana.AcceptButton, Button).PerformClick()
                        Return
                    End If
                Next
            End Sub
        reloj.Start()
    End Sub

    <Fact>
    Public Sub StartOpensTheMainFormWithItsStationsAndTheSliderAtThePlayersVolume()
        ' What the program's Sub Main does before it shows the main form.
        Dim miembros As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' OnCreateMainForm and MainForm are not public, so reflection runs the same creation step
        ' that startup runs and reads back the form it made.
        Dim aplicacion As Object = Global.ROLPlayer.My.MyProject.Application
        GetType(WindowsFormsApplicationBase).GetMethod("OnCreateMainForm", miembros).Invoke(aplicacion, Nothing)
        form = Assert.IsType(Of frmROLPlayer)(GetType(WindowsFormsApplicationBase).GetProperty("MainForm", miembros).GetValue(aplicacion))
        Abrir("Uno!http://uno.example/", "Dos!http://dos.example/")

        Assert.Equal("ROL Player", form.Text)
        Assert.Equal({"Uno", "Dos"}, form.lbEmisoras.Items.Cast(Of String)())
        Assert.Equal(form.wmpRadio.settings.volume, form.trackVol.Value)
    End Sub

    <Fact>
    Public Sub ListenPlaysTheFirstLineOfTheSelectedName()
        ' The blank line's name is the empty selection's, but it has no address: nothing plays.
        Abrir("Uno!http://127.0.0.1:1/a", "", "Dos!http://127.0.0.1:1/b", "Uno!http://127.0.0.1:1/c")
        form.btnEscuchar.PerformClick()
        Assert.Equal("Seleccione emisora", form.Label1.Text)
        Assert.False(form.Timer2.Enabled)
        Assert.Equal("", form.wmpRadio.URL)

        ' Row 3 is the second "Uno", yet the expected address is /a from row 0, the first line
        ' with that name.
        form.lbEmisoras.SelectedIndex = 3
        form.trackVol.Value = 30
        form.btnEscuchar.PerformClick()

        Assert.Equal("Uno", form.Label1.Text)
        Assert.Equal("http://127.0.0.1:1/a", form.Label4.Text)
        Assert.Equal("http://127.0.0.1:1/a", form.wmpRadio.URL)
        Assert.True(form.Timer2.Enabled)
        Assert.Equal(30, form.wmpRadio.settings.volume)
    End Sub

    <Fact>
    Public Sub ConnectionStateFollowsAStationServedHere()
        Dim servidor As New TcpListener(IPAddress.Loopback, 0)
        servidor.Start()
        ' The station sends each part only after a Release, so each state lasts until the test has
        ' seen it: status line pending means connecting, headers read with no body means opening,
        ' the "audio" bytes mean playing.
        Dim siguiente As New SemaphoreSlim(0)
        Dim emisora As New Thread(
            Sub()
                Using cliente As TcpClient = servidor.AcceptTcpClient(), flujo As NetworkStream = cliente.GetStream()
                    ' Reads and discards the player's GET request before answering.
                    flujo.Read(New Byte(1023) {}, 0, 1024)
                    For Each parte As String In {"HTTP/1.0 200 OK" & vbCrLf & vbCrLf, "audio"}
                        siguiente.Wait()
                        flujo.Write(Encoding.ASCII.GetBytes(parte), 0, parte.Length)
                    Next
                End Using
                servidor.Stop()
            End Sub)
        emisora.IsBackground = True
        emisora.Start()
        Abrir("Local!http://127.0.0.1:" & CType(servidor.LocalEndpoint, IPEndPoint).Port & "/radio")
        form.lbEmisoras.SelectedIndex = 0
        form.btnEscuchar.PerformClick()

        Assert.True(Esperar(Function() form.Label2.Text = "Conectando con emisora..."))
        siguiente.Release()
        Assert.True(Esperar(Function() form.Label2.Text = "Abriendo URL..."))
        siguiente.Release()
        Assert.True(Esperar(Function() form.Label2.Text = "Reproduciendo emisora"))
    End Sub

    <Fact>
    Public Sub ConnectionStateNeverShowsPlayingWhereNothingListens()
        ' Binding to port 0 gets a free port from the system; stopping the listener at once leaves
        ' that port with nobody accepting.
        Dim libre As New TcpListener(IPAddress.Loopback, 0)
        libre.Start()
        Dim puerto As Integer = CType(libre.LocalEndpoint, IPEndPoint).Port
        libre.Stop()
        Abrir("Nadie!http://127.0.0.1:" & puerto & "/")
        form.lbEmisoras.SelectedIndex = 0
        form.btnEscuchar.PerformClick()

        ' Two seconds is enough for the refused connection to end the read, leaving the state
        ' undefined.
        Assert.False(Esperar(Function() form.Label2.Text = "Reproduciendo emisora", 2))
        Assert.Equal(WMPOpenState.wmposUndefined, form.wmpRadio.openState)
    End Sub

    <Fact>
    Public Sub VolumeFollowsTheSlider()
        Abrir("Uno!http://uno.example/")
        ' Setting Value in code does not raise Scroll, the event whose handler this test checks,
        ' hence the reflective OnScroll call.
        form.trackVol.Value = 73
        ' The slider's Scroll event, as moving it raises it.
        GetType(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(form.trackVol, {EventArgs.Empty})

        Assert.Equal(73, form.wmpRadio.settings.volume)
        Assert.Equal("Volumen 73%", form.Label3.Text)
    End Sub

    <Fact>
    Public Sub AddAppendsTheTypedStationAndReloadsTheList()
        Abrir("Uno!http://uno.example/")
        ' Armed before the click, per the modal dialog rule above.
        Responder("Dos!http://dos.example/")
        form.btnAgregar.PerformClick()

        ' The typed entry is appended after a CRLF, and the list is rebuilt from the file.
        Assert.Equal("Uno!http://uno.example/" & vbCrLf & "Dos!http://dos.example/", File.ReadAllText(archivo))
        Assert.Equal({"Uno", "Dos"}, form.lbEmisoras.Items.Cast(Of String)())

        ' Whitespace-only input must leave both the file and the list unchanged.
        Responder("   ")
        form.btnAgregar.PerformClick()

        Assert.Equal("Uno!http://uno.example/" & vbCrLf & "Dos!http://dos.example/", File.ReadAllText(archivo))
        Assert.Equal({"Uno", "Dos"}, form.lbEmisoras.Items.Cast(Of String)())
    End Sub
End Class
