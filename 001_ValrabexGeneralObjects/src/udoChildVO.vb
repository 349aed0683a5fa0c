''' <summary>
''' Adds to basicSheet's sheet data and result a ChildTable name, and serves as the element type of
''' importUdoVO.Childs.
''' </summary>
Public Class udoChildVo
    Inherits basicSheet

    Public Property ChildTable As String

End Class
