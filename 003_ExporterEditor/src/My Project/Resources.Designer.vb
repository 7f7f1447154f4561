Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ExporterEditor.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property sort() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sort"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GDM_Icon_User_Client_Round() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GDM_Icon_User_Client_Round"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
