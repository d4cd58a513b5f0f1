Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Class Language

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AlreTia.Language", GetType(Language).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Public Shared ReadOnly Property ABRIL() As String
            Get
                Return ResourceManager.GetString("ABRIL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ABRIR_PASTA() As String
            Get
                Return ResourceManager.GetString("ABRIR_PASTA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ABRIR_SITE() As String
            Get
                Return ResourceManager.GetString("ABRIR_SITE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ADICIONAR_TELEFONE() As String
            Get
                Return ResourceManager.GetString("ADICIONAR_TELEFONE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ADQUIRIR_LICENCA() As String
            Get
                Return ResourceManager.GetString("ADQUIRIR_LICENCA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property AGOSTO() As String
            Get
                Return ResourceManager.GetString("AGOSTO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property AJUSTAR_FOTO() As String
            Get
                Return ResourceManager.GetString("AJUSTAR_FOTO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ALTERAR_NOME_F4() As String
            Get
                Return ResourceManager.GetString("ALTERAR_NOME_F4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property AMANHA() As String
            Get
                Return ResourceManager.GetString("AMANHA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property AMARELO() As String
            Get
                Return ResourceManager.GetString("AMARELO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ANIVERSARIANTES() As String
            Get
                Return ResourceManager.GetString("ANIVERSARIANTES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ANTERIOR() As String
            Get
                Return ResourceManager.GetString("ANTERIOR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ARQUIVO() As String
            Get
                Return ResourceManager.GetString("ARQUIVO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ARQUIVOS_IMAGENS() As String
            Get
                Return ResourceManager.GetString("ARQUIVOS_IMAGENS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ARQUIVOS_TODOS() As String
            Get
                Return ResourceManager.GetString("ARQUIVOS_TODOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVADO_SUCESSO() As String
            Get
                Return ResourceManager.GetString("ATIVADO_SUCESSO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVANDO() As String
            Get
                Return ResourceManager.GetString("ATIVANDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVAR() As String
            Get
                Return ResourceManager.GetString("ATIVAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVAR_TEXTO_1() As String
            Get
                Return ResourceManager.GetString("ATIVAR_TEXTO_1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVAR_TEXTO_10() As String
            Get
                Return ResourceManager.GetString("ATIVAR_TEXTO_10", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVAR_TEXTO_11() As String
            Get
                Return ResourceManager.GetString("ATIVAR_TEXTO_11", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVAR_TEXTO_2() As String
            Get
                Return ResourceManager.GetString("ATIVAR_TEXTO_2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVAR_TEXTO_3() As String
            Get
                Return ResourceManager.GetString("ATIVAR_TEXTO_3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVAR_TEXTO_4() As String
            Get
                Return ResourceManager.GetString("ATIVAR_TEXTO_4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVAR_TEXTO_5() As String
            Get
                Return ResourceManager.GetString("ATIVAR_TEXTO_5", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVAR_TEXTO_6() As String
            Get
                Return ResourceManager.GetString("ATIVAR_TEXTO_6", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVAR_TEXTO_7() As String
            Get
                Return ResourceManager.GetString("ATIVAR_TEXTO_7", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVAR_TEXTO_8() As String
            Get
                Return ResourceManager.GetString("ATIVAR_TEXTO_8", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVAR_TEXTO_9() As String
            Get
                Return ResourceManager.GetString("ATIVAR_TEXTO_9", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ATIVO() As String
            Get
                Return ResourceManager.GetString("ATIVO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property AZUL() As String
            Get
                Return ResourceManager.GetString("AZUL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BACKUP_CRIADO() As String
            Get
                Return ResourceManager.GetString("BACKUP_CRIADO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BACKUP_RESTAURADO() As String
            Get
                Return ResourceManager.GetString("BACKUP_RESTAURADO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BACKUP_TEXTO_1() As String
            Get
                Return ResourceManager.GetString("BACKUP_TEXTO_1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BAIRRO() As String
            Get
                Return ResourceManager.GetString("BAIRRO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUAR_TEXTO_3() As String
            Get
                Return ResourceManager.GetString("BLOQUAR_TEXTO_3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEADO_TEXTO_1() As String
            Get
                Return ResourceManager.GetString("BLOQUEADO_TEXTO_1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEADO_TEXTO_2() As String
            Get
                Return ResourceManager.GetString("BLOQUEADO_TEXTO_2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEADO_TEXTO_3() As String
            Get
                Return ResourceManager.GetString("BLOQUEADO_TEXTO_3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEADO_TEXTO_4() As String
            Get
                Return ResourceManager.GetString("BLOQUEADO_TEXTO_4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEAR() As String
            Get
                Return ResourceManager.GetString("BLOQUEAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEAR_SISTEMA() As String
            Get
                Return ResourceManager.GetString("BLOQUEAR_SISTEMA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEAR_TEXTO_1() As String
            Get
                Return ResourceManager.GetString("BLOQUEAR_TEXTO_1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEAR_TEXTO_10() As String
            Get
                Return ResourceManager.GetString("BLOQUEAR_TEXTO_10", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEAR_TEXTO_2() As String
            Get
                Return ResourceManager.GetString("BLOQUEAR_TEXTO_2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEAR_TEXTO_4() As String
            Get
                Return ResourceManager.GetString("BLOQUEAR_TEXTO_4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEAR_TEXTO_5() As String
            Get
                Return ResourceManager.GetString("BLOQUEAR_TEXTO_5", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEAR_TEXTO_6() As String
            Get
                Return ResourceManager.GetString("BLOQUEAR_TEXTO_6", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEAR_TEXTO_7() As String
            Get
                Return ResourceManager.GetString("BLOQUEAR_TEXTO_7", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEAR_TEXTO_8() As String
            Get
                Return ResourceManager.GetString("BLOQUEAR_TEXTO_8", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BLOQUEAR_TEXTO_9() As String
            Get
                Return ResourceManager.GetString("BLOQUEAR_TEXTO_9", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CAMINHO_BANCO_DE_DADOS() As String
            Get
                Return ResourceManager.GetString("CAMINHO_BANCO_DE_DADOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CANCELAR() As String
            Get
                Return ResourceManager.GetString("CANCELAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CARGO() As String
            Get
                Return ResourceManager.GetString("CARGO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CARREGANDO_ITENS() As String
            Get
                Return ResourceManager.GetString("CARREGANDO_ITENS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CATEGORIA() As String
            Get
                Return ResourceManager.GetString("CATEGORIA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CATEGORIA_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("CATEGORIA_NOT_FOUND", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CATEGORIAS() As String
            Get
                Return ResourceManager.GetString("CATEGORIAS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CEP() As String
            Get
                Return ResourceManager.GetString("CEP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CHAVE_EXPIROU() As String
            Get
                Return ResourceManager.GetString("CHAVE_EXPIROU", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CHAVE_INVALIDA() As String
            Get
                Return ResourceManager.GetString("CHAVE_INVALIDA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CIDADE() As String
            Get
                Return ResourceManager.GetString("CIDADE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CNPJCPF_GERAL() As String
            Get
                Return ResourceManager.GetString("CNPJCPF_GERAL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CODIGO() As String
            Get
                Return ResourceManager.GetString("CODIGO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CODIGO_EXISTENTE() As String
            Get
                Return ResourceManager.GetString("CODIGO_EXISTENTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CODIGO_INVALIDO() As String
            Get
                Return ResourceManager.GetString("CODIGO_INVALIDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property COMPUTADOR() As String
            Get
                Return ResourceManager.GetString("COMPUTADOR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CONCLUIDO() As String
            Get
                Return ResourceManager.GetString("CONCLUIDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CONCLUIR() As String
            Get
                Return ResourceManager.GetString("CONCLUIR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CONFIGURAR_PAGINA() As String
            Get
                Return ResourceManager.GetString("CONFIGURAR_PAGINA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CONFIRMAR() As String
            Get
                Return ResourceManager.GetString("CONFIRMAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CONFIRMAR_IMPORTACAO() As String
            Get
                Return ResourceManager.GetString("CONFIRMAR_IMPORTACAO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CONFIRMAR_RESTAURACAO() As String
            Get
                Return ResourceManager.GetString("CONFIRMAR_RESTAURACAO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CONFIRME_EMAIL() As String
            Get
                Return ResourceManager.GetString("CONFIRME_EMAIL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CONFIRME_PASSAPORTE() As String
            Get
                Return ResourceManager.GetString("CONFIRME_PASSAPORTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CONTATOS() As String
            Get
                Return ResourceManager.GetString("CONTATOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property COR() As String
            Get
                Return ResourceManager.GetString("COR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CRIACAO() As String
            Get
                Return ResourceManager.GetString("CRIACAO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CRIANDO_BACKUP() As String
            Get
                Return ResourceManager.GetString("CRIANDO_BACKUP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property CRIAR_BACKUP() As String
            Get
                Return ResourceManager.GetString("CRIAR_BACKUP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DADOS_EXPORTADOS() As String
            Get
                Return ResourceManager.GetString("DADOS_EXPORTADOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DADOS_IMPORTADOS() As String
            Get
                Return ResourceManager.GetString("DADOS_IMPORTADOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DATA() As String
            Get
                Return ResourceManager.GetString("DATA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DATA_NASCIMENTO() As String
            Get
                Return ResourceManager.GetString("DATA_NASCIMENTO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DATABASE() As String
            Get
                Return ResourceManager.GetString("DATABASE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DATABASE_NOT_COMPATIBLE() As String
            Get
                Return ResourceManager.GetString("DATABASE_NOT_COMPATIBLE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DATE_FORMAT() As String
            Get
                Return ResourceManager.GetString("DATE_FORMAT", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DB_ERROR() As String
            Get
                Return ResourceManager.GetString("DB_ERROR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DB_INVALID() As String
            Get
                Return ResourceManager.GetString("DB_INVALID", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DB_NEWER() As String
            Get
                Return ResourceManager.GetString("DB_NEWER", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DB_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("DB_NOT_FOUND", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DB_OLDER() As String
            Get
                Return ResourceManager.GetString("DB_OLDER", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DB_XML_ERROR() As String
            Get
                Return ResourceManager.GetString("DB_XML_ERROR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DB_XML_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("DB_XML_NOT_FOUND", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DESCRICAO() As String
            Get
                Return ResourceManager.GetString("DESCRICAO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DETALHES() As String
            Get
                Return ResourceManager.GetString("DETALHES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DEZEMBRO() As String
            Get
                Return ResourceManager.GetString("DEZEMBRO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DIGITE_CONTATO_PESQUISAR() As String
            Get
                Return ResourceManager.GetString("DIGITE_CONTATO_PESQUISAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DIGITE_PARTE() As String
            Get
                Return ResourceManager.GetString("DIGITE_PARTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property DIGITE_PASSAPORTE() As String
            Get
                Return ResourceManager.GetString("DIGITE_PASSAPORTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EMAIL() As String
            Get
                Return ResourceManager.GetString("EMAIL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EMAIL_10_MINUTOS() As String
            Get
                Return ResourceManager.GetString("EMAIL_10_MINUTOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EMAIL_ENVIADO() As String
            Get
                Return ResourceManager.GetString("EMAIL_ENVIADO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EMAIL_INVALIDO() As String
            Get
                Return ResourceManager.GetString("EMAIL_INVALIDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EMAILS_NAO_CONFEREM() As String
            Get
                Return ResourceManager.GetString("EMAILS_NAO_CONFEREM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EMPRESA_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("EMPRESA_NOT_FOUND", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENDERECO() As String
            Get
                Return ResourceManager.GetString("ENDERECO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ENVIAR_EMAIL() As String
            Get
                Return ResourceManager.GetString("ENVIAR_EMAIL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERRO() As String
            Get
                Return ResourceManager.GetString("ERRO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERRO_IMPORTACAO() As String
            Get
                Return ResourceManager.GetString("ERRO_IMPORTACAO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERRO_INSTALACAO() As String
            Get
                Return ResourceManager.GetString("ERRO_INSTALACAO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ERROS() As String
            Get
                Return ResourceManager.GetString("ERROS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ESPANHOL() As String
            Get
                Return ResourceManager.GetString("ESPANHOL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ESPANHOL_COMPLETO() As String
            Get
                Return ResourceManager.GetString("ESPANHOL_COMPLETO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ESQUECEU_PASSAPORTE() As String
            Get
                Return ResourceManager.GetString("ESQUECEU_PASSAPORTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ESTA_SENDO_ATIVADO() As String
            Get
                Return ResourceManager.GetString("ESTA_SENDO_ATIVADO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EXCLUIR() As String
            Get
                Return ResourceManager.GetString("EXCLUIR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property EXCLUIR_PASSAPORTE() As String
            Get
                Return ResourceManager.GetString("EXCLUIR_PASSAPORTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FAVORITOS() As String
            Get
                Return ResourceManager.GetString("FAVORITOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FECHAR() As String
            Get
                Return ResourceManager.GetString("FECHAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FEVEREIRO() As String
            Get
                Return ResourceManager.GetString("FEVEREIRO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FONTE_EXTRA_GRANDE() As String
            Get
                Return ResourceManager.GetString("FONTE_EXTRA_GRANDE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FONTE_GRANDE() As String
            Get
                Return ResourceManager.GetString("FONTE_GRANDE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FONTE_PADRAO() As String
            Get
                Return ResourceManager.GetString("FONTE_PADRAO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FOTO_ERROR() As String
            Get
                Return ResourceManager.GetString("FOTO_ERROR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FOTO_SELECIONAR() As String
            Get
                Return ResourceManager.GetString("FOTO_SELECIONAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property FUNCAO_NAO_DISPONIVEL() As String
            Get
                Return ResourceManager.GetString("FUNCAO_NAO_DISPONIVEL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property GERENCIADOR_BACKUP() As String
            Get
                Return ResourceManager.GetString("GERENCIADOR_BACKUP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property HOJE() As String
            Get
                Return ResourceManager.GetString("HOJE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property HORA() As String
            Get
                Return ResourceManager.GetString("HORA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IDIOMA() As String
            Get
                Return ResourceManager.GetString("IDIOMA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IDIOMA_NAO_RECONHECIDO() As String
            Get
                Return ResourceManager.GetString("IDIOMA_NAO_RECONHECIDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IERG_GERAL() As String
            Get
                Return ResourceManager.GetString("IERG_GERAL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPORTANDO() As String
            Get
                Return ResourceManager.GetString("IMPORTANDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPORTAR() As String
            Get
                Return ResourceManager.GetString("IMPORTAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPORTAR_TEXTO_1() As String
            Get
                Return ResourceManager.GetString("IMPORTAR_TEXTO_1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPORTAR_TEXTO_2() As String
            Get
                Return ResourceManager.GetString("IMPORTAR_TEXTO_2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPORTAR_TEXTO_3() As String
            Get
                Return ResourceManager.GetString("IMPORTAR_TEXTO_3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPORTAR_TEXTO_4() As String
            Get
                Return ResourceManager.GetString("IMPORTAR_TEXTO_4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPORTAR_TEXTO_5() As String
            Get
                Return ResourceManager.GetString("IMPORTAR_TEXTO_5", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPORTAR_TEXTO_6() As String
            Get
                Return ResourceManager.GetString("IMPORTAR_TEXTO_6", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPORTAR_TEXTO_7() As String
            Get
                Return ResourceManager.GetString("IMPORTAR_TEXTO_7", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPORTAR_TEXTO_8() As String
            Get
                Return ResourceManager.GetString("IMPORTAR_TEXTO_8", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPOSSIVEL_ATIVAR() As String
            Get
                Return ResourceManager.GetString("IMPOSSIVEL_ATIVAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPOSSIVEL_ATUALIZAR_DB() As String
            Get
                Return ResourceManager.GetString("IMPOSSIVEL_ATUALIZAR_DB", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPOSSIVEL_GRAVAR_LICENCA() As String
            Get
                Return ResourceManager.GetString("IMPOSSIVEL_GRAVAR_LICENCA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPOSSIVEL_IMPORTAR() As String
            Get
                Return ResourceManager.GetString("IMPOSSIVEL_IMPORTAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPOSSIVEL_LER_LICENCA() As String
            Get
                Return ResourceManager.GetString("IMPOSSIVEL_LER_LICENCA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPRIMIR() As String
            Get
                Return ResourceManager.GetString("IMPRIMIR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPRIMIR_TEXTO_1() As String
            Get
                Return ResourceManager.GetString("IMPRIMIR_TEXTO_1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPRIMIR_TEXTO_2() As String
            Get
                Return ResourceManager.GetString("IMPRIMIR_TEXTO_2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPRIMIR_TEXTO_3() As String
            Get
                Return ResourceManager.GetString("IMPRIMIR_TEXTO_3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPRIMIR_TEXTO_4() As String
            Get
                Return ResourceManager.GetString("IMPRIMIR_TEXTO_4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPRIMIR_TEXTO_5() As String
            Get
                Return ResourceManager.GetString("IMPRIMIR_TEXTO_5", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPRIMIR_TEXTO_6() As String
            Get
                Return ResourceManager.GetString("IMPRIMIR_TEXTO_6", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPRIMIR_TEXTO_7() As String
            Get
                Return ResourceManager.GetString("IMPRIMIR_TEXTO_7", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property IMPRIMIR_TEXTO_8() As String
            Get
                Return ResourceManager.GetString("IMPRIMIR_TEXTO_8", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property INATIVO() As String
            Get
                Return ResourceManager.GetString("INATIVO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property INFORMACOES() As String
            Get
                Return ResourceManager.GetString("INFORMACOES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property INFORMATIONS_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("INFORMATIONS_NOT_FOUND", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property INFORME_AQUI_CHAVE() As String
            Get
                Return ResourceManager.GetString("INFORME_AQUI_CHAVE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property INFORME_PASSAPORTE() As String
            Get
                Return ResourceManager.GetString("INFORME_PASSAPORTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property INFORME_PASSAPORTE_ARQUIVO() As String
            Get
                Return ResourceManager.GetString("INFORME_PASSAPORTE_ARQUIVO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property INGLES() As String
            Get
                Return ResourceManager.GetString("INGLES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property INGLES_COMPLETO() As String
            Get
                Return ResourceManager.GetString("INGLES_COMPLETO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property JANEIRO() As String
            Get
                Return ResourceManager.GetString("JANEIRO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property JULHO() As String
            Get
                Return ResourceManager.GetString("JULHO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property JUNHO() As String
            Get
                Return ResourceManager.GetString("JUNHO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LARANJA() As String
            Get
                Return ResourceManager.GetString("LARANJA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LEMBRETE() As String
            Get
                Return ResourceManager.GetString("LEMBRETE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LIMPAR() As String
            Get
                Return ResourceManager.GetString("LIMPAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOCAL_INVALIDO() As String
            Get
                Return ResourceManager.GetString("LOCAL_INVALIDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOCAL_INVALIDO_RESTAURAR() As String
            Get
                Return ResourceManager.GetString("LOCAL_INVALIDO_RESTAURAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOCALIZAR() As String
            Get
                Return ResourceManager.GetString("LOCALIZAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property LOCALIZAR_F1() As String
            Get
                Return ResourceManager.GetString("LOCALIZAR_F1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MAIO() As String
            Get
                Return ResourceManager.GetString("MAIO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MARCAR_PADRAO() As String
            Get
                Return ResourceManager.GetString("MARCAR_PADRAO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MARCO() As String
            Get
                Return ResourceManager.GetString("MARCO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MOVER_TELEFONE_BAIXO() As String
            Get
                Return ResourceManager.GetString("MOVER_TELEFONE_BAIXO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property MOVER_TELEFONE_CIMA() As String
            Get
                Return ResourceManager.GetString("MOVER_TELEFONE_CIMA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NENHUMA() As String
            Get
                Return ResourceManager.GetString("NENHUMA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOME() As String
            Get
                Return ResourceManager.GetString("NOME", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOME_EXISTENTE() As String
            Get
                Return ResourceManager.GetString("NOME_EXISTENTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOME_INVALIDO() As String
            Get
                Return ResourceManager.GetString("NOME_INVALIDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NOVEMBRO() As String
            Get
                Return ResourceManager.GetString("NOVEMBRO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NUMERO() As String
            Get
                Return ResourceManager.GetString("NUMERO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NUMERO_MAX_CATEGORIAS() As String
            Get
                Return ResourceManager.GetString("NUMERO_MAX_CATEGORIAS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property NUMERO_MAX_CONTATOS() As String
            Get
                Return ResourceManager.GetString("NUMERO_MAX_CONTATOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OBSERVACOES() As String
            Get
                Return ResourceManager.GetString("OBSERVACOES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ONTEM() As String
            Get
                Return ResourceManager.GetString("ONTEM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPCOES() As String
            Get
                Return ResourceManager.GetString("OPCOES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OPCOES_TEXTO_1() As String
            Get
                Return ResourceManager.GetString("OPCOES_TEXTO_1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property OUTUBRO() As String
            Get
                Return ResourceManager.GetString("OUTUBRO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PAGINA() As String
            Get
                Return ResourceManager.GetString("PAGINA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PARA_MOVER() As String
            Get
                Return ResourceManager.GetString("PARA_MOVER", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PASSAPORTE() As String
            Get
                Return ResourceManager.GetString("PASSAPORTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PASSAPORTE_3_A_20_CARACTERES() As String
            Get
                Return ResourceManager.GetString("PASSAPORTE_3_A_20_CARACTERES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PASSAPORTE_EXCLUIDO() As String
            Get
                Return ResourceManager.GetString("PASSAPORTE_EXCLUIDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PASSAPORTE_INVALIDO() As String
            Get
                Return ResourceManager.GetString("PASSAPORTE_INVALIDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PASSAPORTE_NAO_ENCONTRADO() As String
            Get
                Return ResourceManager.GetString("PASSAPORTE_NAO_ENCONTRADO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PASSAPORTE_NAO_FORNECIDO() As String
            Get
                Return ResourceManager.GetString("PASSAPORTE_NAO_FORNECIDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PASSAPORTES_NAO_CONFEREM() As String
            Get
                Return ResourceManager.GetString("PASSAPORTES_NAO_CONFEREM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PASTA_NAO_ENCONTRADA() As String
            Get
                Return ResourceManager.GetString("PASTA_NAO_ENCONTRADA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PESQUISAR() As String
            Get
                Return ResourceManager.GetString("PESQUISAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PESSOA_FISICA() As String
            Get
                Return ResourceManager.GetString("PESSOA_FISICA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PESSOA_JURIDICA() As String
            Get
                Return ResourceManager.GetString("PESSOA_JURIDICA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PORTUGUES() As String
            Get
                Return ResourceManager.GetString("PORTUGUES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PORTUGUES_COMPLETO() As String
            Get
                Return ResourceManager.GetString("PORTUGUES_COMPLETO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PRESSIONE_ENTER() As String
            Get
                Return ResourceManager.GetString("PRESSIONE_ENTER", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PRINCIPAL() As String
            Get
                Return ResourceManager.GetString("PRINCIPAL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PROCESSANDO() As String
            Get
                Return ResourceManager.GetString("PROCESSANDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PROCURAR() As String
            Get
                Return ResourceManager.GetString("PROCURAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property PROXIMO() As String
            Get
                Return ResourceManager.GetString("PROXIMO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QUESTION_EXCLUIR() As String
            Get
                Return ResourceManager.GetString("QUESTION_EXCLUIR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QUESTION_EXCLUIR_FOTO() As String
            Get
                Return ResourceManager.GetString("QUESTION_EXCLUIR_FOTO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QUESTION_EXCLUIR_SELECIONADOS() As String
            Get
                Return ResourceManager.GetString("QUESTION_EXCLUIR_SELECIONADOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QUESTION_GRAVAR() As String
            Get
                Return ResourceManager.GetString("QUESTION_GRAVAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property QUIESTION_FOTO_SUBSTITUIR() As String
            Get
                Return ResourceManager.GetString("QUIESTION_FOTO_SUBSTITUIR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RECENTES() As String
            Get
                Return ResourceManager.GetString("RECENTES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property REDEFINIR_CONFIGURACOES() As String
            Get
                Return ResourceManager.GetString("REDEFINIR_CONFIGURACOES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property REDEFINIR_PASSAPORTE() As String
            Get
                Return ResourceManager.GetString("REDEFINIR_PASSAPORTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property REGISTRADO_PARA() As String
            Get
                Return ResourceManager.GetString("REGISTRADO_PARA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property REGISTRO_INVALID() As String
            Get
                Return ResourceManager.GetString("REGISTRO_INVALID", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property REINICIAR_SISTEMA() As String
            Get
                Return ResourceManager.GetString("REINICIAR_SISTEMA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RELATORIO_ANIVERSARIANTES() As String
            Get
                Return ResourceManager.GetString("RELATORIO_ANIVERSARIANTES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RELATORIO_BASICO() As String
            Get
                Return ResourceManager.GetString("RELATORIO_BASICO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RELATORIO_CATEGORIAS() As String
            Get
                Return ResourceManager.GetString("RELATORIO_CATEGORIAS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RELATORIO_CONTATOS() As String
            Get
                Return ResourceManager.GetString("RELATORIO_CONTATOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RELATORIO_DETALHADO() As String
            Get
                Return ResourceManager.GetString("RELATORIO_DETALHADO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RELATORIO_SELECIONADOS() As String
            Get
                Return ResourceManager.GetString("RELATORIO_SELECIONADOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RELATORIOS() As String
            Get
                Return ResourceManager.GetString("RELATORIOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property REMOVER_TELEFONE() As String
            Get
                Return ResourceManager.GetString("REMOVER_TELEFONE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RESTAURACAO() As String
            Get
                Return ResourceManager.GetString("RESTAURACAO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RESTAURANDO_BACKUP() As String
            Get
                Return ResourceManager.GetString("RESTAURANDO_BACKUP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RESTAURAR_BACKUP() As String
            Get
                Return ResourceManager.GetString("RESTAURAR_BACKUP", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property RESTAURAR_PADROES() As String
            Get
                Return ResourceManager.GetString("RESTAURAR_PADROES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ROXO() As String
            Get
                Return ResourceManager.GetString("ROXO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SAIR() As String
            Get
                Return ResourceManager.GetString("SAIR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SEM_CATEGORIA() As String
            Get
                Return ResourceManager.GetString("SEM_CATEGORIA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SEM_PERMISSOES_EDITAR() As String
            Get
                Return ResourceManager.GetString("SEM_PERMISSOES_EDITAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SEM_PERMISSOES_EXCLUIR() As String
            Get
                Return ResourceManager.GetString("SEM_PERMISSOES_EXCLUIR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SEM_PERMISSOES_INSERIR() As String
            Get
                Return ResourceManager.GetString("SEM_PERMISSOES_INSERIR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SEM_PERMISSOES_LER() As String
            Get
                Return ResourceManager.GetString("SEM_PERMISSOES_LER", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SEM_RESULTADOS() As String
            Get
                Return ResourceManager.GetString("SEM_RESULTADOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SETEMBRO() As String
            Get
                Return ResourceManager.GetString("SETEMBRO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SISTEMA_ATUALIZADO() As String
            Get
                Return ResourceManager.GetString("SISTEMA_ATUALIZADO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SISTEMA_BLOQUEADO() As String
            Get
                Return ResourceManager.GetString("SISTEMA_BLOQUEADO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SITE() As String
            Get
                Return ResourceManager.GetString("SITE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SOBRE() As String
            Get
                Return ResourceManager.GetString("SOBRE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SOLICITAR_APENAS_EDICAO() As String
            Get
                Return ResourceManager.GetString("SOLICITAR_APENAS_EDICAO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property SOMENTE_LEITURA() As String
            Get
                Return ResourceManager.GetString("SOMENTE_LEITURA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STATUS() As String
            Get
                Return ResourceManager.GetString("STATUS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STATUS_EDITAR() As String
            Get
                Return ResourceManager.GetString("STATUS_EDITAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STATUS_ERROR() As String
            Get
                Return ResourceManager.GetString("STATUS_ERROR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STATUS_EXCLUINDO() As String
            Get
                Return ResourceManager.GetString("STATUS_EXCLUINDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STATUS_GRAVANDO() As String
            Get
                Return ResourceManager.GetString("STATUS_GRAVANDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STATUS_INSERIR() As String
            Get
                Return ResourceManager.GetString("STATUS_INSERIR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STATUS_LENDO() As String
            Get
                Return ResourceManager.GetString("STATUS_LENDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STATUS_LOCALIZANDO() As String
            Get
                Return ResourceManager.GetString("STATUS_LOCALIZANDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STATUS_LOCALIZAR() As String
            Get
                Return ResourceManager.GetString("STATUS_LOCALIZAR", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property STATUS_PRONTO() As String
            Get
                Return ResourceManager.GetString("STATUS_PRONTO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TALIAN() As String
            Get
                Return ResourceManager.GetString("TALIAN", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TALIAN_COMPLETO() As String
            Get
                Return ResourceManager.GetString("TALIAN_COMPLETO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TAMANHO_FONTE() As String
            Get
                Return ResourceManager.GetString("TAMANHO_FONTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TELEFONE() As String
            Get
                Return ResourceManager.GetString("TELEFONE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TELEFONE_EXISTENTE() As String
            Get
                Return ResourceManager.GetString("TELEFONE_EXISTENTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TELEFONE_INVALIDO() As String
            Get
                Return ResourceManager.GetString("TELEFONE_INVALIDO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TENTAR_NOVAMENTE() As String
            Get
                Return ResourceManager.GetString("TENTAR_NOVAMENTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIPO() As String
            Get
                Return ResourceManager.GetString("TIPO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TIPO_PESSOA() As String
            Get
                Return ResourceManager.GetString("TIPO_PESSOA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TODAS() As String
            Get
                Return ResourceManager.GetString("TODAS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property TODOS() As String
            Get
                Return ResourceManager.GetString("TODOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property UF() As String
            Get
                Return ResourceManager.GetString("UF", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property UTILIZE_OS_CONTROLES() As String
            Get
                Return ResourceManager.GetString("UTILIZE_OS_CONTROLES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VERDE() As String
            Get
                Return ResourceManager.GetString("VERDE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VERMELHO() As String
            Get
                Return ResourceManager.GetString("VERMELHO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VERSAO() As String
            Get
                Return ResourceManager.GetString("VERSAO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VERSAO_NAO_RECONHECIDA() As String
            Get
                Return ResourceManager.GetString("VERSAO_NAO_RECONHECIDA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VERSAO_REGISTRADA() As String
            Get
                Return ResourceManager.GetString("VERSAO_REGISTRADA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VERSAO_TESTES() As String
            Get
                Return ResourceManager.GetString("VERSAO_TESTES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VISUALIZACAO_CONTATOS() As String
            Get
                Return ResourceManager.GetString("VISUALIZACAO_CONTATOS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VISUALIZACAO_DINAMICA() As String
            Get
                Return ResourceManager.GetString("VISUALIZACAO_DINAMICA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VISUALIZACAO_PADRAO() As String
            Get
                Return ResourceManager.GetString("VISUALIZACAO_PADRAO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VISUALIZACAO_SIMPLES() As String
            Get
                Return ResourceManager.GetString("VISUALIZACAO_SIMPLES", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VISUALIZAR_CONTATO() As String
            Get
                Return ResourceManager.GetString("VISUALIZAR_CONTATO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VOLTAR() As String
            Get
                Return ResourceManager.GetString("VOLTAR", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
