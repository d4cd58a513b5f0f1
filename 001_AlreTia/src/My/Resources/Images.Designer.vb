Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Clase de recurso fuertemente tipado, para buscar cadenas traducidas, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Images
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Devuelve la instancia de ResourceManager almacenada en caché utilizada por esta clase.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AlreTia.Images", GetType(Images).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Reemplaza la propiedad CurrentUICulture del subproceso actual para todas las
        '''  búsquedas de recursos mediante esta clase de recurso fuertemente tipado.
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
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property background_letras() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("background_letras", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property background_letras_bottom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("background_letras_bottom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property background_letras_top() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("background_letras_top", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property bloquear() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bloquear", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property bloquear_focus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bloquear_focus", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_bottom_backup() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_bottom_backup", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_bottom_importar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_bottom_importar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_bottom_imprimir() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_bottom_imprimir", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_bottom_normal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_bottom_normal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_bottom_visualizar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_bottom_visualizar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_aniversariantes() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_aniversariantes", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_aniversariantes_contatos() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_aniversariantes_contatos", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_aniversariantes_favoritos() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_aniversariantes_favoritos", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_aniversariantes_historico() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_aniversariantes_historico", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_contatos() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_contatos", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_contatos_aniversariantes() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_contatos_aniversariantes", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_contatos_favoritos() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_contatos_favoritos", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_contatos_historico() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_contatos_historico", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_favoritos() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_favoritos", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_favoritos_aniversariantes() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_favoritos_aniversariantes", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_favoritos_contatos() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_favoritos_contatos", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_favoritos_historico() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_favoritos_historico", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_historico() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_historico", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_historico_aniversariantes() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_historico_aniversariantes", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_historico_contatos() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_historico_contatos", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_historico_favoritos() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_historico_favoritos", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property buttons_top_normal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buttons_top_normal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property categorias() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("categorias", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property categorias_focus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("categorias_focus", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property contatos() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("contatos", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property contatos_focus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("contatos_focus", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property opcoes() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("opcoes", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property opcoes_focus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("opcoes_focus", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property sair() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sair", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property sair_focus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sair_focus", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property separator() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("separator", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property sobre() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sobre", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property sobre_focus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sobre_focus", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso localizado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property status_bar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("status_bar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Class
End Namespace
