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
                    resourceMan = New Global.System.Resources.ResourceManager("DVSBOutlook07.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property Item_Appointment() As String
            Get
                Return ResourceManager.GetString("Item_Appointment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Contact() As String
            Get
                Return ResourceManager.GetString("Item_Contact", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Mail() As String
            Get
                Return ResourceManager.GetString("Item_Mail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Note() As String
            Get
                Return ResourceManager.GetString("Item_Note", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Task() As String
            Get
                Return ResourceManager.GetString("Item_Task", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_journal() As String
            Get
                Return ResourceManager.GetString("Item_journal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Menu_AttachFrom() As String
            Get
                Return ResourceManager.GetString("Menu_AttachFrom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolTip_AttachFrom() As String
            Get
                Return ResourceManager.GetString("ToolTip_AttachFrom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Menu_Save() As String
            Get
                Return ResourceManager.GetString("Menu_Save", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Menu_SaveAttachment() As String
            Get
                Return ResourceManager.GetString("Menu_SaveAttachment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Menu_SaveItems() As String
            Get
                Return ResourceManager.GetString("Menu_SaveItems", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Menu_SaveTo() As String
            Get
                Return ResourceManager.GetString("Menu_SaveTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoSubject() As String
            Get
                Return ResourceManager.GetString("NoSubject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolTipAddins() As String
            Get
                Return ResourceManager.GetString("ToolTipAddins", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolTip_SaveAttachment() As String
            Get
                Return ResourceManager.GetString("ToolTip_SaveAttachment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Tooltip_SaveMail() As String
            Get
                Return ResourceManager.GetString("Tooltip_SaveMail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg1() As String
            Get
                Return ResourceManager.GetString("msg1", resourceCulture)
            End Get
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
    End Module
End Namespace
