' Utility keeps one shared log, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Arma líneas de la versión 8 (13, 24 y 29 campos) y las escribe en un archivo temporal.
''' </summary>
Friend Module Archivo

    Friend Function Linea3() As String
        Dim aCampos(12) As String
        aCampos(0) = "3" : aCampos(1) = "A1B2C3" : aCampos(2) = "3" : aCampos(3) = "1500.00"
        Return String.Join("||", aCampos)
    End Function

    Friend Function Linea1(Optional strZ As String = "1") As String
        Dim aCampos(23) As String
        aCampos(0) = "1" : aCampos(1) = "A1B2C3" : aCampos(2) = "1" : aCampos(4) = "1500.00"
        aCampos(19) = "0000010000000001" : aCampos(20) = "0000010000000002" : aCampos(21) = strZ
        Return String.Join("||", aCampos)
    End Function

    Friend Function Linea2(strNIF As String, Optional strRNC As String = "123456786", Optional strFecha As String = "20261201", Optional strHora As String = "103000") As String
        Dim aCampos(28) As String
        aCampos(0) = "2" : aCampos(1) = strRNC : aCampos(4) = strNIF : aCampos(5) = strFecha
        aCampos(6) = strHora : aCampos(7) = "1" : aCampos(12) = "750.00"
        Return String.Join("||", aCampos)
    End Function

    Friend Function Escribir(ParamArray aLineas() As String) As String
        Dim strFile As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(strFile, aLineas)
        Return strFile
    End Function

End Module
