' Supplies handwriting-style signature fonts by loading embedded font resources into one private
' font collection on first use, then matching requested names against its families. GetInstance is
' the entry point: it runs LoadFont while the collection is still Nothing, then searches the
' loaded families by name prefix. The collection and the unmanaged buffers behind it are
' module-level state shared by every caller.
Imports DVCommon

Module CustomFont_selectSign
    ''' <summary>
    ''' Stays Nothing until the first GetInstance call; LoadFont assigns it and nothing shown resets
    ''' it, so loading runs once.
    ''' </summary>
    Private _pfc As System.Drawing.Text.PrivateFontCollection = Nothing

    ''' <summary>
    ''' Unmanaged buffers registered with _pfc; they must stay allocated while the collection is in use.
    ''' </summary>
    Private _fontMemory As New System.Collections.Generic.List(Of IntPtr)

    ''' <summary>
    ''' Returns the first family, in Families order, whose upper-cased name starts with the
    ''' upper-cased fontname. A family named "Daniel" matches "dan". When no family matches (the
    ''' handwriting fonts' resources are empty in this checkout), a serif italic of that size.
    ''' </summary>
    Public ReadOnly Property GetInstance(fontname As String, Size As Single, style As FontStyle) As Font
        Get
            ' LoadFont assigns _pfc before adding any font, so a failure part-way still leaves a
            ' non-Nothing collection and later calls use whatever families were registered rather
            ' than retrying.
            If _pfc Is Nothing Then
                LoadFont()
            End If

            ' Stays Nothing when no family matches, which selects the fallback on the return line.
            Dim _myfont As Font
            For i As Int16 = 0 To _pfc.Families.Count - 1 Step 1
                ' Prefix match, not equality: an empty fontname matches the first family, and a
                ' short name that fits several families takes the earliest one. Both sides are
                ' upper-cased with the same culture, so case is ignored.
                If _pfc.Families(i).Name.ToUpper(Cl_En).StartsWith(fontname.ToUpper(Cl_En)) Then
                    ' A matched font is built as Regular at the requested size.
                    _myfont = New Font(_pfc.Families(i), Size, FontStyle.Regular)

                    Exit For
                End If
            Next
            ' Returns the matched font when set, otherwise a new generic serif italic; with no
            ' families loaded, every call takes the fallback. Each call creates a new Font owned
            ' by the caller.
            Return If(_myfont, New Font(FontFamily.GenericSerif, Size, FontStyle.Italic))
        End Get
    End Property

    ''' <summary>
    ''' Registers ten embedded resources in a fixed order; the buffers are not freed here because
    ''' the collection reads font data from them.
    ''' </summary>
    Private Sub LoadFont()
        Try
            _pfc = New Drawing.Text.PrivateFontCollection()
            ' Each resource goes through the same steps: allocate unmanaged memory of its byte
            ' length, copy the bytes in, register them with the collection, then keep the buffer.
            Dim fontMemPointer As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.DawningofaNewDay.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.DawningofaNewDay, 0, fontMemPointer, My.Resources.DawningofaNewDay.Length)
            ' Given the same byte length that was copied in, so the registered range matches the
            ' buffer exactly.
            _pfc.AddMemoryFont(fontMemPointer, My.Resources.DawningofaNewDay.Length)
            ' Keeping the pointer leaves the buffer reachable, since fontMemPointer is reused for
            ' the next resource.
            _fontMemory.Add(fontMemPointer)

            fontMemPointer = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.always_forever.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.always_forever, 0, fontMemPointer, My.Resources.always_forever.Length)
            _pfc.AddMemoryFont(fontMemPointer, My.Resources.always_forever.Length)
            _fontMemory.Add(fontMemPointer)

            fontMemPointer = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.daniel.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.daniel, 0, fontMemPointer, My.Resources.daniel.Length)
            _pfc.AddMemoryFont(fontMemPointer, My.Resources.daniel.Length)
            _fontMemory.Add(fontMemPointer)

            fontMemPointer = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.dark_roast.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.dark_roast, 0, fontMemPointer, My.Resources.dark_roast.Length)
            _pfc.AddMemoryFont(fontMemPointer, My.Resources.dark_roast.Length)
            _fontMemory.Add(fontMemPointer)

            fontMemPointer = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.Jennifer_Lynne.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.Jennifer_Lynne, 0, fontMemPointer, My.Resources.Jennifer_Lynne.Length)
            _pfc.AddMemoryFont(fontMemPointer, My.Resources.Jennifer_Lynne.Length)
            _fontMemory.Add(fontMemPointer)

            fontMemPointer = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.Jey.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.Jey, 0, fontMemPointer, My.Resources.Jey.Length)
            _pfc.AddMemoryFont(fontMemPointer, My.Resources.Jey.Length)
            _fontMemory.Add(fontMemPointer)

            fontMemPointer = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.McKenna.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.McKenna, 0, fontMemPointer, My.Resources.McKenna.Length)
            _pfc.AddMemoryFont(fontMemPointer, My.Resources.McKenna.Length)
            _fontMemory.Add(fontMemPointer)

            fontMemPointer = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.PWSignaturetwo.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.PWSignaturetwo, 0, fontMemPointer, My.Resources.PWSignaturetwo.Length)
            _pfc.AddMemoryFont(fontMemPointer, My.Resources.PWSignaturetwo.Length)
            _fontMemory.Add(fontMemPointer)

            fontMemPointer = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.Simply_Glamorous.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.Simply_Glamorous, 0, fontMemPointer, My.Resources.Simply_Glamorous.Length)
            _pfc.AddMemoryFont(fontMemPointer, My.Resources.Simply_Glamorous.Length)
            _fontMemory.Add(fontMemPointer)

            fontMemPointer = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.Sweetly_Broken.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.Sweetly_Broken, 0, fontMemPointer, My.Resources.Sweetly_Broken.Length)
            _pfc.AddMemoryFont(fontMemPointer, My.Resources.Sweetly_Broken.Length)
            _fontMemory.Add(fontMemPointer)


        Catch ex As Exception
            ' Allocation, copy or registration errors are logged and swallowed, so GetInstance
            ' continues with a partly filled or empty collection.
            WriteLogError(ModMain.LogLocation.ClientSide, ex)
        End Try
    End Sub
End Module
