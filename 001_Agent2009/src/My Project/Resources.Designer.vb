Option Strict On
Option Explicit On

Namespace My.Resources

    ' The images the designers name (blank placeholders, in Resources.resx).
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Agent2009.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Clear1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Clear1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Close"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delete"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Employee() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Employee"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MoveDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MoveDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MoveUp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MoveUp"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PrintReport() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PrintReport"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Register() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Register"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Reports() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Reports"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SaveAs() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SaveAs"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property company() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("company"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property downarrows_trans() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("downarrows_trans"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property employees_24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("employees_24x24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property refresh() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("refresh"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property timeexpense_24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("timeexpense_24x24"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
