''' <summary>
''' Parses and validates one type 1 line of a file, which is split on "||", and keeps the parsed
''' values in fields exposed as properties. A caller sets Linea, Version, LineaNumero and
''' Lineas1DTO, then calls Validar. Validar checks the field count and the identifier "1", then
''' reads the hash, printer ID, record count, sales and ITBIS totals. It then reads NIF inicial, NIF
''' final and the Z report number at positions that depend on the version. Each problem is reported
''' through Utility.InformacionInsertar and adds one to an error counter that persists across calls,
''' and a line with no errors is passed to Lineas1DTO.AgregarLinea.
''' </summary>
Public Class Linea1
    ''' <summary>
    ''' Version code supplied by the caller. Validar uses only "10" and "8" to place the NIF and Z
    ''' fields, and clears this value when the identifier check fails.
    ''' </summary>
    Private strVersion As String = String.Empty
    Private lngLINEA1ID As Long = 0
    Private intIMPRESORA As Integer
    Private strHASH As String = String.Empty
    Private intIDIMPRESORA As Integer = 0
    Private lngNUMREG As Long = 0
    Private dblVENTAS As Double = 0
    Private dblITBIS As Double = 0
    Private dblITBIST1 As Double = 0
    Private dblITBIST2 As Double = 0
    Private dblITBIST3 As Double = 0
    Private dblITBIST4 As Double = 0
    Private dblITBIST5 As Double = 0
    Private dblVCONFIN As Double = 0
    Private dblICONFIN As Double = 0
    Private dblAVCONFIN As Double = 0
    Private dblVCREFIS As Double = 0
    Private dblICREFIS As Double = 0
    Private dblAVCREFIS As Double = 0
    Private dblVNCCONFIN As Double = 0
    Private dblINCCONFIN As Double = 0
    Private dblAVNCCONFIN As Double = 0
    Private dblVNCCREFIS As Double = 0
    Private dblINCCREFIS As Double = 0
    Private dblAVNCCREFIS As Double = 0
    Private dblDOCTONOVTA As Double = 0
    Private strNIFINICIAL As String = String.Empty
    Private intNIFINICIALSECUENCIA As Integer = 0
    Private strNIFFINAL As String = String.Empty
    Private intNIFFINALSECUENCIA As Integer = 0
    Private lngNUMZ As Long = 0
    Private strPROVPROG As String = String.Empty
    Private intCNTR10PLEG As Integer = 0
    Private intCNTRS10PLEG As Integer = 0
    Private intCNTRRETAIL As Integer = 0
    ''' <summary>
    ''' Printer ID and sequence decoded from a 16-character NIF by the NIFINICIAL and NIFFINAL
    ''' setters. They keep their previous values when a NIF of any other length is assigned.
    ''' </summary>
    Private intNIFINICIALIDIMPRESORA As Integer = 0
    Private intNIFFINALIDIMPRESORA As Integer = 0
    Private strVersionLV As String = String.Empty

    Private strLinea As String = String.Empty
    Private strPropinalegal As String = String.Empty
    ''' <summary>
    ''' Fields of the current line after splitting. It is rebuilt by each Validar call that gets
    ''' past the empty-line and empty-version checks.
    ''' </summary>
    Private aPipes() As String
    ''' <summary>
    ''' Validar only adds to this count and never resets it. It therefore totals the errors of every
    ''' line validated by this instance, unless the caller resets it through CantidadErrores.
    ''' </summary>
    Private lngErrores As Long 'Cantidad de Errores
    Private lngLineFile As Long 'Numero de Linea del Archivo
    ''' <summary>
    ''' Index of the field being read in the version-dependent part of the line. Validar sets it
    ''' only for versions "10" and "8", and for any other version it keeps its earlier value.
    ''' </summary>
    Private intElemento As Integer
    ''' <summary>
    ''' True when Validar stopped without reading fields: on an empty line or version (result True)
    ''' or on a bad structure or identifier (result False).
    ''' </summary>
    Private blnCancelar As Boolean
    ''' <summary>
    ''' Receives each line that passes validation. It must be assigned before Validar reaches a
    ''' valid line, because AgregarLinea is called on it.
    ''' </summary>
    Private oLineas1DTO As Lineas1DTO

    Public Sub New()

    End Sub

    Public Property Lineas1DTO As Lineas1DTO
        Get
            Return oLineas1DTO
        End Get
        Set(value As Lineas1DTO)
            oLineas1DTO = value
        End Set
    End Property

    ''' <summary>
    ''' Lets the caller tell a skipped or structurally rejected line from one whose fields were
    ''' checked. It is meaningful only after Validar.
    ''' </summary>
    Public ReadOnly Property Cancelar As Boolean
        Get
            Return blnCancelar
        End Get
    End Property
    Public WriteOnly Property Linea As String
        Set(value As String)
            strLinea = value
        End Set
    End Property

    Public WriteOnly Property Version As String
        Set(value As String)
            strVersion = value
        End Set
    End Property

    Public WriteOnly Property LineaNumero As Long
        Set(value As Long)
            lngLineFile = value
        End Set
    End Property

    ''' <summary>
    ''' Running error total that Validar increments. The setter lets the caller start from zero or
    ''' carry a count in.
    ''' </summary>
    Property CantidadErrores() As Long
        Get
            Return lngErrores
        End Get
        Set(value As Long)
            lngErrores = value
        End Set
    End Property

    Public Property LINEA1ID() As Long
        Get
            Return lngLINEA1ID
        End Get
        Set(value As Long)
            lngLINEA1ID = value
        End Set
    End Property

    Public Property HASH() As String
        Get
            Return strHASH
        End Get
        Set(value As String)
            strHASH = value
        End Set
    End Property

    Public Property IDIMPRESORA() As Integer
        Get
            Return intIDIMPRESORA
        End Get
        Set(value As Integer)
            intIDIMPRESORA = value
        End Set
    End Property

    Public Property NUMREG() As Long
        Get
            Return lngNUMREG
        End Get
        Set(value As Long)
            lngNUMREG = value
        End Set
    End Property

    Public Property VENTAS() As Double
        Get
            Return dblVENTAS
        End Get
        Set(value As Double)
            dblVENTAS = value
        End Set
    End Property

    Public Property ITBIS() As Double
        Get
            Return dblITBIS
        End Get
        Set(value As Double)
            dblITBIS = value
        End Set
    End Property

    Public Property ITBIST1() As Double
        Get
            Return dblITBIST1
        End Get
        Set(value As Double)
            dblITBIST1 = value
        End Set
    End Property

    Public Property ITBIST2() As Double
        Get
            Return dblITBIST2
        End Get
        Set(value As Double)
            dblITBIST2 = value
        End Set
    End Property

    Public Property ITBIST3() As Double
        Get
            Return dblITBIST3
        End Get
        Set(value As Double)
            dblITBIST3 = value
        End Set
    End Property

    Public Property ITBIST4() As Double
        Get
            Return dblITBIST4
        End Get
        Set(value As Double)
            dblITBIST4 = value
        End Set
    End Property

    Public Property ITBIST5() As Double
        Get
            Return dblITBIST5
        End Get
        Set(value As Double)
            dblITBIST5 = value
        End Set
    End Property

    Public Property VCONFIN() As Double
        Get
            Return dblVCONFIN
        End Get
        Set(value As Double)
            dblVCONFIN = value
        End Set
    End Property

    Public Property ICONFIN() As Double
        Get
            Return dblICONFIN
        End Get
        Set(value As Double)
            dblICONFIN = value
        End Set
    End Property

    Public Property AVCONFIN() As Double
        Get
            Return dblAVCONFIN
        End Get
        Set(value As Double)
            dblAVCONFIN = value
        End Set
    End Property

    Public Property VCREFIS() As Double
        Get
            Return dblVCREFIS
        End Get
        Set(value As Double)
            dblVCREFIS = value
        End Set
    End Property

    Public Property ICREFIS() As Double
        Get
            Return dblICREFIS
        End Get
        Set(value As Double)
            dblICREFIS = value
        End Set
    End Property

    Public Property AVCREFIS() As Double
        Get
            Return dblAVCREFIS
        End Get
        Set(value As Double)
            dblAVCREFIS = value
        End Set
    End Property

    Public Property VNCCONFIN() As Double
        Get
            Return dblVNCCONFIN
        End Get
        Set(value As Double)
            dblVNCCONFIN = value
        End Set
    End Property

    Public Property INCCONFIN() As Double
        Get
            Return dblINCCONFIN
        End Get
        Set(value As Double)
            dblINCCONFIN = value
        End Set
    End Property

    Public Property AVNCCONFIN() As Double
        Get
            Return dblAVNCCONFIN
        End Get
        Set(value As Double)
            dblAVNCCONFIN = value
        End Set
    End Property

    Public Property VNCCREFIS() As Double
        Get
            Return dblVNCCREFIS
        End Get
        Set(value As Double)
            dblVNCCREFIS = value
        End Set
    End Property

    Public Property INCCREFIS() As Double
        Get
            Return dblINCCREFIS
        End Get
        Set(value As Double)
            dblINCCREFIS = value
        End Set
    End Property

    Public Property AVNCCREFIS() As Double
        Get
            Return dblAVNCCREFIS
        End Get
        Set(value As Double)
            dblAVNCCREFIS = value
        End Set
    End Property

    Public Property DOCTONOVTA() As Double
        Get
            Return dblDOCTONOVTA
        End Get
        Set(value As Double)
            dblDOCTONOVTA = value
        End Set
    End Property

    Public Property NIFINICIAL() As String
        Get
            Return strNIFINICIAL
        End Get
        Set(value As String)
            strNIFINICIAL = value
            ' Only a 16-character NIF is decoded: the first 6 characters become the printer ID and
            ' the next 10 the sequence, so "0000120000000345" gives 12 and 345. Val reads leading
            ' digits, so text that is not numeric yields 0 or a partial number.
            If strNIFINICIAL.Length = 16 Then
                intNIFINICIALIDIMPRESORA = Val(value.Substring(0, 6))
                intNIFINICIALSECUENCIA = Val(value.Substring(6, 10))
            End If
        End Set
    End Property

    Public ReadOnly Property NIFINICIALIDIMPRESORA() As Integer
        Get
            Return intNIFINICIALIDIMPRESORA
        End Get
    End Property

    Public ReadOnly Property NIFINICIALSECUENCIA() As Integer
        Get
            Return intNIFINICIALSECUENCIA
        End Get
    End Property

    Public Property NIFFINAL() As String
        Get
            Return strNIFFINAL
        End Get
        Set(value As String)
            strNIFFINAL = value
            ' Same 6 plus 10 split as NIFINICIAL. With any other length the decoded values stay as
            ' they were.
            If strNIFFINAL.Length = 16 Then
                intNIFFINALIDIMPRESORA = Val(value.Substring(0, 6))
                intNIFFINALSECUENCIA = Val(value.Substring(6, 10))
            End If
        End Set
    End Property

    Public ReadOnly Property NIFFINALIDIMPRESORA() As Integer
        Get
            Return intNIFFINALIDIMPRESORA
        End Get
    End Property

    Public ReadOnly Property NIFFINALSECUENCIA() As Integer
        Get
            Return intNIFFINALSECUENCIA
        End Get
    End Property

    Public Property NUMZ() As Long
        Get
            Return lngNUMZ
        End Get
        Set(value As Long)
            lngNUMZ = value
        End Set
    End Property

    Public Property PROVPROG() As String
        Get
            Return strPROVPROG
        End Get
        Set(value As String)
            strPROVPROG = value
        End Set
    End Property

    Public Property VERSIONLV() As String
        Get
            Return strVersionLV
        End Get
        Set(value As String)
            strVersionLV = value
        End Set
    End Property

    Public Property CNTR10PLEG() As Integer
        Get
            Return intCNTR10PLEG
        End Get
        Set(value As Integer)
            intCNTR10PLEG = value
        End Set
    End Property

    Public Property CNTRS10PLEG() As Integer
        Get
            Return intCNTRS10PLEG
        End Get
        Set(value As Integer)
            intCNTRS10PLEG = value
        End Set
    End Property

    Public Property CNTRRETAIL() As Integer
        Get
            Return intCNTRRETAIL
        End Get
        Set(value As Integer)
            intCNTRRETAIL = value
        End Set
    End Property


    Public ReadOnly Property Propinalegal As String
        Get
            Return strPropinalegal
        End Get
    End Property

    ''' <summary>
    ''' Returns True when the line was skipped (Cancelar True) or validated with no errors, and
    ''' False otherwise. After the structure and identifier checks, a failed check logs a message
    ''' and counts an error but does not stop the method, so one call can report several field
    ''' errors.
    ''' </summary>
    Public Function Validar() As Boolean
        ' Holds the message from Utility.NIF_Valido; an empty result means the NIF passed.
        Dim Linea1ValidoMsg As String
        Dim blnLinea1Valido As Boolean 'Determina si la Linea es Valida
        blnLinea1Valido = True

        Try
            ' Reset on each call so that Cancelar describes only this line.
            blnCancelar = False

            ' An empty line is skipped rather than rejected: no error is counted, and True is
            ' returned with Cancelar set.
            If String.IsNullOrEmpty(strLinea) Then
                blnCancelar = True
                Return True
            End If

            ' Without a version, the positions of the NIF and Z fields cannot be chosen, so the
            ' line is skipped in the same way.
            If String.IsNullOrEmpty(strVersion) Then
                blnCancelar = True
                Return True
            End If

            ' Split treats the whole two-character string as the separator, so "1||ABC||5" gives
            ' three fields, and a lone "|" stays inside its field.
            aPipes = Split(strLinea, "||") 'Creando Arreglo a partir del Caracter Pipe

            ' Any field count other than 24, 25, 26, 32 or 33, or fewer than 32 for version "10",
            ' ends the call with one error and Cancelar set, and no field is read.
            If aPipes.Length <> 24 And aPipes.Length <> 33 And aPipes.Length <> 32 And aPipes.Length <> 26 And aPipes.Length <> 25 Or (strVersion = "10" And aPipes.Length < 32) Then
                blnCancelar = True
                blnLinea1Valido = False
                lngErrores += 1
                Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - La Estructura del Identificador del Tipo de Línea 1 es inválido.")
                Return blnLinea1Valido 'Regresar de la función
            End If

            ' The first field must be exactly "1" after trimming. Because strVersion is cleared
            ' here, later calls on this instance skip their lines at the version check until
            ' Version is set again.
            If Not aPipes(0).Trim() = "1" Then
                'Controlar Error
                blnCancelar = True
                blnLinea1Valido = False
                strVersion = String.Empty
                lngErrores += 1
                Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Identificador del Tipo de Línea 1 es inválido.")
                Return blnLinea1Valido 'Regresar de la función
            End If
            ' The record ID is the file line number, and it is assigned only once the line is
            ' known to be type 1.
            lngLINEA1ID = lngLineFile
            ' The hash is required; when it is empty, strHASH keeps its earlier value.
            If String.IsNullOrEmpty(aPipes(1).Trim()) Then
                blnLinea1Valido = False
                lngErrores += 1
                Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El campo del HASH es requerido.")
            Else
                strHASH = aPipes(1).Trim()
            End If

            ' The printer ID is required and must parse as a positive Integer. TryParse accepts
            ' surrounding spaces, and when parsing fails it leaves intIDIMPRESORA at 0.
            If String.IsNullOrEmpty(aPipes(2).Trim()) Then
                blnLinea1Valido = False
                lngErrores += 1
                Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El campo ID Impresora es requerido.")
            ElseIf Not Integer.TryParse(aPipes(2), intIDIMPRESORA) Then
                blnLinea1Valido = False
                lngErrores += 1
                Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Valor [" & String.Format("{0}", aPipes(2)) & "] del Campo ID Impresora es inválido.")
            ElseIf intIDIMPRESORA <= 0 Then
                blnLinea1Valido = False
                lngErrores += 1
                Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Valor [" & String.Format("{0}", aPipes(2)) & "] del Campo ID Impresora debe ser mayor que Cero(0).")
            End If

            ' The record count is optional: an empty field passes with no error and leaves
            ' lngNUMREG as it was. When present, it must be a positive Long.
            If String.IsNullOrEmpty(aPipes(3).Trim()) Then
            ElseIf Not Long.TryParse(aPipes(3), lngNUMREG) Then
                blnLinea1Valido = False
                lngErrores += 1
                Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Valor [" & String.Format("{0}", aPipes(3)) & "] del Campo Número de Registros es inválido.")
            ElseIf lngNUMREG <= 0 Then
                blnLinea1Valido = False
                lngErrores += 1
                Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Valor [" & String.Format("{0}", aPipes(3)) & "] del Campo Número de Registros debe ser mayor que Cero(0).")
            End If

            ' Total sales is optional like the record count, but when given it must be positive
            ' and is parsed with the current culture's number format. dblVENTAS later decides
            ' whether the NIF and Z fields are required.
            If String.IsNullOrEmpty(aPipes(4).Trim()) Then
            ElseIf Not Double.TryParse(aPipes(4), dblVENTAS) Then
                blnLinea1Valido = False
                lngErrores += 1
                Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Valor [" & String.Format("{0}", aPipes(4)) & "] del Campo Monto Total Ventas es inválido.")
            ElseIf dblVENTAS <= 0 Then
                blnLinea1Valido = False
                lngErrores += 1
                Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Valor [" & String.Format("{0}", aPipes(4)) & "] del Campo Monto Total Ventas debe ser mayor que Cero(0).")
            End If

            ' The ITBIS total is optional and only has to parse, so unlike sales, zero and
            ' negative amounts pass.
            If Not String.IsNullOrEmpty(aPipes(5).Trim()) AndAlso Not Double.TryParse(aPipes(5), dblITBIS) Then
                blnLinea1Valido = False
                lngErrores += 1
                Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Valor [" & String.Format("{0}", aPipes(5)) & "] del Campo Monto Total ITBIS es inválido.")
            End If

            ' Version "10" starts at 11 and version "8" at 6. After the thirteen steps below, NIF
            ' Inicial sits at index 24 or 19, NIF Final at 25 or 20, and the Z report number at 26
            ' or 21. Version 10 therefore needs at least 27 fields, which only the 32 and 33 field
            ' layouts provide, as the structure check above requires.
            If strVersion = "10" Then
                intElemento = 11
            ElseIf strVersion = "8" Then
                intElemento = 6
            End If
            ' Version "8" ends the increments at index 19 and reads up to index 21, so it needs 22
            ' fields, which every accepted field count provides.
            intElemento += 1 '12 '7
            intElemento += 1 '13 '8
            intElemento += 1 '14 '9
            intElemento += 1 '15 '10
            intElemento += 1 '16 '11
            intElemento += 1 '17 '12
            intElemento += 1 '18 '13
            intElemento += 1 '19 '14
            intElemento += 1 '20 '15
            intElemento += 1 '21 '16
            intElemento += 1 '22 '17
            intElemento += 1 '23 '18
            intElemento += 1 '24 '19

            ' NIF inicial is required only when sales were positive; otherwise an empty field
            ' passes. A non-empty value must pass Utility.NIF_Valido, whose message is appended to
            ' the error text. Assigning through NIFINICIAL also decodes the printer ID and
            ' sequence.
            If String.IsNullOrEmpty(aPipes(intElemento).Trim()) Then
                If dblVENTAS > 0 Then
                    blnLinea1Valido = False
                    lngErrores += 1
                    Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El campo Número de NIF Inicial es requerido.")
                End If
            Else
                Linea1ValidoMsg = Utility.NIF_Valido(aPipes(intElemento).Trim())
                If String.IsNullOrEmpty(Linea1ValidoMsg) Then
                    NIFINICIAL = aPipes(intElemento).Trim()
                Else
                    blnLinea1Valido = False
                    lngErrores += 1
                    Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Valor [" & String.Format("{0}", aPipes(intElemento)) & "] del Campo Número de NIF Inicial es inválido" & Linea1ValidoMsg)
                End If

            End If

            intElemento += 1 '25

            ' NIF final follows the same rules as NIF inicial: it is required only with positive
            ' sales, checked by Utility.NIF_Valido and stored through NIFFINAL.
            If String.IsNullOrEmpty(aPipes(intElemento).Trim()) Then
                If dblVENTAS > 0 Then
                    blnLinea1Valido = False
                    lngErrores += 1
                    Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El campo Número de NIF Final es requerido.")
                End If
            Else
                Linea1ValidoMsg = Utility.NIF_Valido(aPipes(intElemento).Trim())
                If String.IsNullOrEmpty(Linea1ValidoMsg) Then
                    NIFFINAL = aPipes(intElemento).Trim()
                Else
                    blnLinea1Valido = False
                    lngErrores += 1
                    Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Valor [" & String.Format("{0}", aPipes(intElemento)) & "] del Campo Número de NIF Final es inválido" & Linea1ValidoMsg)
                End If
            End If

            ' The Z report number is required only with positive sales. When present, it must
            ' parse as a Long greater than zero.
            intElemento += 1
            If String.IsNullOrEmpty(aPipes(intElemento).Trim()) Then
                If dblVENTAS > 0 Then
                    blnLinea1Valido = False
                    lngErrores += 1
                    Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El campo Número del Informe Z es requerido.")
                End If
            Else
                ' NUMZ is passed ByRef as a property, so Visual Basic copies the parsed value back
                ' through its setter; a failed parse stores 0.
                If Not Long.TryParse(aPipes(intElemento), NUMZ) Then
                    blnLinea1Valido = False
                    lngErrores += 1
                    Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Valor [" & String.Format("{0}", aPipes(intElemento)) & "] del Campo Número del Informe Z es inválido.")
                ElseIf NUMZ <= 0 Then
                    blnLinea1Valido = False
                    lngErrores += 1
                    Call Utility.InformacionInsertar("Línea No." & String.Format("{0}", lngLineFile) & " - El Valor [" & String.Format("{0}", aPipes(intElemento)) & "] del Campo Número del Informe Z debe ser mayor que Cero(0).")
                End If
            End If

            ' Only an error-free line reaches the DTO, with its line number, printer ID, both NIF
            ' strings and the Z number. When sales are not positive and the NIF fields are empty,
            ' the NIF properties pass their current values, which are empty on a new instance.
            If blnLinea1Valido Then
                oLineas1DTO.AgregarLinea(lngLineFile, intIDIMPRESORA, NIFINICIAL, NIFFINAL, NUMZ)
            End If

            Return blnLinea1Valido 'Regresar de la función
        Catch ex As Exception
            blnLinea1Valido = False
            lngErrores += 1
            Call Utility.InformacionInsertar("Error: " & ex.Message)
        End Try
        ' Reached only from the Catch, and returns the False set there.
        Return blnLinea1Valido
    End Function
End Class
