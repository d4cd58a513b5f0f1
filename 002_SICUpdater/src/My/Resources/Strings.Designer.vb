Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Strings

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New
        End Sub

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SIC.Updater.Strings", GetType(Strings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property DB_INVALID() As String
            Get
                Return ResourceManager.GetString("DB_INVALID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DB_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("DB_NOT_FOUND", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IMPOSSIVEL_ATUALIZAR() As String
            Get
                Return ResourceManager.GetString("IMPOSSIVEL_ATUALIZAR", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PARAMETROS_INVALIDOS() As String
            Get
                Return ResourceManager.GetString("PARAMETROS_INVALIDOS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VERSAO_NAO_RECONHECIDA() As String
            Get
                Return ResourceManager.GetString("VERSAO_NAO_RECONHECIDA", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
