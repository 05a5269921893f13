Namespace EntityObjects

    ''' <summary>One connection of book gConf_Import_SP.</summary>
    Partial Public Class CLS_Conf_Import_SPInfo
        Public Property Id As Integer
        ''' <summary>
        ''' Each string property starts as an empty string, so a new instance holds no Nothing text
        ''' until one is assigned.
        ''' </summary>
        Public Property Servidor As String = ""
        Public Property USR As String = ""
        Public Property Password As String = ""
        Public Property DataBase As String = ""
        Public Property Service_Name As String = ""
        ''' <summary>
        ''' The port is kept as text, not as a number, so it stays exactly as entered.
        ''' </summary>
        Public Property Puerto As String = ""
        Public Property Protocolo As String = ""
        Public Property Origen As String = ""
        Public Property Funcion As String = ""
        Public Property Procedimiento As String = ""
        Public Property Paquete As String = ""
        ''' <summary>
        ''' MultiEmpresa starts as False and Id_Proyecto starts as 0 until they are set.
        ''' </summary>
        Public Property MultiEmpresa As Boolean
        Public Property LicenciaM As String = ""
        Public Property Id_Proyecto As Integer
    End Class

End Namespace
