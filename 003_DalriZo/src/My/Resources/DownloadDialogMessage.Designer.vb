Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class DownloadDialogMessage

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DalriZo.DownloadDialogMessage", GetType(DownloadDialogMessage).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property BT_Cancel() As String
            Get
                Return ResourceManager.GetString("BT_Cancel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BT_Close() As String
            Get
                Return ResourceManager.GetString("BT_Close", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DL_SaveDialog() As String
            Get
                Return ResourceManager.GetString("DL_SaveDialog", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DO_Cancle() As String
            Get
                Return ResourceManager.GetString("DO_Cancle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DO_DownloadCompleted() As String
            Get
                Return ResourceManager.GetString("DO_DownloadCompleted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LB_Downloading() As String
            Get
                Return ResourceManager.GetString("LB_Downloading", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LB_From() As String
            Get
                Return ResourceManager.GetString("LB_From", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LB_To() As String
            Get
                Return ResourceManager.GetString("LB_To", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MS_AllFile() As String
            Get
                Return ResourceManager.GetString("MS_AllFile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MS_File() As String
            Get
                Return ResourceManager.GetString("MS_File", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
