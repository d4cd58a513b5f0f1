Imports SIC.Objects
Imports SIC.Objects.Geral
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' The program's start, its settings files, language, licence, passport and the drawing helpers the
''' screens share.
''' </summary>
Public Module Sistema

#Region " Constantes "
    ' The database layout this program is written for.
    Private Const VERSION_MAJOR As Integer = 2015
    Private Const VERSION_MINOR As Integer = 0
    Private Const VERSION_REVISION As Integer = 0
    Private Const DATABASE_XML_HEADER As String = "ALRETIA     2014    DATABASE     XML     FILE"
    Private Const DATABASE_DEFAULT As String = "AlreTia.mdb"
#End Region

#Region " Enumeradores "
    Public Enum eViewType As Byte
        NORMAL = 0
        DINAMICA = 1
        SIMPLES = 2
    End Enum
#End Region

#Region " Propriedades "
    Public ReadOnly Property Functions As New SIC.Functions.Geral
    Public Property License As SIC.Administration.AlreTia2014.License = Nothing
    Public Property Key As SIC.Administration.AlreTia2014.Key = Nothing

    ''' <summary>
    ''' The file FrmOpcoes writes: the header, then the database settings encrypted with
    ''' SIC.Functions.Sistema.Encrypt.
    ''' </summary>
    Public ReadOnly Property DATABASE_XML As String
        Get
            Return IO.Path.Combine(My.Application.Info.DirectoryPath, "Database.xml")
        End Get
    End Property

    ''' <summary>
    ''' The web service's address, from the setting ServicesUri of AlreTia.exe.config, encrypted as
    ''' its callers decrypt it.
    ''' </summary>
    Public ReadOnly Property SERVICES_URI As Integer()
        Get
            Return New SIC.Functions.Sistema().Encrypt(Configuration.ConfigurationManager.AppSettings("ServicesUri"))
        End Get
    End Property

    ''' <summary>
    ''' Kept in My.Settings.Language; setting it applies it to the running thread at once.
    ''' </summary>
    Public Property CurrentLanguage As eLanguage
        Get
            If My.Settings.Language = eLanguage.INDEFINIDO Then Return eLanguage.PORTUGUES
            Return My.Settings.Language
        End Get
        Set(ByVal value As eLanguage)
            My.Settings.Language = value
            My.Settings.Save()
            Carregar_Idioma()
        End Set
    End Property

    Private _PageSettings As Printing.PageSettings = Nothing
    ''' <summary>
    ''' The report's page, first built from the paper and margins kept in My.Settings.
    ''' Only the paper's kind is kept, and CUPS lists most papers as Custom (the first of them 0 x 0), so
    ''' a Custom kind keeps the printer's default paper.
    ''' </summary>
    Public Property PageSettings As Printing.PageSettings
        Get
            If _PageSettings Is Nothing Then
                _PageSettings = New Printing.PageSettings
                _PageSettings.Margins = New Printing.Margins(My.Settings.Left_Margin, My.Settings.Right_Margin, My.Settings.Top_Margin, My.Settings.Bottom_Margin)
                For Each Papel As Printing.PaperSize In _PageSettings.PrinterSettings.PaperSizes
                    If Papel.Kind = My.Settings.Paper AndAlso Papel.Kind <> Printing.PaperKind.Custom Then _PageSettings.PaperSize = Papel : Exit For
                Next
            End If
            Return _PageSettings
        End Get
        Set(ByVal value As Printing.PageSettings)
            _PageSettings = value
        End Set
    End Property
#End Region

