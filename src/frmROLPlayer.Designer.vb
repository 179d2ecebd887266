<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmROLPlayer
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmROLPlayer))
        Me.btnAgregar = New System.Windows.Forms.Button()
        Me.btnEscuchar = New System.Windows.Forms.Button()
        Me.lbEmisoras = New System.Windows.Forms.ListBox()
        Me.trackVol = New System.Windows.Forms.TrackBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.trackVol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAgregar
        '
        Me.btnAgregar.Font = New System.Drawing.Font("Webdings", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnAgregar.Location = New System.Drawing.Point(524, 26)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(70, 53)
        Me.btnAgregar.TabIndex = 4
        Me.btnAgregar.Text = "»"
        Me.ToolTip2.SetToolTip(Me.btnAgregar, "Cargar emisoras")
        Me.btnAgregar.UseVisualStyleBackColor = True
        '
        'btnEscuchar
        '
        Me.btnEscuchar.Font = New System.Drawing.Font("Webdings", 20.0!)
        Me.btnEscuchar.Location = New System.Drawing.Point(524, 85)
        Me.btnEscuchar.Name = "btnEscuchar"
        Me.btnEscuchar.Size = New System.Drawing.Size(70, 52)
        Me.btnEscuchar.TabIndex = 6
        Me.btnEscuchar.Text = "¯"
        Me.ToolTip2.SetToolTip(Me.btnEscuchar, "Reproducir emisora seleccionada")
        Me.btnEscuchar.UseVisualStyleBackColor = True
        '
        'lbEmisoras
        '
        Me.lbEmisoras.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lbEmisoras.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEmisoras.ForeColor = System.Drawing.Color.White
        Me.lbEmisoras.FormattingEnabled = True
        Me.lbEmisoras.ItemHeight = 16
        Me.lbEmisoras.Location = New System.Drawing.Point(12, 177)
        Me.lbEmisoras.Name = "lbEmisoras"
        Me.lbEmisoras.Size = New System.Drawing.Size(508, 68)
        Me.lbEmisoras.TabIndex = 8
        Me.ToolTip2.SetToolTip(Me.lbEmisoras, "Seleccione emisora")
        '
        'trackVol
        '
        Me.trackVol.Location = New System.Drawing.Point(524, 146)
        Me.trackVol.Maximum = 100
        Me.trackVol.Name = "trackVol"
        Me.trackVol.Size = New System.Drawing.Size(73, 45)
        Me.trackVol.TabIndex = 9
        Me.trackVol.TickFrequency = 10
        Me.ToolTip2.SetToolTip(Me.trackVol, "Volumen")
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("LCD2", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(486, 23)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Seleccione emisora"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("LCD2", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(25, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(142, 14)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Estado de conexion"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(530, 177)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 12)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Volumen"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("LCD2", 9.749999!)
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(28, 123)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 11)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "universal resource locator"
        '
        'Timer2
        '
        Me.Timer2.Interval = 10
        '
        'frmROLPlayer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.ROLPlayer.My.Resources.Resources.ROLPlayer
        Me.ClientSize = New System.Drawing.Size(607, 266)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.trackVol)
        Me.Controls.Add(Me.lbEmisoras)
        Me.Controls.Add(Me.btnEscuchar)
        Me.Controls.Add(Me.btnAgregar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(615, 300)
        Me.MinimumSize = New System.Drawing.Size(615, 300)
        Me.Name = "frmROLPlayer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ROL Player"
        CType(Me.trackVol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnEscuchar As System.Windows.Forms.Button
    Friend WithEvents lbEmisoras As System.Windows.Forms.ListBox
    Friend WithEvents trackVol As System.Windows.Forms.TrackBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents Timer2 As System.Windows.Forms.Timer

End Class
