Imports System.Text

''' <summary>
''' Collects one entry per type 1 line so that Z numbers can be checked per printer across the whole
''' file.
''' </summary>
Public Class Lineas1DTO

    Dim aPipes() As String


    ''' <summary>
    ''' Matriz DTO
    ''' Creación de un DTO para Lineas Tipo 1
    ''' </summary>

    Dim lstLineas1File As New List(Of Lineas1File)

    Sub AgregarLinea(ByVal lngLineFile As Long, ByVal intIDIMPRESORA As Integer, ByVal strNIFINICIAL As String, ByVal strNIFFINAL As String, ByVal lngNUMZ As Long)


        Dim Linea As New Lineas1File

        With Linea
            .LineaNumero = lngLineFile
            .IDIMPRESORA = intIDIMPRESORA
            .NIFINICIAL = strNIFINICIAL
            .NIFFINAL = strNIFFINAL
            .NUMZ = lngNUMZ
        End With

        lstLineas1File.Add(Linea)

    End Sub


    Function ValidarRepeticionesZ() As String

        Dim strRetorno As New StringBuilder("")

        ' Count(p.NUMZ <> 0) skips Z 0, so repeated zeros never pass Cantidad > 1.
        Dim ZRepetidos = From p In lstLineas1File
                         Group By p.IDIMPRESORA, p.NUMZ Into Cantidad = Count(p.NUMZ <> 0)
                         Where Cantidad > 1
                         Select IDIMPRESORA, NUMZ, Cantidad

        For Each ZRepetido In ZRepetidos

            ' Lists every line in the repeated group, not only the extra ones, so a Z that appears
            ' three times yields three messages.
            Dim LineasRepetidas = From p In lstLineas1File Where p.IDIMPRESORA = ZRepetido.IDIMPRESORA And p.NUMZ = ZRepetido.NUMZ _
                                  Select p.LineaNumero, p.IDIMPRESORA, p.NUMZ

            For Each item In LineasRepetidas
                strRetorno.AppendLine(String.Format("La Linea No.{0} Con el NIF {1} y el Z No.{2} esta Duplicado.", item.LineaNumero, item.IDIMPRESORA, item.NUMZ))
            Next

        Next

        Return strRetorno.ToString()

    End Function

    Function ValidarZFaltan() As String
        Dim strRetorno As New StringBuilder("")

        'Obtengo todas las Impresoras y sus Z
        Dim impresZ = From p In lstLineas1File Select p.IDIMPRESORA, p.NUMZ Distinct Order By IDIMPRESORA, NUMZ

        'Obtengo las impresoras distantas
        Dim ids = From p In lstLineas1File Select p.IDIMPRESORA Distinct


        Dim sig As Long

        For Each id In ids
            Dim zgrouped = From p In impresZ Where p.IDIMPRESORA = id Order By p.NUMZ Select NUMZ = p.NUMZ, IDIMPRESORA = p.IDIMPRESORA
            ' Each id comes from the same list, so First never fails. With Z 3, 4, 7, it reports
            ' 5 and 6. Gaps before the lowest Z or after the highest Z are not found.
            sig = zgrouped.First.NUMZ
            For Each Item In zgrouped
                Do While sig <> Item.NUMZ
                    strRetorno.AppendLine(String.Format("Falta el Z Número {0} del ID de Impresora {1}.", sig, Item.IDIMPRESORA))
                    sig = sig + 1
                Loop
                sig = sig + 1
            Next

        Next

        Return strRetorno.ToString()

    End Function


End Class
