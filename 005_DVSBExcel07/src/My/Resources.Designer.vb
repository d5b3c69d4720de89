Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>The add-in's strings and images (My.Resources), read from Resources.resx; images not found are blank placeholders.</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("DVSBExcel07.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property msg2() As String
            Get
                Return ResourceManager.GetString("msg2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg3() As String
            Get
                Return ResourceManager.GetString("msg3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SaveToDV() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SaveToDV", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Check_In() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Check_In", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Undo_Check_out() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Undo_Check_out", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save_as_New() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save_as_New", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Check_Out() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Check_Out", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property View() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("View", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
