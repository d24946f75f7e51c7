''' <summary>
''' Ventana principal: abre el archivo de ventas, lo valida en segundo plano con LeerArchivo y
''' SecuenciaYDuplicados, sigue el progreso, permite cancelar y muestra el resultado.
''' </summary>
Public Class ValidatorUI

#Region "Variable locales"
    ''' <summary>
    ''' Created anew on each file chosen. The UI thread reads and writes it through the timer and
    ''' the cancel button while the worker thread validates with it.
    ''' </summary>
    Private oLeerArchivo As LeerArchivo
    Private strArchivo As String
    ''' <summary>
    ''' Written by DoWork on the worker thread and read in RunWorkerCompleted on the UI thread.
    ''' </summary>
    Private blnValido As Boolean
    Private strResultado As String
#End Region

#Region "Eventos"

    Private Sub picDropFiles_Click(sender As Object, e As EventArgs) Handles picDropFiles.Click
        oLeerArchivo = New LeerArchivo()
        strArchivo = oLeerArchivo.AbrirArchivo()
        If String.IsNullOrEmpty(strArchivo) Then Exit Sub

        ' Disabling the picture keeps a second click from calling RunWorkerAsync while the worker
        ' is still busy.
        picDropFiles.Enabled = False
        picResultado.Image = Nothing
        txtMensajes.Text = String.Empty
        strResultado = String.Empty
        picWaitBar.Visible = True
        picCancelar.Visible = True
        ' The worker reports no progress, so the timer polls ProcesoInfo instead.
        tmrProcesoInfo.Start()
        bgwValidar.RunWorkerAsync()
    End Sub

    Private Sub picCancelar_Click(sender As Object, e As EventArgs) Handles picCancelar.Click
        oLeerArchivo.CancelarProceso = True
    End Sub

    Private Sub tmrProcesoInfo_Tick(sender As Object, e As EventArgs) Handles tmrProcesoInfo.Tick
        lblProcesoInfo.Text = oLeerArchivo.ProcesoInfo
    End Sub

    Private Sub bgwValidar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwValidar.DoWork
        blnValido = oLeerArchivo.ValidarArchivo()
        strResultado = Utility.Mensajes
        ' Setting e.Cancel makes RunWorkerCompleted see Cancelled, so the messages are shown but
        ' no result image.
        If oLeerArchivo.CancelarProceso Then
            e.Cancel = True
            Exit Sub
        End If

        Dim oSecuencia As New SecuenciaYDuplicados
        ' The & operands are evaluated left to right, so InsertarLineas loads the file before
        ' DetermineDuplicated and Validate_Secuence run.
        Dim strTextos As String = oSecuencia.InsertarLineas(strArchivo, New List(Of String)) & oSecuencia.DetermineDuplicated() & oSecuencia.Validate_Secuence()
        ' Any message fails the file. For example, an invalid hour leaves ValidarArchivo True but
        ' adds a message, so the NoValido image is shown.
        blnValido = blnValido AndAlso strResultado = String.Empty AndAlso strTextos = String.Empty
        strResultado &= strTextos & "Período: " & oSecuencia.strPeriodo & vbNewLine & "Impresora: " & oSecuencia.strMostCommonPrinter & vbNewLine
    End Sub

    Private Sub bgwValidar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwValidar.RunWorkerCompleted
        tmrProcesoInfo.Stop()
        picWaitBar.Visible = False
        picCancelar.Visible = False
        picDropFiles.Enabled = True
        lblProcesoInfo.Text = oLeerArchivo.ProcesoInfo
        ' An exception thrown in DoWork arrives here and forces the NoValido image.
        If e.Error IsNot Nothing Then strResultado &= e.Error.Message
        txtMensajes.Text = strResultado
        If Not e.Cancelled Then
            picResultado.Image = If(blnValido AndAlso e.Error Is Nothing, My.Resources.Resources.Valido, My.Resources.Resources.NoValido)
        End If
    End Sub

#End Region

End Class
