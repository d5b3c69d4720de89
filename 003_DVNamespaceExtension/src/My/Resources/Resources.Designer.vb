Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DVNamespaceExtension.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please wait....
        '''</summary>
        Friend ReadOnly Property App_PleaseWait() As String
            Get
                Return ResourceManager.GetString("App_PleaseWait", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Created Date:.
        '''</summary>
        Friend ReadOnly Property Cap_CreatedDt() As String
            Get
                Return ResourceManager.GetString("Cap_CreatedDt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Modifed Date:.
        '''</summary>
        Friend ReadOnly Property Cap_ModifiedDt() As String
            Get
                Return ResourceManager.GetString("Cap_ModifiedDt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Name:.
        '''</summary>
        Friend ReadOnly Property Cap_Name() As String
            Get
                Return ResourceManager.GetString("Cap_Name", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Section ID:.
        '''</summary>
        Friend ReadOnly Property Cap_SectionID() As String
            Get
                Return ResourceManager.GetString("Cap_SectionID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Section Name:.
        '''</summary>
        Friend ReadOnly Property Cap_SectionName() As String
            Get
                Return ResourceManager.GetString("Cap_SectionName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Size:.
        '''</summary>
        Friend ReadOnly Property Cap_Size() As String
            Get
                Return ResourceManager.GetString("Cap_Size", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document Profile.
        '''</summary>
        Friend ReadOnly Property Document_Profile() As String
            Get
                Return ResourceManager.GetString("Document_Profile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to As Short-Cut ToolBarButton is not active.
        '''</summary>
        Friend ReadOnly Property Message1() As String
            Get
                Return ResourceManager.GetString("Message1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to MelraNex Client can&apos;t be Started.
        '''</summary>
        Friend ReadOnly Property Message2() As String
            Get
                Return ResourceManager.GetString("Message2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to If it is already running please close the sessions by File menu or start the Melranex Client from the Start menu.
        '''</summary>
        Friend ReadOnly Property Message3() As String
            Get
                Return ResourceManager.GetString("Message3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Preparing ....
        '''</summary>
        Friend ReadOnly Property Preparing() As String
            Get
                Return ResourceManager.GetString("Preparing", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
