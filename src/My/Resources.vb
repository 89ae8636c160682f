Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' Built on the first read and kept in resourceMan; it looks up the resources named
        ''' OrganonAnalysis_Lite_jalrolia.Resources in this assembly.
        ''' </summary>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("OrganonAnalysis_Lite_jalrolia.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        ''' Each read asks the manager anew. A key that isn't found gives Nothing, which CType
        ''' passes on as a Nothing bitmap rather than an error.
        ''' </summary>
        Friend ReadOnly Property MateriaMedica() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MateriaMedica"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' The string key must match the resource's name exactly, Greek letters and underscores
        ''' included.
        ''' </summary>
        Friend ReadOnly Property Θεωρία_και_πράξη_2() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Θεωρία_και_πράξη_2"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
