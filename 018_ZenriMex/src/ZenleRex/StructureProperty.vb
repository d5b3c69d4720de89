' Holds a property ID, value and data type and joins them into one "@"-separated string for
' callers to split; a value containing "@" would give extra parts.
Imports ZenriMex
Imports System
Imports FirebirdSql.Data.FirebirdClient
Namespace Global.ZenleRex
Public Class StructureProperty
    Private propertyId, propertyValue As String
    Private propDataType As String
    Public Sub New(ByVal proId As String, ByVal proValue As String, ByVal varpropDataType As String)
        Me.propertyId = proId
        Me.propertyValue = proValue
        Me.propDataType = varpropDataType
    End Sub

    Public Function GetProIdValue() As Object
        ' For example ("7", "Draft", "Text") gives "7@Draft@Text".
        Return propertyId + "@" + propertyValue + "@" + propDataType
    End Function
End Class
End Namespace
