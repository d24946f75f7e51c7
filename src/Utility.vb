' Shared helpers: a message buffer that every caller shares, plus format checks for RNC, NIF, NCF
' and dates. IniciarMensaje starts a new buffer, InformacionInsertar appends one line per call,
' and Mensajes reads back everything added since the last reset. RncValido keeps the last digit as
' the check digit and compares it with the value GenDV_Para_Republica_Dominicana computes from the
' digits before it. The other validators return an empty string when the value passes and a
' Spanish message when it fails.
Imports System.Text

''' <summary>
''' Clase con metodos utilitarios que se usan constantemente.
''' </summary>
Public Class Utility

#Region "Metodos y propiedades"

    ''' <summary>
    ''' Static state, so messages from every caller build up in one buffer until IniciarMensaje
    ''' replaces it.
    ''' </summary>
    Private Shared strBMsg As New StringBuilder("")
    Public Shared ReadOnly Property Mensajes() As String
        Get
            Return strBMsg.ToString
        End Get
    End Property
    Public Shared Sub IniciarMensaje()
        strBMsg = New StringBuilder("")
    End Sub

    ''' <summary>
    ''' Verifica que un RNC sea válido.
    ''' </summary>
    ''' <param name="strRnc">Numero de RNC.</param>
    ''' <returns></returns>
    Public Shared Function RncValido(ByVal strRnc As String) As Boolean
        ' A null or empty RNC counts as valid; only supplied values are checked.
        If String.IsNullOrEmpty(strRnc) Then Return True
        Try
            Dim strRnc2Validar As String = Trim(strRnc)
            ' Checks the trimmed text: it must be numeric and 9 to 11 characters long.
            If strRnc2Validar.Length < 9 Or Not IsNumeric(strRnc2Validar) Or strRnc2Validar.Length > 11 Then
                Return False
            End If
            Dim strVerificador As String = strRnc2Validar.Substring(strRnc2Validar.Length - 1)
            If Not IsNumeric(strVerificador) Then
                Return False
            End If
            ' The first digits are weighted by the generator and the result is compared with the
            ' last digit; a mismatch, or -1 from an exception, fails.
            If GenDV_Para_Republica_Dominicana(strRnc2Validar.Substring(0, strRnc2Validar.Length - 1)) <> CDbl(strVerificador) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Function GenDV_Para_Republica_Dominicana(ByVal rif As String) As Integer
        Try

            Dim i As Byte
            Dim Suma As Integer = 0
            Dim Residuo As Double = 0
            Dim Relleno As String
            Dim NumC As Integer = 0

            If Len(rif) = 8 Then
                Relleno = "79865432"

                ' Each of the 8 digits is multiplied by the weight in the same position; for
                ' "10000000" only 1×7 counts, so Suma is 7.
                For i = 1 To 8
                    Suma = Suma + CDbl(Mid(rif, i, 1)) * CDbl(Mid(Relleno, i, 1))
                Next

                Residuo = (Suma / 11)
                ' Suma minus the whole part of Suma/11 times 11 is the remainder mod 11; for Suma
                ' 7 that gives 7 and a check digit of 11−7 = 4.
                NumC = Suma - Int(Residuo) * 11

                ' Remainder 0 maps to 2 and remainder 1 maps to 1, so the result is always one
                ' digit.
                If NumC = 0 Then
                    Return 2
                ElseIf NumC = 1 Then
                    Return 1
                Else
                    Return (11 - NumC)
                End If
            ElseIf Len(rif) = 10 Then
                Relleno = "1212121212"
                For i = 1 To 10
                    ' Weights alternate 1 and 2; a product over 9 adds its two digits, so 7×2 = 14
                    ' adds 1+4 = 5.
                    NumC = CDbl(Mid(rif, i, 1)) * CDbl(Mid(Relleno, i, 1))
                    Suma = Suma + CDbl(Mid((CStr(NumC)), 1, 1)) + IIf(NumC > 9, Mid(CStr(NumC), 2, 1), 0)
                Next

                ' Rounds Suma up to a multiple of ten: 23 gives 30 and a digit of 7, 27 gives 3,
                ' and 30 gives 0.
                Residuo = CInt(Suma / 10) * 10
                If Residuo < Suma Then
                    Residuo = Residuo + 10
                End If
                Return (Residuo - Suma)
            End If
            ' Other lengths return 0. An exception returns -1, which no check digit matches.
            Return 0
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Funcion para obtener el numero de identificación fiscal.
    ''' </summary>
    ''' <param name="strNIFValidar">Numero de Identificación fiscal.</param>
    ''' <returns></returns>
    Public Shared Function NIF_Valido(ByVal strNIFValidar As String) As String
        If strNIFValidar.Trim.Length <> 16 Then
            Return "La cantidad de digitos debe ser igual a 16."
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Funcion para validar el numero de comprobante fiscal.
    ''' </summary>
    ''' <param name="strNCFValidar">Número de comprobante fiscal.</param>
    ''' <returns></returns>
    Public Shared Function NCF_Valido(ByVal strNCFValidar As String) As String
        If strNCFValidar.Trim.Length <> 19 Then
            Return "La cantidad de digitos debe ser igual a 19."
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Valida una fecha.
    ''' </summary>
    ''' <param name="strFecha">Fecha.</param>
    ''' <param name="intLinea">Linea.</param>
    ''' <returns></returns>
    Public Shared Function Fecha_Valida(ByVal strFecha As String, ByVal intLinea As Integer) As String
        If strFecha.Length < 8 Then
            Return "Línea No." & intLinea.ToString & " - La Fecha de la Transacción " & strFecha & " es inválida."
        End If
        Dim objFecha As DateTime
        Try
            ' Reads yyyyMMdd from the first 8 characters; an impossible date such as 20240230
            ' throws and is reported.
            objFecha = New DateTime(strFecha.Substring(0, 4), strFecha.Substring(4, 2), strFecha.Substring(6, 2))
        Catch ex As Exception
            Return "Línea No." & intLinea.ToString & " - La Fecha de la Transacción " & strFecha & " es inválida."
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Inserta la información que será desplegada en pantalla.
    ''' </summary>
    ''' <param name="info"></param>
    Public Shared Sub InformacionInsertar(ByVal info As String)
        strBMsg.AppendLine(info)
    End Sub


#End Region

End Class
