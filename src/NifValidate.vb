''' <summary>
''' Clase para validar la secuencia de los Nif emitidos por los contribuyentes.
''' </summary>
Public Class NifValidate
    ''' <summary>
    ''' Zero-based index of the line in the file; TestSecuence adds one when reporting it.
    ''' </summary>
    Public NoFila As Integer
    Public NIF As String
    Public SerieImpresora As String
    Public Secuencia As Integer
    Public Fecha As DateTime

End Class
