' Converts a System.Drawing Image into an OLE IPictureDisp by exposing AxHost's protected shared
' GetIPictureFromPicture through a subclass.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.VisualBasic

Public Class ConvertImage
    Inherits AxHost
    Public Sub New()
        MyBase.New("59EE46BA-677D-4d20-BF10-8D8067CB8B32")
    End Sub 'New

    Public Shared Function Convert(ByVal Image As Image) As stdole.IPictureDisp
        Convert = CType(AxHost.GetIPictureFromPicture(Image), stdole.IPictureDisp)
    End Function
End Class