#Region " Cores das categorias "
    Public ReadOnly Property Cores As New Dictionary(Of Categoria.eCor, Color) From {
        {Categoria.eCor.TODAS, Color.White}, {Categoria.eCor.NENHUMA, Color.White},
        {Categoria.eCor.AZUL, Color.FromArgb(255, 66, 133, 244)}, {Categoria.eCor.VERDE, Color.FromArgb(255, 76, 175, 80)},
        {Categoria.eCor.AMARELO, Color.FromArgb(255, 255, 214, 0)}, {Categoria.eCor.VERMELHO, Color.FromArgb(255, 229, 57, 53)},
        {Categoria.eCor.LARANJA, Color.FromArgb(255, 251, 140, 0)}, {Categoria.eCor.ROXO, Color.FromArgb(255, 142, 36, 170)}}

    Public ReadOnly Property Borders As Dictionary(Of Categoria.eCor, Color) = Tons(-60)
    Public ReadOnly Property Tiles As Dictionary(Of Categoria.eCor, Color) = Tons(0)
    Public ReadOnly Property Flags As Dictionary(Of Categoria.eCor, Image) = Bandeiras(24)
    Public ReadOnly Property Flags16 As Dictionary(Of Categoria.eCor, Image) = Bandeiras(16)

    Public Function ColorName(ByVal Cor As Categoria.eCor) As String
        Select Case Cor
            Case Categoria.eCor.TODAS : Return My.Resources.Strings.TODAS
            Case Categoria.eCor.AZUL : Return My.Resources.Strings.AZUL
            Case Categoria.eCor.VERDE : Return My.Resources.Strings.VERDE
            Case Categoria.eCor.AMARELO : Return My.Resources.Strings.AMARELO
            Case Categoria.eCor.VERMELHO : Return My.Resources.Strings.VERMELHO
            Case Categoria.eCor.LARANJA : Return My.Resources.Strings.LARANJA
            Case Categoria.eCor.ROXO : Return My.Resources.Strings.ROXO
            Case Else : Return My.Resources.Strings.NENHUMA
        End Select
    End Function

    ''' <summary>
    ''' Each colour of Cores darkened by Mudanca (0 keeps it); a category without colour stays white
    ''' with a gray border.
    ''' </summary>
    Private Function Tons(ByVal Mudanca As Integer) As Dictionary(Of Categoria.eCor, Color)
        Dim Lista As New Dictionary(Of Categoria.eCor, Color)
        For Each Item As KeyValuePair(Of Categoria.eCor, Color) In Cores
            If Item.Key <= Categoria.eCor.NENHUMA Then
                Lista.Add(Item.Key, IIf(Mudanca = 0, Color.White, Color.Gray))
            Else
                Lista.Add(Item.Key, Color.FromArgb(255, Math.Max(Item.Value.R + Mudanca, 0), Math.Max(Item.Value.G + Mudanca, 0), Math.Max(Item.Value.B + Mudanca, 0)))
            End If
        Next
        Return Lista
    End Function

    ''' <summary>
    ''' A flag of the category's colour, Tamanho pixels square; none for a category without colour.
    ''' </summary>
    Private Function Bandeiras(ByVal Tamanho As Integer) As Dictionary(Of Categoria.eCor, Image)
        Dim Lista As New Dictionary(Of Categoria.eCor, Image)
        For Each Item As KeyValuePair(Of Categoria.eCor, Color) In Cores
            Dim Bandeira As New Bitmap(Tamanho, Tamanho)
            If Item.Key > Categoria.eCor.NENHUMA Then
                Using G As Graphics = Graphics.FromImage(Bandeira)
                    G.DrawLine(Pens.DimGray, 2, 1, 2, Tamanho - 1)
                    G.FillRectangle(New SolidBrush(Item.Value), 3, 2, Tamanho - 5, Tamanho \ 2)
                End Using
            End If
            Lista.Add(Item.Key, Bandeira)
        Next
        Return Lista
    End Function
#End Region

#Region " Inicialização e banco de dados "
    ''' <summary>
    ''' Reads DATABASE_XML (writing the default one on a first start) into DatabaseInfo, checks the
    ''' database and loads the licence.
    ''' </summary>
    Public Sub Inicializar()
        Carregar_Idioma()

        If Not IO.File.Exists(DATABASE_XML) Then Criar_Database_XML()

        Try
            Dim XML As String = New SIC.Functions.Sistema().Decrypt(DATABASE_XML, DATABASE_XML_HEADER, Nothing)
            SIC.Business.Geral.DatabaseInfo = Database.OleDBDatabase.FromXML(XML, Database.eInputType.XML_STRING)
        Catch ex As Exception
            Throw New DatabaseException(My.Resources.Strings.DB_XML_ERROR)
        End Try

        Verificar_BD()
        Carregar_Licenca()
    End Sub

    ''' <summary>
    ''' Writes DATABASE_XML pointing at the database beside the program.
    ''' </summary>
    Public Sub Criar_Database_XML()
        Dim DBInfo As New Database.OleDBDatabase("Microsoft.JET.OLEDB.4.0", IO.Path.Combine(My.Application.Info.DirectoryPath, DATABASE_DEFAULT), String.Empty)

        Using BW_Binary As New IO.BinaryWriter(New IO.FileStream(DATABASE_XML, IO.FileMode.Create))
            BW_Binary.Write(DATABASE_XML_HEADER)
            For Each Val As Integer In New SIC.Functions.Sistema().Encrypt(CStr(DBInfo.ToXML()), Nothing)
                BW_Binary.Write(Val)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The database of DatabaseInfo must be an AlreTia database of this program's version: an
    ''' older one throws DatabaseOlderException, a newer one DatabaseNewerException, a missing or
    ''' foreign file DatabaseException.
    ''' </summary>
    Public Sub Verificar_BD()
        If Not IO.File.Exists(SIC.Business.Geral.DatabaseInfo.Filename) Then Throw New DatabaseException(My.Resources.Strings.DB_NOT_FOUND)

        Dim Info As SIC.Objects.Sistema = SIC.Business.Geral.Verificar_BD()
        Dim Major, Minor, Revision As Integer
        If Info.Nome <> "ALRETIA PRO" OrElse Not (Integer.TryParse(Info.Version_Major, Major) And Integer.TryParse(Info.Version_Minor, Minor) And Integer.TryParse(Info.Version_Revision, Revision)) Then
            Throw New DatabaseException(My.Resources.Strings.DB_INVALID)
        End If

        Dim Comparacao As Integer = New Version(Major, Minor, Revision).CompareTo(New Version(VERSION_MAJOR, VERSION_MINOR, VERSION_REVISION))
        If Comparacao < 0 Then Throw New DatabaseOlderException(My.Resources.Strings.DB_OLDER)
        If Comparacao > 0 Then Throw New DatabaseNewerException(My.Resources.Strings.DB_NEWER)
    End Sub
#End Region

#Region " Idioma "
    ''' <summary>
    ''' Applies CurrentLanguage to the calling thread; workers call it too.
    ''' </summary>
    Public Sub Carregar_Idioma()
        Dim Cultura As String
        Select Case CurrentLanguage
            Case eLanguage.INGLES : Cultura = "en-US"
            Case eLanguage.ESPANHOL : Cultura = "es-ES"
            Case eLanguage.TALIAN : Cultura = "it-IT"
            Case Else : Cultura = "pt-BR"
        End Select
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(Cultura)
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(Cultura)
        ' Mono gives the UI thread the default culture again once the first form has closed.
        Globalization.CultureInfo.DefaultThreadCurrentCulture = Threading.Thread.CurrentThread.CurrentCulture
        Globalization.CultureInfo.DefaultThreadCurrentUICulture = Threading.Thread.CurrentThread.CurrentUICulture
    End Sub
