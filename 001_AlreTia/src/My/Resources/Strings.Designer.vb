Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Strings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AlreTia.Strings", GetType(Strings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property AMANHA() As String
            Get
                Return ResourceManager.GetString("AMANHA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AMARELO() As String
            Get
                Return ResourceManager.GetString("AMARELO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ARQUIVOS_IMAGENS() As String
            Get
                Return ResourceManager.GetString("ARQUIVOS_IMAGENS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ARQUIVOS_TODOS() As String
            Get
                Return ResourceManager.GetString("ARQUIVOS_TODOS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ATIVAR() As String
            Get
                Return ResourceManager.GetString("ATIVAR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ATIVO() As String
            Get
                Return ResourceManager.GetString("ATIVO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AZUL() As String
            Get
                Return ResourceManager.GetString("AZUL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BACKUP_CRIADO() As String
            Get
                Return ResourceManager.GetString("BACKUP_CRIADO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BACKUP_RESTAURADO() As String
            Get
                Return ResourceManager.GetString("BACKUP_RESTAURADO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BLOQUEAR() As String
            Get
                Return ResourceManager.GetString("BLOQUEAR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CARREGANDO_ITENS() As String
            Get
                Return ResourceManager.GetString("CARREGANDO_ITENS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CATEGORIA() As String
            Get
                Return ResourceManager.GetString("CATEGORIA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CATEGORIA_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("CATEGORIA_NOT_FOUND", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CATEGORIAS() As String
            Get
                Return ResourceManager.GetString("CATEGORIAS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CHAVE_EXPIROU() As String
            Get
                Return ResourceManager.GetString("CHAVE_EXPIROU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CHAVE_INVALIDA() As String
            Get
                Return ResourceManager.GetString("CHAVE_INVALIDA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CNPJCPF_GERAL() As String
            Get
                Return ResourceManager.GetString("CNPJCPF_GERAL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CODIGO() As String
            Get
                Return ResourceManager.GetString("CODIGO", resourceCulture)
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
        
        Friend Shared ReadOnly Property CONCLUIR() As String
            Get
                Return ResourceManager.GetString("CONCLUIR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CONFIRMAR_IMPORTACAO() As String
            Get
                Return ResourceManager.GetString("CONFIRMAR_IMPORTACAO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CONFIRMAR_RESTAURACAO() As String
            Get
                Return ResourceManager.GetString("CONFIRMAR_RESTAURACAO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CONTATOS() As String
            Get
                Return ResourceManager.GetString("CONTATOS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property COR() As String
            Get
                Return ResourceManager.GetString("COR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CRIACAO() As String
            Get
                Return ResourceManager.GetString("CRIACAO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CRIANDO_BACKUP() As String
            Get
                Return ResourceManager.GetString("CRIANDO_BACKUP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DADOS_IMPORTADOS() As String
            Get
                Return ResourceManager.GetString("DADOS_IMPORTADOS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DATA_NASCIMENTO() As String
            Get
                Return ResourceManager.GetString("DATA_NASCIMENTO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DATABASE() As String
            Get
                Return ResourceManager.GetString("DATABASE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DATABASE_NOT_COMPATIBLE() As String
            Get
                Return ResourceManager.GetString("DATABASE_NOT_COMPATIBLE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DATE_FORMAT() As String
            Get
                Return ResourceManager.GetString("DATE_FORMAT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DB_ERROR() As String
            Get
                Return ResourceManager.GetString("DB_ERROR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DB_INVALID() As String
            Get
                Return ResourceManager.GetString("DB_INVALID", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DB_NEWER() As String
            Get
                Return ResourceManager.GetString("DB_NEWER", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DB_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("DB_NOT_FOUND", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DB_OLDER() As String
            Get
                Return ResourceManager.GetString("DB_OLDER", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DB_XML_ERROR() As String
            Get
                Return ResourceManager.GetString("DB_XML_ERROR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DB_XML_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("DB_XML_NOT_FOUND", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DESCRICAO() As String
            Get
                Return ResourceManager.GetString("DESCRICAO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DIGITE_CONTATO_PESQUISAR() As String
            Get
                Return ResourceManager.GetString("DIGITE_CONTATO_PESQUISAR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DIGITE_PASSAPORTE() As String
            Get
                Return ResourceManager.GetString("DIGITE_PASSAPORTE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EMAIL() As String
            Get
                Return ResourceManager.GetString("EMAIL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EMAIL_10_MINUTOS() As String
            Get
                Return ResourceManager.GetString("EMAIL_10_MINUTOS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EMAIL_ENVIADO() As String
            Get
                Return ResourceManager.GetString("EMAIL_ENVIADO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EMAIL_INVALIDO() As String
            Get
                Return ResourceManager.GetString("EMAIL_INVALIDO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EMAILS_NAO_CONFEREM() As String
            Get
                Return ResourceManager.GetString("EMAILS_NAO_CONFEREM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EMPRESA_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("EMPRESA_NOT_FOUND", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERRO_IMPORTACAO() As String
            Get
                Return ResourceManager.GetString("ERRO_IMPORTACAO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERRO_INSTALACAO() As String
            Get
                Return ResourceManager.GetString("ERRO_INSTALACAO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERROS() As String
            Get
                Return ResourceManager.GetString("ERROS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ESPANHOL() As String
            Get
                Return ResourceManager.GetString("ESPANHOL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ESPANHOL_COMPLETO() As String
            Get
                Return ResourceManager.GetString("ESPANHOL_COMPLETO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FOTO_ERROR() As String
            Get
                Return ResourceManager.GetString("FOTO_ERROR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FOTO_SELECIONAR() As String
            Get
                Return ResourceManager.GetString("FOTO_SELECIONAR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FUNCAO_NAO_DISPONIVEL() As String
            Get
                Return ResourceManager.GetString("FUNCAO_NAO_DISPONIVEL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HOJE() As String
            Get
                Return ResourceManager.GetString("HOJE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IDIOMA_NAO_RECONHECIDO() As String
            Get
                Return ResourceManager.GetString("IDIOMA_NAO_RECONHECIDO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IERG_GERAL() As String
            Get
                Return ResourceManager.GetString("IERG_GERAL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IMPORTANDO() As String
            Get
                Return ResourceManager.GetString("IMPORTANDO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IMPOSSIVEL_ATUALIZAR_DB() As String
            Get
                Return ResourceManager.GetString("IMPOSSIVEL_ATUALIZAR_DB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IMPOSSIVEL_GRAVAR_LICENCA() As String
            Get
                Return ResourceManager.GetString("IMPOSSIVEL_GRAVAR_LICENCA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IMPOSSIVEL_IMPORTAR() As String
            Get
                Return ResourceManager.GetString("IMPOSSIVEL_IMPORTAR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IMPOSSIVEL_LER_LICENCA() As String
            Get
                Return ResourceManager.GetString("IMPOSSIVEL_LER_LICENCA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property INATIVO() As String
            Get
                Return ResourceManager.GetString("INATIVO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property INFORMACOES() As String
            Get
                Return ResourceManager.GetString("INFORMACOES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property INFORMATIONS_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("INFORMATIONS_NOT_FOUND", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property INGLES() As String
            Get
                Return ResourceManager.GetString("INGLES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property INGLES_COMPLETO() As String
            Get
                Return ResourceManager.GetString("INGLES_COMPLETO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LARANJA() As String
            Get
                Return ResourceManager.GetString("LARANJA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LOCAL_INVALIDO() As String
            Get
                Return ResourceManager.GetString("LOCAL_INVALIDO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LOCAL_INVALIDO_RESTAURAR() As String
            Get
                Return ResourceManager.GetString("LOCAL_INVALIDO_RESTAURAR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NENHUMA() As String
            Get
                Return ResourceManager.GetString("NENHUMA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NOME() As String
            Get
                Return ResourceManager.GetString("NOME", resourceCulture)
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
        
        Friend Shared ReadOnly Property NUMERO_MAX_CATEGORIAS() As String
            Get
                Return ResourceManager.GetString("NUMERO_MAX_CATEGORIAS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NUMERO_MAX_CONTATOS() As String
            Get
                Return ResourceManager.GetString("NUMERO_MAX_CONTATOS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OBSERVACOES() As String
            Get
                Return ResourceManager.GetString("OBSERVACOES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ONTEM() As String
            Get
                Return ResourceManager.GetString("ONTEM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OPCOES() As String
            Get
                Return ResourceManager.GetString("OPCOES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PAGINA() As String
            Get
                Return ResourceManager.GetString("PAGINA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PASSAPORTE_3_A_20_CARACTERES() As String
            Get
                Return ResourceManager.GetString("PASSAPORTE_3_A_20_CARACTERES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PASSAPORTE_INVALIDO() As String
            Get
                Return ResourceManager.GetString("PASSAPORTE_INVALIDO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PASSAPORTE_NAO_ENCONTRADO() As String
            Get
                Return ResourceManager.GetString("PASSAPORTE_NAO_ENCONTRADO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PASSAPORTE_NAO_FORNECIDO() As String
            Get
                Return ResourceManager.GetString("PASSAPORTE_NAO_FORNECIDO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PASSAPORTES_NAO_CONFEREM() As String
            Get
                Return ResourceManager.GetString("PASSAPORTES_NAO_CONFEREM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PASTA_NAO_ENCONTRADA() As String
            Get
                Return ResourceManager.GetString("PASTA_NAO_ENCONTRADA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PESQUISAR() As String
            Get
                Return ResourceManager.GetString("PESQUISAR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PESSOA_FISICA() As String
            Get
                Return ResourceManager.GetString("PESSOA_FISICA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PESSOA_JURIDICA() As String
            Get
                Return ResourceManager.GetString("PESSOA_JURIDICA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PORTUGUES() As String
            Get
                Return ResourceManager.GetString("PORTUGUES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PORTUGUES_COMPLETO() As String
            Get
                Return ResourceManager.GetString("PORTUGUES_COMPLETO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PROXIMO() As String
            Get
                Return ResourceManager.GetString("PROXIMO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property QUESTION_EXCLUIR() As String
            Get
                Return ResourceManager.GetString("QUESTION_EXCLUIR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property QUESTION_EXCLUIR_FOTO() As String
            Get
                Return ResourceManager.GetString("QUESTION_EXCLUIR_FOTO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property QUESTION_EXCLUIR_SELECIONADOS() As String
            Get
                Return ResourceManager.GetString("QUESTION_EXCLUIR_SELECIONADOS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property QUESTION_GRAVAR() As String
            Get
                Return ResourceManager.GetString("QUESTION_GRAVAR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property QUIESTION_FOTO_SUBSTITUIR() As String
            Get
                Return ResourceManager.GetString("QUIESTION_FOTO_SUBSTITUIR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property REGISTRO_INVALID() As String
            Get
                Return ResourceManager.GetString("REGISTRO_INVALID", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property REINICIAR_SISTEMA() As String
            Get
                Return ResourceManager.GetString("REINICIAR_SISTEMA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RELATORIO_ANIVERSARIANTES() As String
            Get
                Return ResourceManager.GetString("RELATORIO_ANIVERSARIANTES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RELATORIO_CATEGORIAS() As String
            Get
                Return ResourceManager.GetString("RELATORIO_CATEGORIAS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RELATORIO_CONTATOS() As String
            Get
                Return ResourceManager.GetString("RELATORIO_CONTATOS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RELATORIO_SELECIONADOS() As String
            Get
                Return ResourceManager.GetString("RELATORIO_SELECIONADOS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RESTAURACAO() As String
            Get
                Return ResourceManager.GetString("RESTAURACAO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RESTAURANDO_BACKUP() As String
            Get
                Return ResourceManager.GetString("RESTAURANDO_BACKUP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ROXO() As String
            Get
                Return ResourceManager.GetString("ROXO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SAIR() As String
            Get
                Return ResourceManager.GetString("SAIR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SEM_CATEGORIA() As String
            Get
                Return ResourceManager.GetString("SEM_CATEGORIA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SEM_RESULTADOS() As String
            Get
                Return ResourceManager.GetString("SEM_RESULTADOS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SISTEMA_ATUALIZADO() As String
            Get
                Return ResourceManager.GetString("SISTEMA_ATUALIZADO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SOBRE() As String
            Get
                Return ResourceManager.GetString("SOBRE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STATUS() As String
            Get
                Return ResourceManager.GetString("STATUS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STATUS_EDITAR() As String
            Get
                Return ResourceManager.GetString("STATUS_EDITAR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STATUS_ERROR() As String
            Get
                Return ResourceManager.GetString("STATUS_ERROR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STATUS_EXCLUINDO() As String
            Get
                Return ResourceManager.GetString("STATUS_EXCLUINDO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STATUS_GRAVANDO() As String
            Get
                Return ResourceManager.GetString("STATUS_GRAVANDO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STATUS_INSERIR() As String
            Get
                Return ResourceManager.GetString("STATUS_INSERIR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STATUS_LENDO() As String
            Get
                Return ResourceManager.GetString("STATUS_LENDO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STATUS_LOCALIZANDO() As String
            Get
                Return ResourceManager.GetString("STATUS_LOCALIZANDO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STATUS_LOCALIZAR() As String
            Get
                Return ResourceManager.GetString("STATUS_LOCALIZAR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STATUS_PRONTO() As String
            Get
                Return ResourceManager.GetString("STATUS_PRONTO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TALIAN() As String
            Get
                Return ResourceManager.GetString("TALIAN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TALIAN_COMPLETO() As String
            Get
                Return ResourceManager.GetString("TALIAN_COMPLETO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TELEFONE() As String
            Get
                Return ResourceManager.GetString("TELEFONE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TELEFONE_EXISTENTE() As String
            Get
                Return ResourceManager.GetString("TELEFONE_EXISTENTE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TELEFONE_INVALIDO() As String
            Get
                Return ResourceManager.GetString("TELEFONE_INVALIDO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TENTAR_NOVAMENTE() As String
            Get
                Return ResourceManager.GetString("TENTAR_NOVAMENTE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TODAS() As String
            Get
                Return ResourceManager.GetString("TODAS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TODOS() As String
            Get
                Return ResourceManager.GetString("TODOS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VERDE() As String
            Get
                Return ResourceManager.GetString("VERDE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VERMELHO() As String
            Get
                Return ResourceManager.GetString("VERMELHO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VERSAO_NAO_RECONHECIDA() As String
            Get
                Return ResourceManager.GetString("VERSAO_NAO_RECONHECIDA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VERSAO_REGISTRADA() As String
            Get
                Return ResourceManager.GetString("VERSAO_REGISTRADA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VERSAO_TESTES() As String
            Get
                Return ResourceManager.GetString("VERSAO_TESTES", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
