''' <summary>
''' Base for UDT, UDO and UDO child sheets; each subclass adds only its target name.
''' </summary>
Public Class basicSheet
    Public Property FileName As String
    Public Property SheetName As String
    Public Property Data As System.Data.DataTable
    Public Property frmDisplay As frmDisplayExcelData 'OBJETO para que se actualice el estado del despliegue.
    Public Property Result As Boolean 'true si la migración fue exitosa. false si hubo errores
    Public Property ResultCode As String ' Codigo de error DI API para saber que paso el fallo
    Public Property ResultMsg As String ' Mensaje con el error para que se despliegue en el detalle
End Class
