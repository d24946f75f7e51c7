''' <summary>
''' Validates a "||"-delimited sales file line by line. The first line is a type-3 header checked by
''' Linea3. Each later non-empty line has its type code checked against the two codes before it,
''' then goes to a Linea1 or Linea2 validator that takes the running error count and hands back the
''' new total. Every Linea1 shares one Lineas1DTO, which afterwards reports repeated and missing Z
''' values. ValidarArchivo returns True only when no errors were counted and both an RNC and a
''' period were captured from type-2 lines.
''' </summary>
Public Class LeerArchivo
#Region "Variable locales"
    Private strRNC As String
    Private strPeriodo As String
    ''' <summary>
    ''' Physical line number, counting blank lines too; the value 2 marks the first line after the
    ''' header in the sequence checks.
    ''' </summary>
    Private intLinea As Long
    Private intSecLinea2 As Long
    ''' <summary>
    ''' Path of the file to validate; while it is empty, ValidarArchivo returns False at once.
    ''' </summary>
    Private strLVMLeer As String = String.Empty
    Private lngErrores As Long
    Private aPipes() As String
    ''' <summary>
    ''' Two-slot history of accepted type codes: slot 0 is the older code and slot 1 the most recent
    ''' one, shifted after each line past the second.
    ''' </summary>
    Private atLinea() As String
    Private oLinea1 As Linea1
    Private oLinea2 As Linea2
    Private oLinea3 As Linea3
    Private oLineas1DTO As Lineas1DTO
    Private strNombreSistemas As String = "Validador Archivo de Venta Solución Fiscal"
    ''' <summary>
    ''' Output folder under the application's startup directory; both the path constructor and
    ''' ValidarArchivo create it if it is missing.
    ''' </summary>
    Private strPathSendFile As String = Application.StartupPath.Trim & "\LibroVentasEnviar\"
    Private FileReader As System.IO.StreamReader
    Private lngTotalLinea As Long
    Private strLineaLeida As String

#End Region

#Region "Propiedades"

    Private strProcesoInfo As String = String.Empty
    Public ReadOnly Property ProcesoInfo() As String
        Get
            ProcesoInfo = strProcesoInfo
        End Get
    End Property

    Private blnCancelarProceso As Boolean = False
    ''' <summary>
    ''' Read at the top of each detail-line iteration; setting it ends the loop but still runs the Z
    ''' checks and the final error evaluation.
    ''' </summary>
    Public Property CancelarProceso() As Boolean
        Get
            CancelarProceso = blnCancelarProceso
        End Get
        Set(ByVal value As Boolean)
            blnCancelarProceso = value
        End Set
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Leaves the path empty until AbrirArchivo sets it.
    ''' </summary>
    Public Sub New()
        lngErrores = 0
    End Sub

    Public Sub New(ByVal strFile As String)
        lngErrores = 0
        Try
            If Not IO.Directory.Exists(strPathSendFile) Then
                IO.Directory.CreateDirectory(strPathSendFile)
            End If
            If Not IO.File.Exists(strFile) Then
                Throw New Exception("Archivo a Procesar no Existe.")
            End If
            strLVMLeer = strFile
            ' Validation runs during construction and its Boolean result is discarded, so the
            ' outcome reaches callers only through Utility messages, ProcesoInfo or an exception.
            Call ValidarArchivo()
        Catch ex As Exception
            ' Rethrows with only the message, so the original exception type and stack are lost.
            Throw New Exception(ex.Message)
        Finally
            ' Runs whether validation succeeded or threw, so the reader opened by ValidarArchivo
            ' is released.
            Call CerrarArchivos()
        End Try
    End Sub

#End Region

