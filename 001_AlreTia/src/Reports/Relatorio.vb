' Base for printed reports. It holds the data source, report type, label flags, fonts and colors,
' plus the vertical cursor Y that subclasses advance as they draw, and subclasses supply
' BeginPrint and PrintPage.
Imports System.Drawing.Printing

Namespace Reports
    Public MustInherit Class Relatorio

        ''' <summary>
        ''' In OrdemAlfabetica, BASICO prints contacts and phones only, while DETALHADO adds
        ''' identification, address and observations.
        ''' </summary>
        Enum eTipo As Byte
            BASICO = 0
            DETALHADO = 1
        End Enum

        Friend Const LARGURA_RECTANGLE = 40

#Region "ATRIBUTTES"
        Private _DataSet As DataSet = Nothing
        Private _Items As List(Of SIC.Objects.Contato)
#End Region

        'FONTS
        Friend Fonte_Titulo = New Font("Cambria", 14, FontStyle.Bold)
        Friend Fonte_Cabecalho = New Font("Arial", 11, FontStyle.Regular)
        Friend Fonte_Padrao = New Font("Arial", 10, FontStyle.Regular)
        Friend Fonte_Bold = New Font("Arial", 10, FontStyle.Bold)
        Friend Fonte_Italic = New Font("Arial", 10, FontStyle.Italic)
        Friend Fonte_Obs = New Font("Arial", 8, FontStyle.Italic)
        Friend Fonte_Small = New Font("Arial", 9, FontStyle.Regular)
        ''' <summary>
        ''' Colors for shaded rows, column titles and the letter tab, in that order.
        ''' </summary>
        Friend Background_Color As Color = Color.FromArgb(255, 230, 235, 245)
        Friend Text_Color As Color = Color.FromArgb(255, 54, 95, 145)
        Friend Background_Letra As Color = Color.FromArgb(255, 40, 60, 128)

        Public MustOverride Sub BeginPrint(ByRef sender As Object, ByRef e As PrintEventArgs)
        Public MustOverride Sub PrintPage(ByRef sender As Object, ByRef e As PrintPageEventArgs)

#Region "PROPERTIES"
        ''' <summary>
        ''' OrdemAlfabetica reads the first table of this DataSet, one row per contact phone.
        ''' </summary>
        Public Property DataSet As DataSet
            Get
                Return _DataSet
            End Get
            Set(ByVal value As DataSet)
                _DataSet = value
            End Set
        End Property

        Public Property Items As List(Of SIC.Objects.Contato)
            Get
                Return _Items
            End Get
            Set(ByVal value As List(Of SIC.Objects.Contato))
                _Items = value
            End Set
        End Property

        ''' <summary>
        ''' Vertical drawing position in page units; OrdemAlfabetica resets it on each page and adds
        ''' each drawn row's height.
        ''' </summary>
        Friend Property Y As Single = 0

        Private _Tipo As eTipo = eTipo.BASICO
        Public Property Tipo As eTipo
            Get
                Return _Tipo
            End Get
            Set(ByVal value As eTipo)
                _Tipo = value
            End Set
        End Property

        ''' <summary>
        ''' True prints the fixed CNPJ/CPF label, False the localized general label; IERG works the
        ''' same way for IE/RG.
        ''' </summary>
        Private _CNPJCPF As Boolean = True
        Public Property CNPJCPF As Boolean
            Get
                Return _CNPJCPF
            End Get
            Set(ByVal value As Boolean)
                _CNPJCPF = value
            End Set
        End Property

        Private _IERG As Boolean = True
        Public Property IERG As Boolean
            Get
                Return _IERG
            End Get
            Set(ByVal value As Boolean)
                _IERG = value
            End Set
        End Property
#End Region
    End Class
End Namespace
