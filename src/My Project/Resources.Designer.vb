Namespace My.Resources

    'NOTE: This file is generated from Resources.resx.
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property PelriRia_Mods_copy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PelriRia_Mods_copy"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
