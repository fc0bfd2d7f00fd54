Namespace My.Resources

    ''' <summary>
    ''' The resources of My Project/Resources.resx: menu images and the texts of both languages.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("VELSADEX.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property connect() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("connect", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property disconnect() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("disconnect", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property auf() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("auf", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ab() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ab", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property form1_enDE() As String
            Get
                Return ResourceManager.GetString("form1_enDE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property form1_enDE_msgbox() As String
            Get
                Return ResourceManager.GetString("form1_enDE_msgbox", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property form2_enDE() As String
            Get
                Return ResourceManager.GetString("form2_enDE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property form4_enDE() As String
            Get
                Return ResourceManager.GetString("form4_enDE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Allg_DE() As String
            Get
                Return ResourceManager.GetString("Allg_DE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Allg_EN() As String
            Get
                Return ResourceManager.GetString("Allg_EN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property opt_DE() As String
            Get
                Return ResourceManager.GetString("opt_DE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property opt_EN() As String
            Get
                Return ResourceManager.GetString("opt_EN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property rfw_DE() As String
            Get
                Return ResourceManager.GetString("rfw_DE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property rfw_EN() As String
            Get
                Return ResourceManager.GetString("rfw_EN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strecke_DE() As String
            Get
                Return ResourceManager.GetString("strecke_DE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strecke_EN() As String
            Get
                Return ResourceManager.GetString("strecke_EN", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
