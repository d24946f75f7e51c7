<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ValidatorUI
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
        Me.picDropFiles = New System.Windows.Forms.PictureBox()
        Me.picWaitBar = New System.Windows.Forms.PictureBox()
        Me.picCancelar = New System.Windows.Forms.PictureBox()
        Me.picResultado = New System.Windows.Forms.PictureBox()
        Me.lblProcesoInfo = New System.Windows.Forms.Label()
        Me.txtMensajes = New System.Windows.Forms.TextBox()
        Me.bgwValidar = New System.ComponentModel.BackgroundWorker()
        Me.tmrProcesoInfo = New System.Windows.Forms.Timer(Me.components)
        CType(Me.picDropFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWaitBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCancelar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picResultado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picDropFiles
        '
        Me.picDropFiles.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picDropFiles.Image = My.Resources.Resources.DropFiles
        Me.picDropFiles.Location = New System.Drawing.Point(12, 12)
        Me.picDropFiles.Name = "picDropFiles"
        Me.picDropFiles.Size = New System.Drawing.Size(200, 120)
        Me.picDropFiles.TabIndex = 0
        Me.picDropFiles.TabStop = False
        '
        'picWaitBar
        '
        Me.picWaitBar.Image = My.Resources.Resources.WaitBar
        Me.picWaitBar.Location = New System.Drawing.Point(230, 12)
        Me.picWaitBar.Name = "picWaitBar"
        Me.picWaitBar.Size = New System.Drawing.Size(200, 12)
        Me.picWaitBar.TabIndex = 1
        Me.picWaitBar.TabStop = False
        Me.picWaitBar.Visible = False
        '
        'lblProcesoInfo
        '
        Me.lblProcesoInfo.Location = New System.Drawing.Point(230, 32)
        Me.lblProcesoInfo.Name = "lblProcesoInfo"
        Me.lblProcesoInfo.Size = New System.Drawing.Size(340, 40)
        Me.lblProcesoInfo.TabIndex = 2
        '
        'picCancelar
        '
        Me.picCancelar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCancelar.Image = My.Resources.Resources.btnCancelNormal
        Me.picCancelar.Location = New System.Drawing.Point(436, 6)
        Me.picCancelar.Name = "picCancelar"
        Me.picCancelar.Size = New System.Drawing.Size(24, 24)
        Me.picCancelar.TabIndex = 3
        Me.picCancelar.TabStop = False
        Me.picCancelar.Visible = False
        '
        'picResultado
        '
        Me.picResultado.Location = New System.Drawing.Point(230, 80)
        Me.picResultado.Name = "picResultado"
        Me.picResultado.Size = New System.Drawing.Size(48, 48)
        Me.picResultado.TabIndex = 4
        Me.picResultado.TabStop = False
        '
        'txtMensajes
        '
        Me.txtMensajes.Location = New System.Drawing.Point(12, 144)
        Me.txtMensajes.Multiline = True
        Me.txtMensajes.Name = "txtMensajes"
        Me.txtMensajes.ReadOnly = True
        Me.txtMensajes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMensajes.Size = New System.Drawing.Size(560, 300)
        Me.txtMensajes.TabIndex = 5
        Me.txtMensajes.WordWrap = False
        '
        'tmrProcesoInfo
        '
        Me.tmrProcesoInfo.Interval = 250
        '
        'ValidatorUI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 456)
        Me.Controls.Add(Me.txtMensajes)
        Me.Controls.Add(Me.lblProcesoInfo)
        Me.Controls.Add(Me.picResultado)
        Me.Controls.Add(Me.picCancelar)
        Me.Controls.Add(Me.picWaitBar)
        Me.Controls.Add(Me.picDropFiles)
        Me.Name = "ValidatorUI"
        Me.Text = "Validador Archivo de Venta Solución Fiscal"
        CType(Me.picDropFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWaitBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCancelar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picResultado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents picDropFiles As System.Windows.Forms.PictureBox
    Friend WithEvents picWaitBar As System.Windows.Forms.PictureBox
    Friend WithEvents picCancelar As System.Windows.Forms.PictureBox
    Friend WithEvents picResultado As System.Windows.Forms.PictureBox
    Friend WithEvents lblProcesoInfo As System.Windows.Forms.Label
    Friend WithEvents txtMensajes As System.Windows.Forms.TextBox
    Friend WithEvents bgwValidar As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmrProcesoInfo As System.Windows.Forms.Timer
End Class
