Option Strict On
Option Explicit On

Namespace My.Resources

    'The program's sounds, read from My Project\Resources.resx.
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("NorleNo.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property QtyUpdated() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("QtyUpdated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property One() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("One", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Two() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Two", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Three() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Three", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Four() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Four", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Five() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Five", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Six() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Six", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Seven() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Seven", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Eight() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Eight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Nine() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Nine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Ten() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Ten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property KeyClick() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("KeyClick", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoodScan() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("GoodScan", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Beep1() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Beep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NotFound() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("NotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Odd() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Odd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Even() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Even", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
