Option Strict On
Option Explicit On


Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Race.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property AboutLicenseRes0() As String
            Get
                Return ResourceManager.GetString("AboutLicenseRes0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AboutLicenseRes1() As String
            Get
                Return ResourceManager.GetString("AboutLicenseRes1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AboutLicenseRes2() As String
            Get
                Return ResourceManager.GetString("AboutLicenseRes2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AboutLicenseResM1() As String
            Get
                Return ResourceManager.GetString("AboutLicenseResM1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AboutString1() As String
            Get
                Return ResourceManager.GetString("AboutString1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CDecoder1() As String
            Get
                Return ResourceManager.GetString("CDecoder1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CDecoder2() As String
            Get
                Return ResourceManager.GetString("CDecoder2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CDecoder3() As String
            Get
                Return ResourceManager.GetString("CDecoder3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CDecoder4() As String
            Get
                Return ResourceManager.GetString("CDecoder4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CDecoder5() As String
            Get
                Return ResourceManager.GetString("CDecoder5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConfigString1() As String
            Get
                Return ResourceManager.GetString("ConfigString1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConfigString2() As String
            Get
                Return ResourceManager.GetString("ConfigString2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConfigString3() As String
            Get
                Return ResourceManager.GetString("ConfigString3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LapDeleteString1() As String
            Get
                Return ResourceManager.GetString("LapDeleteString1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LapDeleteString2() As String
            Get
                Return ResourceManager.GetString("LapDeleteString2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MainString2() As String
            Get
                Return ResourceManager.GetString("MainString2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MainString4() As String
            Get
                Return ResourceManager.GetString("MainString4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MainString5() As String
            Get
                Return ResourceManager.GetString("MainString5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MainString6() As String
            Get
                Return ResourceManager.GetString("MainString6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MainString7() As String
            Get
                Return ResourceManager.GetString("MainString7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MainString11() As String
            Get
                Return ResourceManager.GetString("MainString11", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MainString12() As String
            Get
                Return ResourceManager.GetString("MainString12", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
