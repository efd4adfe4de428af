Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  一个强类型的资源类，用于查找本地化的字符串等。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  返回此类使用的缓存的 ResourceManager 实例。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("PierForm.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  使用此强类型资源类，为所有资源查找
        '''  重写当前线程的 CurrentUICulture 属性。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  The resource table is gone (no .resx): each string is a placeholder made from its name.
        '''</summary>
        Friend ReadOnly Property str6 As String = "str6"
        Friend ReadOnly Property str7 As String = "str7"
        Friend ReadOnly Property str8 As String = "str8"
        Friend ReadOnly Property str9 As String = "str9"
        Friend ReadOnly Property str10 As String = "str10"
        Friend ReadOnly Property str11 As String = "str11"
        Friend ReadOnly Property str12 As String = "str12"
        Friend ReadOnly Property str13 As String = "str13"
        Friend ReadOnly Property str14 As String = "str14"
        Friend ReadOnly Property str15 As String = "str15"
        Friend ReadOnly Property str16 As String = "str16"
        Friend ReadOnly Property str17 As String = "str17"
        Friend ReadOnly Property str18 As String = "str18"
        Friend ReadOnly Property str19 As String = "str19"
        Friend ReadOnly Property str20 As String = "str20"
        Friend ReadOnly Property str21 As String = "str21"
        Friend ReadOnly Property str22 As String = "str22"
        Friend ReadOnly Property str23 As String = "str23"
        Friend ReadOnly Property str24 As String = "str24"
        Friend ReadOnly Property str25 As String = "str25"
        Friend ReadOnly Property str26 As String = "str26"
        Friend ReadOnly Property str40 As String = "str40"
        Friend ReadOnly Property str42 As String = "str42"
        Friend ReadOnly Property str43 As String = "str43"
        Friend ReadOnly Property str44 As String = "str44"
    End Module
End Namespace
