''' <summary>
''' Holds a property ID, value and data type and joins them with "@" when read; for example, ("5",
''' "Red", "String") returns "5@Red@String".
''' </summary>
Public Class StructureProperty
    Private propertyId As String
    Private propertyValue As String
    Private propDataType As String
    Public Sub New(ByVal proId As String, ByVal proValue As String, ByVal varpropDataType As String)
        propertyId = proId
        propertyValue = proValue
        propDataType = varpropDataType
    End Sub

    'this is read only
    Public Function GetProIdValue() As Object
        Return propertyId & "@" & propertyValue & "@" & propDataType

    End Function

End Class
