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
                    resourceMan = New Global.System.Resources.ResourceManager("DVSBWord07.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property dvDocsID() As String
            Get
                Return ResourceManager.GetString("dvDocsID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dvTaskPane() As String
            Get
                Return ResourceManager.GetString("dvTaskPane", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dvVersion() As String
            Get
                Return ResourceManager.GetString("dvVersion", resourceCulture)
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

        Friend ReadOnly Property dvCancel() As String
            Get
                Return ResourceManager.GetString("dvCancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dvDontSave() As String
            Get
                Return ResourceManager.GetString("dvDontSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dvSaveLocal() As String
            Get
                Return ResourceManager.GetString("dvSaveLocal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dvSaveProfile() As String
            Get
                Return ResourceManager.GetString("dvSaveProfile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dvSaveToVault() As String
            Get
                Return ResourceManager.GetString("dvSaveToVault", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgSaveOverride() As String
            Get
                Return ResourceManager.GetString("msgSaveOverride", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property rbCheckin() As String
            Get
                Return ResourceManager.GetString("rbCheckin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property rbCheckout() As String
            Get
                Return ResourceManager.GetString("rbCheckout", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property rbDesc() As String
            Get
                Return ResourceManager.GetString("rbDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property rbNotes() As String
            Get
                Return ResourceManager.GetString("rbNotes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property rbPanel() As String
            Get
                Return ResourceManager.GetString("rbPanel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property rbProfile() As String
            Get
                Return ResourceManager.GetString("rbProfile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property rbSave() As String
            Get
                Return ResourceManager.GetString("rbSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property rbSaveasNew() As String
            Get
                Return ResourceManager.GetString("rbSaveasNew", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property rbUndoCheckout() As String
            Get
                Return ResourceManager.GetString("rbUndoCheckout", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property rbView() As String
            Get
                Return ResourceManager.GetString("rbView", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
