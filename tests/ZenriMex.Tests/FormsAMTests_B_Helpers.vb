Imports System.Windows.Forms

' What the FormsAMTests_B_ tests share: controls a library control keeps to itself, found by type or text.
Friend Module FormsAMTests_B_Helpers
    ''' <summary>The controls of that type inside the control, in the order they stand.</summary>
    Friend Function Inside(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then found.Add(CType(c, T))
            found.AddRange(Inside(Of T)(c))
        Next
        Return found
    End Function

    ''' <summary>The button with that text inside the control.</summary>
    Friend Function ButtonOf(ByVal parent As Control, ByVal strText As String) As Button
        Return Inside(Of Button)(parent).Single(Function(b) b.Text = strText)
    End Function
End Module
