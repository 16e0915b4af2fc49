''' <summary>
''' Codis de retorn de RecuperaDades, EnviaDades i LogDades (modComunicacions).
''' </summary>
Public Class chQu
    Public Enum contCheck
        errorOfset = COMM_HS
        errorLength = COMM_TOHS
        errorRAM = COMM_CODI
        errorCheckSum16 = COMM_REF_LENGTH
        errorCheckSum8 = COMM_DATALENGTH
        errorRES = COMM_CHECKSUM
    End Enum

    Public Enum resultado
        errorEnvio = COMM_TOCONF
        errorRecepcion = COMM_NOTCONF
    End Enum
End Class
