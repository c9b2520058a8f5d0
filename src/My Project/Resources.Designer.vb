Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("MzUltimateBooster.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Chart() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Chart"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Clean() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Clean"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DLL_File() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DLL_File"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DLL_File1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DLL_File1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Driver_Update() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Driver_Update"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GoLtrHS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GoLtrHS"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Medic() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Medic"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Modem() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Modem"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Mozilla_Firefox() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Mozilla_Firefox"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MzUB() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MzUB"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Program_Options() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Program_Options"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Registry() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Registry"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Settings_2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Settings_2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Support() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Support"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Technical_Support() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Technical_Support"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Update() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Update"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Update1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Update1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Vista_Disk_Defragmenter() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Vista_Disk_Defragmenter"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Vista_Options() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Vista_Options"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Window_Style() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Window_Style"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _Error() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_Error"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fastfast() As String
            Get
                Return ResourceManager.GetString("fastfast")
            End Get
        End Property
    End Module
End Namespace
