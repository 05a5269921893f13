'------------------------------------------------------------------------------
' Strongly typed access to My Project/Resources.resx, as the resource designer writes it.
'------------------------------------------------------------------------------
Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("LORVAVEX.MINETRA.Satelites.Zalrevik.Forms.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property SystemName() As String
            Get
                Return ResourceManager.GetString("SystemName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParametrosZalrevik() As String
            Get
                Return ResourceManager.GetString("ParametrosZalrevik", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Recibol() As String
            Get
                Return ResourceManager.GetString("Recibol", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TemplateDIOT() As Byte()
            Get
                Return CType(ResourceManager.GetObject("TemplateDIOT", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property Template_Zalrevik_Facturas() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Template_Zalrevik_Facturas", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property Excel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Excel", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Excel_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Excel_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PDF() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PDF", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pdf_Download() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pdf_Download", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Search() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Search", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Symbol_Check() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Symbol_Check", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Symbol_Delete_12x12() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Symbol_Delete_12x12", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Warning() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Warning", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Xml() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Xml", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Xml_download() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Xml_download", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _1407447721_advance_search() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_1407447721_advance_search", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _22() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_22", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _5() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_5", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property information_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("information_32x32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
