' Loads a fixed set of embedded font files into one private font collection the first time a font
' is requested, then hands out Font objects built from those families by name prefix. The
' collection is created on first access and kept for the life of the process, so later lookups
' reuse it. Each font's bytes are copied into unmanaged memory and registered with the collection.
' Each pointer is kept in a list so the memory stays allocated while the collection reads from it.
' Lookups log the requested name and every family they examine.
Imports DVCommon

Module CustomFont
    ''' <summary>
    ''' Stays Nothing until the first lookup. Once LoadFont has set it, it is never rebuilt, even if
    ''' loading stopped partway through.
    ''' </summary>
    Private _pfc As System.Drawing.Text.PrivateFontCollection = Nothing
    ' Font data passed to AddMemoryFont must stay allocated for as long as _pfc is in use.
    Private _fontMem As New System.Collections.Generic.List(Of IntPtr)

    ''' <summary>
    ''' Matches by prefix without regard to case and returns the first family, in collection order,
    ''' whose name starts with fontname, at the given size. Returns Nothing when no family matches.
    ''' An empty fontname matches the first family, because every string starts with the empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property GetInstance(ByVal fontname As String, ByVal Size As Single, ByVal style As FontStyle) As Font
        Get
            WriteLog("Fontname:" & fontname)
            ' Only the first call pays the cost of copying and registering all the font resources.
            If _pfc Is Nothing Then LoadFont()
            ' The upper bound is Count - 1, so an empty collection skips the loop and the property
            ' returns Nothing.
            For x As Int16 = 0 To _pfc.Families.Count - 1
                WriteLog(_pfc.Families.Count & ":" & x)
                WriteLog(_pfc.Families(x).Name.ToUpper(Cl_En))
                If _pfc.Families(x).Name.ToUpper(Cl_En).StartsWith(fontname.ToUpper(Cl_En)) Then
                    GetInstance = New Font(_pfc.Families(x), Size, FontStyle.Regular)
                    Exit For
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' Every block repeats the same order: allocate, copy, register, then keep the pointer. The
    ''' copy must finish before AddMemoryFont reads the memory.
    ''' </summary>
    Private Sub LoadFont()
        Try
            '   maintain a list of custom fonts
            _pfc = New System.Drawing.Text.PrivateFontCollection()
            ' The allocation is sized to the resource's byte length, so Copy and AddMemoryFont
            ' cover the whole font file.
            Dim pFB As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.DawningofaNewDay.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.DawningofaNewDay, 0, pFB, My.Resources.DawningofaNewDay.Length)
            _pfc.AddMemoryFont(pFB, My.Resources.DawningofaNewDay.Length)
            _fontMem.Add(pFB)

            Dim pFB1 As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.always_forever.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.always_forever, 0, pFB1, My.Resources.always_forever.Length)
            _pfc.AddMemoryFont(pFB1, My.Resources.always_forever.Length)
            _fontMem.Add(pFB1)

            Dim pFB2 As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.daniel.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.daniel, 0, pFB2, My.Resources.daniel.Length)
            _pfc.AddMemoryFont(pFB2, My.Resources.daniel.Length)
            _fontMem.Add(pFB2)

            Dim pFB3 As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.dark_roast.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.dark_roast, 0, pFB3, My.Resources.dark_roast.Length)
            _pfc.AddMemoryFont(pFB3, My.Resources.dark_roast.Length)
            _fontMem.Add(pFB3)

            Dim pFB4 As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.Jennifer_Lynne.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.Jennifer_Lynne, 0, pFB4, My.Resources.Jennifer_Lynne.Length)
            _pfc.AddMemoryFont(pFB4, My.Resources.Jennifer_Lynne.Length)
            _fontMem.Add(pFB4)

            Dim pFB5 As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.Jey.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.Jey, 0, pFB5, My.Resources.Jey.Length)
            _pfc.AddMemoryFont(pFB5, My.Resources.Jey.Length)
            _fontMem.Add(pFB5)

            Dim pFB6 As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.McKenna.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.McKenna, 0, pFB6, My.Resources.McKenna.Length)
            _pfc.AddMemoryFont(pFB6, My.Resources.McKenna.Length)
            _fontMem.Add(pFB6)

            Dim pFB7 As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.PWSignaturetwo.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.PWSignaturetwo, 0, pFB7, My.Resources.PWSignaturetwo.Length)
            _pfc.AddMemoryFont(pFB7, My.Resources.PWSignaturetwo.Length)
            _fontMem.Add(pFB7)

            Dim pFB8 As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.Simply_Glamorous.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.Simply_Glamorous, 0, pFB8, My.Resources.Simply_Glamorous.Length)
            _pfc.AddMemoryFont(pFB8, My.Resources.Simply_Glamorous.Length)
            _fontMem.Add(pFB8)

            Dim pFB9 As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.Sweetly_Broken.Length)
            System.Runtime.InteropServices.Marshal.Copy(My.Resources.Sweetly_Broken, 0, pFB9, My.Resources.Sweetly_Broken.Length)
            _pfc.AddMemoryFont(pFB9, My.Resources.Sweetly_Broken.Length)
            _fontMem.Add(pFB9)

        Catch ex As Exception
            ' The error is logged and swallowed. Fonts added before the failure stay in _pfc, and
            ' the rest are skipped, so later lookups for them return Nothing.
            WriteLogError(LogLocation.EventLog, ex)
        End Try
    End Sub

End Module