#Region "Metodos"

    Public Function ValidarArchivo() As Boolean
        If String.IsNullOrEmpty(strLVMLeer) Then
            Return False
        End If

        If Not IO.Directory.Exists(strPathSendFile) Then
            IO.Directory.CreateDirectory(strPathSendFile)
        End If

        If Not IO.File.Exists(strLVMLeer) Then
            Throw New Exception("Archivo a Procesar no Existe.")
        End If

        ' Called before any InformacionInsertar message of this run.
        Call Utility.IniciarMensaje()

        Try
            ReDim atLinea(1)
            atLinea(0) = String.Empty
            atLinea(1) = String.Empty
            lngErrores = 0
            intLinea = 0
            intSecLinea2 = 0
            strRNC = String.Empty
            strPeriodo = String.Empty
            ' A fresh DTO for each run, so the Z checks cover only this file.
            oLineas1DTO = New Lineas1DTO

            If strLVMLeer IsNot Nothing Then
                FileReader = New IO.StreamReader(strLVMLeer)
                ' Reads the whole file a second time only to count its lines for the progress
                ' text; blank lines are included.
                lngTotalLinea = IO.File.ReadAllLines(strLVMLeer).Length()
            End If
            'Inicio Validar Linea Tipo 3 del Encabezado
            oLinea3 = New Linea3
            strLineaLeida = FileReader.ReadLine() 'Leer Primera Linea (Línea Tipo 3)
            intLinea += 1
            oLinea3.Linea = strLineaLeida
            ReDim atLinea(1)
            oLinea3.Validar()
            ' Header errors start the count; the detail validators instead receive the count and
            ' return the updated total.
            lngErrores += oLinea3.CantidadErrores
            atLinea = oLinea3.aTInfoLinea
            ' A cancelled header stops validation before any detail line is read.
            If oLinea3.Cancelar Then
                Call CerrarArchivos()
                Return False
            End If
            'Fin Validar Linea Tipo 3 del Encabezado

            'Validar Linea tipo 1 y 2 del Detalle
            Do Until strLineaLeida Is Nothing 'Leer Hasta Final de Archivo

                If blnCancelarProceso Then
                    strProcesoInfo = "Proceso Cancelado."
                    Exit Do
                End If

                strLineaLeida = FileReader.ReadLine()
                ' Blank lines still advance the counter so that reported numbers match the file,
                ' but the block below skips them.
                If strLineaLeida IsNot Nothing AndAlso strLineaLeida = String.Empty Then
                    intLinea += 1
                End If

                If Not String.IsNullOrEmpty(strLineaLeida) Then
                    intLinea += 1
                    strProcesoInfo = "Validando Línea No." & Format(intLinea, "##,##0") & " de " & Format(lngTotalLinea, "##,##0") & " del Archivo..."
                    aPipes = Split(strLineaLeida, "||")

                    ' A sequence failure aborts the whole run with False instead of continuing to
                    ' count errors.
                    If Not ValidarIdentificadorLinea() Then
                        Call CerrarArchivos()
                        Return False
                    End If

                    'Inicio Linea Tipo 1
                    If aPipes(0).Trim = "1" Then
                        oLinea1 = New Linea1
                        With oLinea1
                            .Version = oLinea3.Version
                            .CantidadErrores = lngErrores
                            .LineaNumero = intLinea
                            .Linea = strLineaLeida
                            .Lineas1DTO = oLineas1DTO
                        End With
                        Call oLinea1.Validar()
                        ' Assigned rather than added because Linea1 started from the running
                        ' total, e.g. 2 passed in plus 1 found gives 3.
                        lngErrores = oLinea1.CantidadErrores
                        If oLinea1.Cancelar Then
                            Call CerrarArchivos()
                            Return False
                        End If
                    End If
                    'Fin Linea Tipo 1


                    'Inicio Linea Tipo 2
                    If aPipes(0).Trim = "2" Then
                        oLinea2 = New Linea2
                        With oLinea2
                            .Version = oLinea3.Version
                            .CantidadErrores = lngErrores
                            ' Links this type-2 line to the most recently validated type-1 line.
                            .LINEA1ID = oLinea1.LINEA1ID
                            .LineaNumero = intLinea
                            .Linea = strLineaLeida
                        End With
                        Call oLinea2.Validar()
                        lngErrores = oLinea2.CantidadErrores
                        ' Only the first non-empty RNC and period found are kept; later type-2
                        ' lines never replace them.
                        If String.IsNullOrEmpty(strRNC) Then
                            strRNC = oLinea2.RNCRETAIL
                        End If
                        If String.IsNullOrEmpty(strPeriodo) Then
                            strPeriodo = oLinea2.Periodo
                        End If
                        If oLinea2.Cancelar Then
                            Call CerrarArchivos()
                            Return False
                        End If
                        ' Its messages are logged but do not add to the error count.
                        Call oLinea2.AssingValues(aPipes)
                    End If
                    'Fin Linea Tipo 2

                End If
            Loop
            'Fin Validar Linea Tipo 1 y 2 del Detalle

            'Validar los Z de cada Impresora
            Dim strZ As String = oLineas1DTO.ValidarRepeticionesZ()
            ' Z findings are only logged; they do not increase lngErrores and so cannot change the
            ' result.
            If strZ <> String.Empty Then Call Utility.InformacionInsertar(strZ)
            strZ = oLineas1DTO.ValidarZFaltan()
            If strZ <> String.Empty Then Call Utility.InformacionInsertar(strZ)

            If lngErrores > 0 Then Return False

            'Validar el RNC 
            ValidarArchivo = True
            If String.IsNullOrEmpty(strRNC) Then
                ValidarArchivo = False
                MsgBox("El RNC de este Archivo no existe." & vbNewLine & "Sin el RNC no se puede generar el Archivo a Enviar")
            End If

            'Validar el Periodo
            If String.IsNullOrEmpty(strPeriodo) Then
                ValidarArchivo = False
                MsgBox("El Periodo de este Archivo no existe." & vbNewLine & "Sin el Periodo no se puede generar el Archivo a Enviar")
            End If


        Catch ex As Exception
            ' Any exception during reading or validation is logged as a message and turned into a
            ' False result.
            Call Utility.InformacionInsertar("Error: " & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Clears the field after closing, so a second call, such as an early return followed by the
    ''' constructor's Finally, does nothing.
    ''' </summary>
    Private Sub CerrarArchivos()
        If FileReader IsNot Nothing Then
            FileReader.Close()
            FileReader = Nothing
        End If
    End Sub

    Public Function ValidarIdentificadorLinea() As Boolean
        ValidarIdentificadorLinea = True
        If String.IsNullOrEmpty(aPipes(0).Trim) Then
            ValidarIdentificadorLinea = False
            lngErrores += 1
            Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", intLinea) & " - No identifica el Tipo de Línea.")
        Else
            'Verificar la secuencia valida de Identificacion de linea tipo 1, 2, y 3
            If intLinea = 2 Then
                'Aqui verificamos si la segunda linea es de tipo 1 y si la anterior linea es de tipo 3
                If Not aPipes(0).Trim = "1" Or Not atLinea(0).Trim = "3" Then
                    ValidarIdentificadorLinea = False
                    lngErrores += 1
                    Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", intLinea) & " - El Tipo de Línea debe ser 1 y/o la anterior Línea Tipo 3.")
                    ' Skips the Return; the function still yields False because its name was set
                    ' to False just above.
                    GoTo Salida
                Else
                    atLinea(1) = aPipes(0).Trim
                End If
            End If

            ' Any line past the second is checked against its two preceding codes, and the history
            ' shifts only when the check passes.
            If intLinea > 2 Then
                'Aqui verificamos el envio de la linea de tipo 2 que debe ir acompaniado de la linea tipo 2 y 1
                If aPipes(0).Trim = "2" Then
                    If Not (atLinea(0) = "3" And atLinea(1) = "1") And _
                       Not (atLinea(0) = "1" And atLinea(1) = "2") And _
                       Not (atLinea(0) = "2" And atLinea(1) = "2") And _
                       Not (atLinea(0) = "1" And atLinea(1) = "1") And _
                       Not (atLinea(0) = "2" And atLinea(1) = "1") Then
                        ValidarIdentificadorLinea = False
                        lngErrores += 1
                        Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", intLinea) & " - Secuencia de Tipo de Línea Inválido.")
                        GoTo Salida
                    End If
                End If

                'Aqui Verificamos el envio de la linea de tipo 1 que debe ir acompaniado de la linea tipo 2
                If aPipes(0).Trim = "1" Then
                    ' The allowed pairs exclude (3,1) and (1,1), so two type-1 lines directly
                    ' after the header, or three in a row, are rejected.
                    If Not (atLinea(0) = "2" And atLinea(1) = "2") And _
                       Not (atLinea(0) = "2" And atLinea(1) = "1") And _
                       Not (atLinea(0) = "1" And atLinea(1) = "2") Then
                        ValidarIdentificadorLinea = False
                        lngErrores += 1
                        Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", intLinea) & " - Secuencia de Tipo de Línea Inválido.")
                        GoTo Salida
                    End If
                End If
                atLinea(0) = atLinea(1)
                atLinea(1) = aPipes(0).Trim
            End If
        End If
        Return ValidarIdentificadorLinea

' Exit point for rejected lines; the return value stays False.
Salida:

    End Function

    ''' <summary>
    ''' Shows a file dialog and sets strLVMLeer only when OK is chosen, but returns the dialog's
    ''' FileName in every case.
    ''' </summary>
    Function AbrirArchivo() As String
        Dim oFD As New OpenFileDialog

        ' Cleared first, so a cancelled dialog leaves ValidarArchivo returning False.
        strLVMLeer = String.Empty
        Try
            oFD.AddExtension = False
            oFD.Multiselect = False

            Dim dr As DialogResult = oFD.ShowDialog()
            If dr = System.Windows.Forms.DialogResult.OK Then
                ' These are the dialog's option flags, not the result of a check on the chosen
                ' file.
                If oFD.CheckFileExists And oFD.CheckPathExists Then
                    strLVMLeer = oFD.FileName
                End If
            End If
        Catch ex As AccessViolationException
            ' Rethrows with the stack trace text as the new message.
            Throw New Exception("Error: " & ex.StackTrace)
        Catch ex As Exception
            Throw New Exception("Error: " & ex.StackTrace)
        End Try

        Return oFD.FileName
    End Function

#End Region

End Class
