''' <summary>
''' Holds the fields of one type 1 line, which Lineas1DTO stores in a list to look for repeated and
''' missing Z numbers per printer. Setting NIFINICIAL or NIFFINAL also derives a printer id and a
''' sequence from that value, and these are exposed through read-only properties.
''' </summary>
Public Class Lineas1File

    ''' <summary>
    ''' Exposed as LineaNumero and printed by Lineas1DTO when it reports a duplicated Z.
    ''' </summary>
    Dim lngLineFile As Long
    Dim intIDIMPRESORA As Integer = 0
    Dim strNIFINICIAL As String = String.Empty
    Dim intNIFINICIALSECUENCIA As Integer = 0
    Dim intNIFINICIALIDIMPRESORA As Integer = 0

    Dim strNIFFINAL As String = String.Empty
    Dim intNIFFINALIDIMPRESORA As Integer = 0
    Dim intNIFFINALSECUENCIA As Integer = 0
    ''' <summary>
    ''' Grouped with IDIMPRESORA in Lineas1DTO both to find repeated Z numbers and to find gaps
    ''' between them.
    ''' </summary>
    Dim lngNUMZ As Long = 0


    Property LineaNumero As Long
        Get
            'Devuelve el  valor
            Return lngLineFile
        End Get
        Set(ByVal value As Long)
            'Le Asigna un valor
            lngLineFile = value
        End Set
    End Property

    Property IDIMPRESORA As Integer
        Get
            'Devuelve el  valor
            Return intIDIMPRESORA
        End Get
        Set(ByVal value As Integer)
            'Le Asigna un valor
            intIDIMPRESORA = value
        End Set
    End Property


    Property NIFINICIAL As String
        Get
            'Devuelve el  valor
            Return strNIFINICIAL
        End Get
        Set(ByVal value As String)
            'Le Asigna un valor
            strNIFINICIAL = value
            ' Only a 16-character value is split, with the first 6 characters as printer id and
            ' the last 10 as sequence; for example, "0012340000000057" gives 1234 and 57. Any
            ' other length leaves both derived values as they were, which is 0 on a new instance.
            If strNIFINICIAL.Length = 16 Then
                intNIFINICIALIDIMPRESORA = CInt(Val(value.Substring(0, 6)))
                intNIFINICIALSECUENCIA = CInt(Val(value.Substring(6, 10)))
            End If
        End Set
    End Property

    Property NIFFINAL As String
        Get
            'Devuelve el  valor
            Return strNIFFINAL
        End Get
        Set(ByVal value As String)
            'Le Asigna un valor
            strNIFFINAL = value

            ' Same split as NIFINICIAL, so the two pairs can be compared field by field.
            If strNIFFINAL.Length = 16 Then
                intNIFFINALIDIMPRESORA = CInt(Val(value.Substring(0, 6)))
                intNIFFINALSECUENCIA = CInt(Val(value.Substring(6, 10)))
            End If

        End Set
    End Property


    ''' <summary>
    ''' There is no setter; the value changes only through NIFINICIAL.
    ''' </summary>
    ReadOnly Property NIFINICIALIDIMPRESORA As Integer
        Get
            'Devuelve el  valor
            Return intNIFINICIALIDIMPRESORA
        End Get
    End Property

    ReadOnly Property NIFINICIALSECUENCIA As Integer
        Get
            'Devuelve el  valor
            Return intNIFINICIALSECUENCIA
        End Get
    End Property


    ReadOnly Property NIFFINALIDIMPRESORA As Integer
        Get
            'Devuelve el  valor
            Return intNIFFINALIDIMPRESORA
        End Get
    End Property

    ReadOnly Property NIFFINALSECUENCIA As Integer
        Get
            'Devuelve el  valor
            Return intNIFFINALSECUENCIA
        End Get
    End Property


    Property NUMZ As Long
        Get
            'Devuelve el  valor
            Return lngNUMZ
        End Get
        Set(ByVal value As Long)
            'Le Asigna un valor
            lngNUMZ = value
        End Set
    End Property



End Class
