''' <summary>
''' Adds to basicSheet's sheet data and migration result a TableName, so each sheet carries the
''' table it belongs to.
''' </summary>
Public Class importUdtVO
    Inherits basicSheet

    Public Property TableName As String

End Class
