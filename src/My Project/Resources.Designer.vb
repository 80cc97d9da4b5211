''' <summary>
''' Strongly typed access to the images of Resources.resx, as My.Resources.Resources.
''' </summary>
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("CourtDateCalc.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property White_scales_of_justice() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("White_scales_of_justice"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property scales_of_justice_vector_2() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("scales_of_justice_vector_2"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
