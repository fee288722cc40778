Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Toolbox.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Active() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Active"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Add() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Add"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delete"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Document() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Document"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Freeze() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Freeze"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IsActive() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("IsActive"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Lock() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Lock"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Logo_Small() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Logo_Small"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property None() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("None"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OpenFile() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OpenFile"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Refresh() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Refresh"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Thaw() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Thaw"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Unlock() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Unlock"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Unused() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Unused"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Used() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Used"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
