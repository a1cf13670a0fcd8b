Option Strict On
Option Explicit On

Namespace My.Resources

    'Strongly typed access to the images in Resources.resx (the usual generated form).
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GalnoRix.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Wifi_orange_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Wifi_orange_16x16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SpeechRecognition_listening_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SpeechRecognition_listening_16x16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SpeechRecognition_notlistening_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SpeechRecognition_notlistening_16x16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SpeechRecognition_disabled_16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SpeechRecognition_disabled_16x16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GrayBulett16x16x256() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GrayBulett16x16x256", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RedBulett16x16x256() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RedBulett16x16x256", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GreenBulett16x16x256() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GreenBulett16x16x256", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OK16x16x256() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OK16x16x256", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cancel16x16x256() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Cancel16x16x256", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Plus() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Plus", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Minus() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Minus", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Prozessor() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Prozessor", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NoProzessor() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NoProzessor", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IOIOI() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("IOIOI", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DisplayKonfig() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DisplayKonfig", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MSA16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MSA16x16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MSL16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MSL16x16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PGR16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PGR16x16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property anglezero() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("anglezero", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ccw() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ccw", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cw() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cw", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Keyboard13() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Keyboard13", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EnterRange() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EnterRange", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EnterZero() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EnterZero", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SkipZero() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SkipZero", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SkipRange() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SkipRange", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SL48Initialisieren2() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SL48Initialisieren2", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