#End Region

#Region " Licença "
    ''' <summary>
    ''' The licence is kept in the Registro column of Sistema row 1 as "Nome|Key".
    ''' </summary>
    Public Sub Carregar_Licenca()
        License = Nothing
        Key = Nothing

        Dim Registro() As String = New SIC.Business.Sistema().GetByCodigo(1).Tables(0).Rows(0).Item("Registro").ToString.Split("|"c)
        If Registro.Length > 1 Then
            License = New SIC.Administration.AlreTia2014.License With {.Nome = Registro(0), .Key = Registro(1)}
            Key = New SIC.Administration.AlreTia2014.Key
            Key.Import(License.Key)
        End If
    End Sub

    Public Function Verificar_Licenca() As Boolean
        Return License IsNot Nothing AndAlso Key IsNot Nothing AndAlso Key.Validate()
    End Function

    ''' <summary>
    ''' Activates Key through the web service and keeps the licence it returns.
    ''' </summary>
    Public Sub Ativar_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        Dim Crypt As New SIC.Functions.Sistema
        Dim Client As New Services.SoapClient(Crypt.Decrypt(SERVICES_URI, Nothing))
        Dim Licenca As SIC.Administration.AlreTia2014.License = Client.Activate(Crypt.Decrypt(SIC.Administration.AlreTia2014.Geral.AUTH_PASSPORT, Nothing), Key.ToString)

        Dim Database As New SIC.Business.Database
        Database.CommandText = "UPDATE Sistema SET Registro=@PRM1 WHERE Codigo=@PRM2"
        Database.Create_Parameter("@PRM1", Licenca.Nome & "|" & Licenca.Key, DbType.String)
        Database.Create_Parameter("@PRM2", 1, DbType.Byte)
        Database.ExecuteNonQuery()
    End Sub
