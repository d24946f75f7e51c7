''' <summary>
''' Parses and checks one type 3 summary line passed in through Linea. Fields keep their values
''' between calls to Validar, so a field left blank on a later line still shows the earlier value.
''' </summary>
Public Class Linea3

    'Implementa las propiedades y métodos que debe aplicar a un formato de Línea de Detalle Tipo 3.

    ''' <summary>
    ''' Identifica la Versión del Formato del Archivo leído.
    ''' </summary>
    ''' <remarks>Las versiones soportadas: 8 y 10.</remarks>
    Private strVersion As String = String.Empty

    ''' <summary>
    ''' Validar sets this only when the second piece is not blank; otherwise the previous value
    ''' stays.
    ''' </summary>
    Dim strHASH As String = String.Empty

    ''' <summary>
    ''' Validar leaves this at 0 when the third piece fails to parse, and flags any value not above
    ''' 0.
    ''' </summary>
    Dim lngNUMREG As Long = 0

    ''' <summary>
    ''' Indica el Monto total de todas las ventas que figuran en el Z (días) de venta.
    ''' </summary>
    Dim dblVENTAS As Double = 0

    ''' <summary>
    ''' Monto Total ITBIS originado por la negociación del Cliente (No Deducible).
    ''' </summary>
    Dim dblITBIS As Double = 0

    ''' <summary>
    ''' Montos que Sólo aparecen en la Versión 10 del Formato.
    ''' </summary>
    Dim dblITBIST1, dblITBIST2, dblITBIST3, dblITBIST4, dblITBIST5 As Double
    Dim dblVCONFIN As Double = 0
    Dim dblICONFIN As Double = 0
    Dim dblVCREFIS As Double = 0
    Dim dblICREFIS As Double = 0
    Dim dblVNCCONFIN As Double = 0
    Dim dblINCCONFIN As Double = 0
    Dim dblVNCCREFIS As Double = 0
    Dim dblINCCREFIS As Double = 0


    ''' <summary>
    ''' Contiene los datos Separados Únicamente Por Comas.
    ''' </summary>
    ''' <remarks>Estos datos se agregarán como los retornados por ATINFO().</remarks>
    Dim strLinea As String = String.Empty

    ''' <summary>
    ''' Utilizada para generar un Arreglo con los Datos de la Línea delimitada por pipes
    ''' similar a un Arreglo generado por ATOKEN().
    ''' </summary>
    Dim aPipes() As String


    ''' <summary>
    ''' Contiene la Cantidad de Errores Detectados en el Archivo Procesado.
    ''' </summary>
    ''' <remarks>El Manejo de esta propiedad es controlada por la Clase Principal.</remarks>
    Dim lngErrores As Long

    ''' <summary>
    ''' Identifica Internamente la Instancia de la Columna a Procesar del Array.
    ''' </summary>
    Dim intElemento As Integer

    ''' <summary>
    ''' Guarda la Información que será grabada en ATINFO() de F2641.
    ''' </summary>
    Dim atLinea() As String

    ''' <summary>
    ''' Determina si el Proceso actual fue Cancelado por el Usuario.
    ''' </summary>
    Dim blnCancelar As Boolean = False

    ''' <summary>
    ''' True after an empty line or a structure or identifier failure; Validar clears it at the
    ''' start of every call.
    ''' </summary>
    Public ReadOnly Property Cancelar As Boolean
        Get
            Return blnCancelar
        End Get
    End Property

    ''' <summary>
    ''' Refreshed only when a line passes the structure and identifier checks; otherwise it keeps
    ''' the array from an earlier call, or Nothing.
    ''' </summary>
    Public ReadOnly Property aTInfoLinea As String()
        Get
            Return atLinea
        End Get
    End Property


    Public WriteOnly Property Linea As String
        Set(value As String)
            strLinea = value
        End Set
    End Property

    Public ReadOnly Property Version As String
        Get
            Return strVersion
        End Get
    End Property

    ''' <summary>
    ''' Validar only increments this, once per failed check, and never resets it, so counts add up
    ''' across lines until the caller sets it.
    ''' </summary>
    Public Property CantidadErrores As Long
        Get
            Return lngErrores
        End Get
        Set(value As Long)
            lngErrores = value
        End Set
    End Property


    Public Property HASH As String
        Set(value As String)
            strHASH = value
        End Set

        Get
            Return strHASH
        End Get
    End Property


    Public Property NUMREG As Long
        Set(value As Long)
            lngNUMREG = value
        End Set

        Get
            Return lngNUMREG
        End Get
    End Property

    Public Property VENTAS As Double
        Set(value As Double)
            dblVENTAS = value
        End Set

        Get
            Return dblVENTAS
        End Get
    End Property

    Public Property ITBIS As Double
        Set(value As Double)
            dblITBIS = value
        End Set

        Get
            Return dblITBIS
        End Get
    End Property

    ''' <summary>
    ''' Validar does not read the version 10 amounts from here on; they change only through their
    ''' setters.
    ''' </summary>
    Public Property ITBIST1 As Double
        Set(value As Double)
            dblITBIST1 = value
        End Set

        Get
            Return dblITBIST1
        End Get
    End Property


    Public Property ITBIST2 As Double
        Set(value As Double)
            dblITBIST2 = value
        End Set

        Get
            Return dblITBIST2
        End Get
    End Property

    Public Property ITBIST3 As Double
        Set(value As Double)
            dblITBIST3 = value
        End Set

        Get
            Return dblITBIST3
        End Get
    End Property

    Public Property ITBIST4 As Double
        Set(value As Double)
            dblITBIST4 = value
        End Set

        Get
            Return dblITBIST4
        End Get
    End Property

    Public Property ITBIST5 As Double
        Set(value As Double)
            dblITBIST5 = value
        End Set

        Get
            Return dblITBIST5
        End Get
    End Property

    Public Property VCONFIN As Double
        Set(value As Double)
            dblVCONFIN = value
        End Set

        Get
            Return dblVCONFIN
        End Get
    End Property

    Public Property ICONFIN As Double
        Set(value As Double)
            dblICONFIN = value
        End Set

        Get
            Return dblICONFIN
        End Get
    End Property


    Public Property VCREFIS As Double
        Set(value As Double)
            dblVCREFIS = value
        End Set

        Get
            Return dblVCREFIS
        End Get
    End Property

    Public Property ICREFIS As Double
        Set(value As Double)
            dblICREFIS = value
        End Set

        Get
            Return dblICREFIS
        End Get
    End Property

    Public Property VNCCONFIN As Double
        Set(value As Double)
            dblVNCCONFIN = value
        End Set

        Get
            Return dblVNCCONFIN
        End Get
    End Property

    Public Property INCCONFIN As Double
        Set(value As Double)
            dblINCCONFIN = value
        End Set

        Get
            Return dblINCCONFIN
        End Get
    End Property

    Public Property VNCCREFIS As Double
        Set(value As Double)
            dblVNCCREFIS = value
        End Set

        Get
            Return dblVNCCREFIS
        End Get
    End Property

    Public Property INCCREFIS As Double
        Set(value As Double)
            dblINCCREFIS = value
        End Set

        Get
            Return dblINCCREFIS
        End Get
    End Property

    ''' <summary>
    ''' Propiedad para recibir las Lineas de Tipo 1.
    ''' </summary>
    ''' <remarks>Con una Sola Línea 3 es Procesada, cada Vez.</remarks>
    Public Property Lineas1 As List(Of Linea1)
        Set(value As List(Of Linea1))
            ' Assigning Nothing replaces the default empty list.
            lstLinea1 = value
        End Set

        Get
            Return lstLinea1
        End Get
    End Property

    'Lista de Clases que representan las Líneas de Tipo 1.
    ''' <summary>
    ''' Propiedad para Almazenar las Clases Línea 1.
    ''' </summary>
    Dim lstLinea1 As New List(Of Linea1)


    ''' <summary>
    ''' Returns False when any check fails. An empty line returns True with Cancelar set, so callers
    ''' must look at Cancelar as well as the result.
    ''' </summary>
    Public Function Validar() As Boolean

        Dim blnOK As Boolean = True

        blnCancelar = False


        Try

            ' An empty line is not counted as an error: it only sets Cancelar and returns True.
            If String.IsNullOrEmpty(strLinea) Then
                blnCancelar = True
                Return blnOK
            End If


            'Determinamos si están presentes todos los datos del Tipo 3.
            aPipes = Split(strLinea, "||")

            ''' <summary>
            ''' Determina si la Estructura de la Línea de Detalle es Válida.
            ''' </summary>
            If aPipes.Length <> 18 And aPipes.Length <> 19 And aPipes.Length <> 14 And aPipes.Length <> 13 Then
                ' Reached when splitting on "||" does not give 13, 14, 18 or 19 pieces. A line
                ' ending in "||" gives one extra empty piece. Because the smallest accepted count
                ' is 13, indexes 0 to 4 below are always in range.
                blnCancelar = True
                blnOK = False
                strVersion = String.Empty
                lngErrores += 1
                InformacionInsertar("Línea No." & String.Format("{0}", 1) & " - La Estructura del Identificador del Tipo de Línea 3 es inválido.")
                Return blnOK
            End If

            ' Runs only after the count check, so index 0 exists. Once trimmed, the type must be
            ' exactly "3".
            If aPipes(0).Trim() <> "3" Then
                blnCancelar = True
                blnOK = False
                strVersion = String.Empty
                lngErrores += 1
                InformacionInsertar("Línea No." & String.Format("{0}", 1) & " - El Identificador del Tipo de Línea 3 es inválido.")
                Return blnOK
            End If

            ' The version follows the piece count alone: 13 or 14 pieces is version 8, and 18 or
            ' 19 is version 10.
            If aPipes.Length = 13 Or aPipes.Length = 14 Then
                strVersion = "8"
            End If

            If aPipes.Length = 18 Or aPipes.Length = 19 Then
                strVersion = "10"
            End If

            ' From here on each failed field adds an error and carries on, so one line can report
            ' several faults.
            If String.IsNullOrEmpty(aPipes(1).Trim()) Then
                blnOK = False
                lngErrores += 1
                InformacionInsertar("Línea No." & String.Format("{0}", 1) & " - El campo del HASH es requerido.")
            Else
                strHASH = aPipes(1).Trim()
            End If

            ''' <summary>
            ''' Determina si está presente y si es válido el valor tipo long.
            ''' </summary>
            If String.IsNullOrEmpty(aPipes(2).Trim()) Then
                blnOK = False
                lngErrores += 1
                InformacionInsertar("Línea No." & String.Format("{0}", 1) & " - El campo Número de Registros es requerido.")
            Else
                ' TryParse reads the untrimmed piece, and its default style allows surrounding
                ' blanks. On failure lngNUMREG becomes 0.
                If Not Long.TryParse(aPipes(2), lngNUMREG) Then
                    blnOK = False
                    lngErrores += 1
                    InformacionInsertar("Línea No." & String.Format("{0}", 1) & " - El Valor [" & String.Format("{0}", aPipes(2)) & "] del Campo Número de Registros es inválido.")
                Else
                    If lngNUMREG <= 0 Then
                        blnOK = False
                        lngErrores += 1
                        InformacionInsertar("Línea No." & String.Format("{0}", 1) & " - El Valor [" & String.Format("{0}", aPipes(2)) & "] del Campo Número de Registros debe ser mayor que Cero(0).")
                    End If
                End If
            End If

            '''<summary>
            ''' Determina si está presente y es válido el Campo de Montos.
            '''</summary>
            If String.IsNullOrEmpty(aPipes(3).Trim()) Then
                blnOK = False
                lngErrores += 1
                InformacionInsertar("Línea No." & String.Format("{0}", 1) & " - El campo Monto Total Ventas es requerido.")
            Else
                ' Double.TryParse follows the current culture, so the decimal and thousands
                ' separators depend on the machine's regional settings. On failure dblVENTAS
                ' becomes 0.
                If Not Double.TryParse(aPipes(3), dblVENTAS) Then
                    blnOK = False
                    lngErrores += 1
                    InformacionInsertar("Línea No." & String.Format("{0}", 1) & " - El Valor [" & String.Format("{0}", aPipes(3)) & "] del Campo Monto Total Ventas es inválido.")
                Else
                    If dblVENTAS <= 0 Then
                        blnOK = False
                        lngErrores += 1
                        InformacionInsertar("Línea No." & String.Format("{0}", 1) & " - El Valor [" & String.Format("{0}", aPipes(3)) & "] del Campo Monto Total Ventas debe ser mayor que Cero(0).")
                    End If
                End If
            End If

            '''<summary>
            ''' Determina si está presente y es válido el Campo de Montos.
            '''</summary>
            If aPipes(4).Trim() <> "" Then
                ' ITBIS is optional: a blank piece keeps the earlier value, and zero or negative
                ' amounts are accepted.
                If Not Double.TryParse(aPipes(4), dblITBIS) Then
                    blnOK = False
                    lngErrores += 1
                    InformacionInsertar("Línea No." & String.Format("{0}", 1) & " - El Valor [" & String.Format("{0}", aPipes(4)) & "] del Campo Monto Total ITBIS es inválido.")
                End If
            End If

            ' ReDim with upper bound 1 gives two elements, at index 0 and 1.
            ReDim atLinea(1)
            atLinea(0) = aPipes(0).Trim()
            atLinea(1) = aPipes(0).Trim()

            Return blnOK

        Catch ex As Exception
            ' After an exception the function returns whatever blnOK held at that point, without
            ' incrementing CantidadErrores.
            InformacionInsertar("Error: " & ex.Message)
        End Try

        Return blnOK

    End Function



End Class
