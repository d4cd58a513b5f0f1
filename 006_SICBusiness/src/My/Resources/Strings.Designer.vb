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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SIC.Business.Strings", GetType(Strings).Assembly)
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

        Friend Shared ReadOnly Property CATEGORIA_INATIVA() As String
            Get
                Return ResourceManager.GetString("CATEGORIA_INATIVA", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CATEGORIA_NAO_ENCONTRADA() As String
            Get
                Return ResourceManager.GetString("CATEGORIA_NAO_ENCONTRADA", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CNPJ_INVALIDO() As String
            Get
                Return ResourceManager.GetString("CNPJ_INVALIDO", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CODIGO_EXISTENTE() As String
            Get
                Return ResourceManager.GetString("CODIGO_EXISTENTE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CODIGO_INVALIDO() As String
            Get
                Return ResourceManager.GetString("CODIGO_INVALIDO", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CPF_INVALIDO() As String
            Get
                Return ResourceManager.GetString("CPF_INVALIDO", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DATA_NASCIMENTO_INVALIDA() As String
            Get
                Return ResourceManager.GetString("DATA_NASCIMENTO_INVALIDA", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DB_INVALID() As String
            Get
                Return ResourceManager.GetString("DB_INVALID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ERROS() As String
            Get
                Return ResourceManager.GetString("ERROS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LEMBRETE_INVALIDO() As String
            Get
                Return ResourceManager.GetString("LEMBRETE_INVALIDO", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NOME_EXISTENTE() As String
            Get
                Return ResourceManager.GetString("NOME_EXISTENTE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NOME_INVALIDO() As String
            Get
                Return ResourceManager.GetString("NOME_INVALIDO", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PASSAPORTE_INVALIDO() As String
            Get
                Return ResourceManager.GetString("PASSAPORTE_INVALIDO", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SEM_CATEGORIA() As String
            Get
                Return ResourceManager.GetString("SEM_CATEGORIA", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SEM_TELEFONES() As String
            Get
                Return ResourceManager.GetString("SEM_TELEFONES", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
