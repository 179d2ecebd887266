Imports System.IO
Public Class frmROLPlayer
    Public bSelected As Boolean = False
    Public wmpRadio As New WMPLib.WindowsMediaPlayer()
    ''' <summary>
    ''' This relative path resolves against the working directory.
    ''' </summary>
    Public pathArchivo As String = "radiosonline.txt"
    Sub cargoRadios()
        'Carga el archivo txt  y agrega las radios al listbox
        Dim srArchivo As New StreamReader(pathArchivo)

        Dim stLinea As String
        stLinea = srArchivo.ReadLine
        'elimino el contenido del listbox
        lbEmisoras.Items.Clear
        While Not stLinea Is Nothing
            Dim Radio() As String = Split(stLinea, "!", 0, CompareMethod.Text)
            lbEmisoras.Items.Add(Radio(0))
            stLinea = srArchivo.ReadLine
        End While
        srArchivo.Close
    End Sub
    Sub SeleccionoRadio()
        'Si el elemento del listbox esta seleccionado, almaceno el link de la emisora

        Dim srArchivo As New StreamReader(pathArchivo)

        Dim stLinea As String
        stLinea = srArchivo.ReadLine

        While Not stLinea Is Nothing
            Dim Radio() As String = Split(stLinea, "!", 0, CompareMethod.Text)
            ' The first line whose name matches and that holds an address wins, so duplicate names
            ' always play the first address.
            If Radio(0) = lbEmisoras.Text AndAlso UBound(Radio) > 0 Then
                'Cargo el link de la emisora elegida
                Label1.Text = Radio(0)
                Label4.Text = Radio(1)
                srArchivo.Close
                bSelected = True
                'La encontre y salgo...
                Exit Sub
            End If
            stLinea = srArchivo.ReadLine
        End While
        srArchivo.Close
        bSelected = False

    End Sub

    Private Sub frmROLPlayer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cargoRadios()
        ' The slider starts at the player's current volume (0–100, same as trackVol.Maximum).
        trackVol.Value = wmpRadio.settings.volume
    End Sub

    Private Sub btnEscuchar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnEscuchar.Click

        SeleccionoRadio()
        'salgo si no hay nada seleccionado en la listbox
        If bSelected = False Then
            Exit Sub
        End If

        ' The address comes from Label4, so SeleccionoRadio must run first to fill it.
        wmpRadio.URL = Label4.Text

        ' The timer starts before play so it catches the early open states.
        Timer2.Enabled = True
        wmpRadio.controls.play()
        'agrego un timer para captar el estado que va a tener el archivo en transmision...
        trackVol_Scroll(sender, e)

    End Sub

    Private Sub trackVol_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackVol.Scroll
        wmpRadio.settings.volume = trackVol.Value
        Label3.Text = "Volumen " + trackVol.Value.ToString + "%"
    End Sub

    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnAgregar.Click

        Dim mensaje As String
        Dim sEntrada As String
        mensaje = "Ingrese la nueva emisora con el siguiente formato: Nueva emisora!http://streaming.nuevaemisora.com/" ' Set prompt.

        sEntrada = InputBox(mensaje,"Nueva Emisora de radio")   ' Get user input.
        'Evalua si esta vacio o pulso cancelar
        If Trim(sEntrada) = "" then
            Exit Sub
        End If
        Dim srArchivo As New StreamReader(pathArchivo)

        Dim stTextoArchivo As String
        stTextoArchivo = srArchivo.ReadToEnd

        srArchivo.Close
        ' This runs only after the reader is closed. Opening the writer truncates the file, so the
        ' whole text must already be held in stTextoArchivo.
        Dim swArchivo As New StreamWriter(pathArchivo)

        ' The new "name!address" entry goes on its own line after the existing text.
        stTextoArchivo = stTextoArchivo & vbNewLine & sEntrada
        ' guarda la string nueva en el archivo de texto.
        swArchivo.Write(stTextoArchivo)
        swArchivo.Close

        cargoRadios()

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim sESTATUS As String
        sESTATUS = wmpRadio.openState.ToString

        ' Any other open state leaves Label2 showing the last message.
        Select Case sESTATUS
            Case WMPLib.WMPOpenState.wmposMediaLocating.ToString
                Label2.Text = "Localizando URL..."
            Case WMPLib.WMPOpenState.wmposMediaOpening.ToString
                Label2.Text = "Abriendo URL..."
            Case WMPLib.WMPOpenState.wmposMediaConnecting.ToString
                Label2.Text = "Conectando con emisora..."
            Case WMPLib.WMPOpenState.wmposMediaOpen.ToString
                Label2.Text = "Reproduciendo emisora"
        End Select

    End Sub
End Class