#End Region

#Region " Passaporte "
    ''' <summary>
    ''' True when a password (passport row 1) locks the program.
    ''' </summary>
    Public Function Verificar_Passaporte() As Boolean
        Return New SIC.Business.Passaporte().GetByCodigo(1).Tables(0).Rows.Count > 0
    End Function

    ''' <summary>
    ''' The access code e-mailed for a forgotten password: eight letters and digits.
    ''' </summary>
    Public Function Gerar_Codigo_Passaporte() As String
        Dim Sorteio As New Random
        Dim Codigo As String = String.Empty
        For i As Integer = 1 To 8
            Codigo &= SIC.Functions.Geral.CARACTERES(Sorteio.Next(SIC.Functions.Geral.CARACTERES.Length))
        Next
        Return Codigo
    End Function
#End Region

#Region " Medidas e imagens "
    ''' <summary>
    ''' A measure given at 96 DPI, in the screen's DPI.
    ''' </summary>
    Public Function GetMeasureDPI(ByVal Value As Single, ByVal DPI As Single) As Single
        Return Value * DPI / 96
    End Function

    ''' <summary>
    ''' A measure taken at the screen's DPI, back at 96 DPI.
    ''' </summary>
    Public Function GetMeasureInOriginalDPI(ByVal Value As Single, ByVal DPI As Single) As Single
        Return Value * 96 / DPI
    End Function

    Public Function ToImage(ByVal Bytes As Byte()) As Image
        If Bytes Is Nothing Then Return Nothing
        Return Image.FromStream(New IO.MemoryStream(Bytes))
    End Function

    Public Function ToPNGByteArray(ByVal Imagem As Image) As Byte()
        Using Stream As New IO.MemoryStream
            Imagem.Save(Stream, Imaging.ImageFormat.Png)
            Return Stream.ToArray
        End Using
    End Function

    ''' <summary>
    ''' The part of the photo that FrmAjustarFoto framed: the image scaled by Taxa percent and moved
    ''' to X, Y, cut to the frame, which is the size of the No_Photo placeholder.
    ''' </summary>
    Public Function ResizeAndCropImage(ByVal Foto As Contato.Photo) As Image
        Dim Moldura As New Bitmap(My.Resources.No_Photo.Width, My.Resources.No_Photo.Height)
        Using G As Graphics = Graphics.FromImage(Moldura)
            G.InterpolationMode = InterpolationMode.HighQualityBicubic
            G.Clear(Color.White)
            G.DrawImage(Foto.Imagem, Foto.X, Foto.Y, Foto.Imagem.Width * Foto.Taxa / 100, Foto.Imagem.Height * Foto.Taxa / 100)
        End Using
        Return Moldura
    End Function
#End Region

End Module
