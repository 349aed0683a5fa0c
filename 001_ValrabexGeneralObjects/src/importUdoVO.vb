''' <summary>
''' Adds to basicSheet's sheet data and result fields a UDOCode and a Childs array of child sheets,
''' which stays Nothing until assigned.
''' </summary>
Public Class importUdoVO
    Inherits basicSheet

    Public Property UDOCode As String
    Public Property Childs As udoChildVo() = Nothing
End Class
