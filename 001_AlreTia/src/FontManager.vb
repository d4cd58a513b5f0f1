Imports System.Windows
Imports System.Windows.Controls

Public NotInheritable Class FontManager
    Private Sub New()
    End Sub


#Region "Fonts"
    ''' <summary>
    ''' Built once on first use, then the same cached list is returned. Order is normal, large,
    ''' extra large.
    ''' </summary>
    Public Shared ReadOnly Property Fonts() As IEnumerable(Of Font)
        Get
            If _Fonts IsNot Nothing Then
                Return _Fonts
            End If

            Dim fontNames As String() = {"Fonts", "LargeFonts", "ExtraLargeFonts"}

            _Fonts = New List(Of Font)(fontNames.Length)

            For Each fontName As String In fontNames
                _Fonts.Add( _
                    New Font(fontName, New Uri(String.Format("pack://application:,,,/AlreTia;component/Styles/{0}.xaml", fontName))))
            Next fontName

            Return _Fonts
        End Get
    End Property

    ''' <summary>
    ''' Returns False and leaves the list unchanged when a font with that name already exists,
    ''' ignoring case.
    ''' </summary>
    Public Shared Function AddFont(ByVal name As String, ByVal resourceAddress As Uri) As Boolean
        If name Is Nothing Then
            Throw New ArgumentNullException("name")
        End If

        If resourceAddress Is Nothing Then
            Throw New ArgumentNullException("resourceAddress")
        End If


        ' GetFont reads Fonts, which builds _Fonts, so _Fonts is never Nothing by the Add below.
        If GetFont(name) IsNot Nothing Then
            Return False
        End If

        _Fonts.Add(New Font(name, resourceAddress))

        Return True
    End Function

    Public Shared Function GetFont(ByVal fontName As String) As Font
        If fontName Is Nothing Then
            Throw New ArgumentNullException("fontName")
        End If

        ' Name matching ignores case, so "largefonts" finds "LargeFonts". The first match wins.
        Return Fonts.FirstOrDefault(Function(x) x.Name.Equals(fontName, StringComparison.InvariantCultureIgnoreCase))
    End Function

    Public Shared Function GetFont(ByVal resources As ResourceDictionary) As Font
        If resources Is Nothing Then
            Throw New ArgumentNullException("resources")
        End If

        Dim resultFont As Font
        ' A registered font matches on Source host and path only.
        Dim detectedFont As Font = Fonts.FirstOrDefault(Function(x) AreResourceDictionarySourcesEqual(x.Resources.Source, resources.Source))

        If detectedFont IsNot Nothing Then
            resultFont = detectedFont
        Else
            ' A dictionary without Source counts as a font only when it holds all three size keys.
            ' A dictionary with an unregistered Source yields Nothing, whatever keys it has.
            If resources.Source Is Nothing AndAlso IsFontDictionary(resources) Then
                'Create a new instance of font
                'Return new font with passed resource
                resultFont = New Font() With { _
                    .Name = "Runtime font", _
                    .Resources = resources _
                }
            Else
                resultFont = Nothing
            End If
        End If

        Return resultFont
    End Function

    ''' <summary>
    ''' True only when every listed key is present as a string key, matched case-sensitively. An
    ''' empty dictionary gives False.
    ''' </summary>
    Public Shared Function IsFontDictionary(ByVal resources As ResourceDictionary) As Boolean
        If resources Is Nothing Then
            Throw New ArgumentNullException("resources")
        End If

        Dim keysThatShouldBePresentInEveryFont As New List(Of String)(New String() {"DefaultFontSize", _
                                                                                    "SmallFontSize", _
                                                                                    "TitleFontSize"})

        For Each item As String In keysThatShouldBePresentInEveryFont
            Dim tempItem As String = item
            If Not resources.Keys.Cast(Of Object)().Select(Function(resourceKey) TryCast(resourceKey, String)).Any(Function(keyAsString) String.Equals(keyAsString, tempItem)) Then
                Return False
            End If
        Next item

        Return True
    End Function

    Public Shared Function GetResourceFromAppStyle(ByVal window As Window, ByVal key As String) As Object
        ' With no window only the application is checked. A window check already falls back to the
        ' application's resources.
        Dim detectedFont As Font = If(window IsNot Nothing, DetectAppFont(window), DetectAppFont(System.Windows.Application.Current))
        If detectedFont Is Nothing AndAlso window IsNot Nothing Then
            detectedFont = DetectAppFont(System.Windows.Application.Current)
        End If

        ' Returns Nothing when no font is found or the key is missing from it.
        Return If(detectedFont Is Nothing, Nothing, detectedFont.Resources(key))
    End Function
#End Region

    <System.Security.SecurityCritical> _
    Public Shared Sub ChangeFont(ByVal app As Application, ByVal newFont As Font)
        If app Is Nothing Then
            Throw New ArgumentNullException("app")
        End If

        Dim oldFont As Font = DetectAppFont(app)
        ChangeFont(app.Resources, oldFont, newFont)
    End Sub

    <System.Security.SecurityCritical> _
    Public Shared Sub ChangeFont(ByVal window As Window, ByVal newFont As Font)
        If window Is Nothing Then
            Throw New ArgumentNullException("window")
        End If

        ' oldFont may come from the application's resources while the swap targets
        ' window.Resources. Then the merged lookup below finds nothing.
        Dim oldFont As Font = DetectAppFont(window)
        ChangeFont(window.Resources, oldFont, newFont)
    End Sub

    <System.Security.SecurityCritical> _
    Private Shared Sub ChangeFont(ByVal resources As ResourceDictionary, ByVal oldFont As Font, ByVal newFont As Font)

        Dim fontChangedFlag As Boolean = False
        If oldFont IsNot Nothing Then
            ' Reapplying the active font changes nothing and raises no event.
            If oldFont.Name <> newFont.Name Then
                ' Only direct merged dictionaries are searched, with exact Uri equality, or by
                ' reference when the font has no Source. A font
                ' nested deeper is left in place and no event fires.
                Dim oldFontResourceDictionary As ResourceDictionary = resources.MergedDictionaries.FirstOrDefault(Function(d) If(oldFont.Resources.Source Is Nothing, d Is oldFont.Resources, d.Source = oldFont.Resources.Source))
                If oldFontResourceDictionary IsNot Nothing Then
                    '// The currently active font is a merged dictionary
                    '// We must add the new font merged dictionary and remove the current one
                    resources.MergedDictionaries.Add(newFont.Resources)
                    resources.MergedDictionaries.Remove(oldFontResourceDictionary)
                    fontChangedFlag = True
                ElseIf oldFont.Resources Is resources Then
                    '// The font keys were copied into these resources, so copy the new ones over them
                    ChangeFont(resources, newFont)
                    fontChangedFlag = True
                End If
            End If
        Else
            '// No font was configured manually, so the current theme sets the font.
            '// This forces the replacement of the theme specific font.
            ChangeFont(resources, newFont)
            fontChangedFlag = True
        End If

        If fontChangedFlag Then
            OnFontChanged(newFont)
        End If
    End Sub

    ''' <summary>
    ''' Copies the resources of the default fonts and of the given font
    ''' into the given <see cref="ResourceDictionary"/>.
    ''' </summary>
    ''' <param name="resources">The application's resources.</param>
    ''' <param name="newFont">The font to apply.</param>
    <System.Security.SecurityCritical> _
    Public Shared Sub ChangeFont(ByVal resources As ResourceDictionary, ByVal newFont As Font)

        If resources Is Nothing Then
            Throw New ArgumentNullException("resources")
        End If

        ' The normal Fonts.xaml goes in first, so keys the new font lacks fall back to normal
        ' sizes. The new font's entries then overwrite shared keys.
        ApplyResourceDictionary(New ResourceDictionary() With {
            .Source = New Uri("pack://application:,,,/AlreTia;component/Styles/Fonts.xaml")
        }, resources)
        ApplyResourceDictionary(newFont.Resources, resources)
    End Sub

    <System.Security.SecurityCritical> _
    Private Shared Sub ApplyResourceDictionary(ByVal newRD As ResourceDictionary, ByVal oldRD As ResourceDictionary)
        oldRD.BeginInit()
        Dim enumerator As IDictionaryEnumerator = newRD.GetEnumerator()
        While enumerator.MoveNext()
            Dim entry As DictionaryEntry = enumerator.Current
            ' Add throws on an existing key, so a present key is removed and re-added with the new
            ' value.
            If oldRD.Contains(entry.Key) Then
                oldRD.Remove(entry.Key)
            End If
            oldRD.Add(entry.Key, entry.Value)
        End While
        oldRD.EndInit()
    End Sub

    ''' <summary>
    ''' Tries to detect the currently active font.
    ''' It is necessary to fonts are merged dictionaries.
    ''' </summary>
    ''' <returns>Returns the found font or null.</returns>
    Public Shared Function DetectAppFont() As Font
        Dim detectedFont As Font
        Try
            ' A Nothing MainWindow makes the window overload throw, and the application resources
            ' are used instead.
            detectedFont = DetectAppFont(System.Windows.Application.Current.MainWindow)
        Catch ex As Exception
            detectedFont = DetectAppFont(System.Windows.Application.Current)
        End Try
        Return detectedFont
    End Function

    ''' <summary>
    ''' Tries to detect the currently active font.
    ''' It is necessary to fonts are merged dictionaries.
    ''' </summary>
    ''' <param name="window">The window whose resources are used.</param>
    ''' <returns>Returns the found font or null.</returns>
    Public Shared Function DetectAppFont(ByVal window As Window) As Font

        If window Is Nothing Then
            Throw New ArgumentNullException("window")
        End If

        Dim detectedFont As Font = DetectAppFont(window.Resources)

        If detectedFont Is Nothing Then
            detectedFont = DetectAppFont(System.Windows.Application.Current.Resources)
        End If

        Return detectedFont
    End Function

    ''' <summary>
    ''' Tries to detect the currently active font.
    ''' It is necessary to fonts are merged dictionaries.
    ''' </summary>
    ''' <param name="app">The application whose resources are used.</param>
    ''' <returns>Returns the found font or null.</returns>
    Public Shared Function DetectAppFont(ByVal app As Application) As Font

        If app Is Nothing Then
            Throw New ArgumentNullException("app")
        End If

        Return DetectAppFont(app.Resources)
    End Function

    Private Shared Function DetectAppFont(ByVal resources As ResourceDictionary) As Font
        If resources Is Nothing Then
            Throw New ArgumentNullException("resources")
        End If

        Dim detectedFont As Font = Nothing

        If GetFontFromResources(resources, detectedFont) Then
            Return detectedFont
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Depth-first search: the dictionary itself, then each merged dictionary in order. The first
    ''' hit wins, and detectedFont is untouched when False.
    ''' </summary>
    Friend Shared Function GetFontFromResources(ByVal dict As ResourceDictionary, ByRef detectedFont As Font) As Boolean
        '// Check whether the dictionary itself has a font merged dictionary
        Dim f As Font = GetFont(dict)
        If f IsNot Nothing Then
            detectedFont = f
            Return True
        Else
            '// Check all merged dictionaries for a font
            For Each d As ResourceDictionary In dict.MergedDictionaries
                If GetFontFromResources(d, detectedFont) Then
                    Return True
                End If
            Next d
        End If

        Return False
    End Function

    ''' <summary>
    ''' Stores the available fonts.
    ''' </summary>
    Private Shared _Fonts As IList(Of Font)

    ''' <summary>
    ''' Occurs when the font changed.
    ''' </summary>
    Public Shared Event IsFontChanged As EventHandler(Of OnFontChangedEventArgs)

    ''' <summary>
    ''' Invokes the <see cref="IsFontChanged"/> event safely.
    ''' </summary>
    ''' <param name="newFont">The selected font.</param>
    <System.Security.SecurityCritical> _
    Private Shared Sub OnFontChanged(ByVal newFont As Font)
        ' The sender is always the current Application, even when a window's resources changed.
        RaiseEvent IsFontChanged(System.Windows.Application.Current, New OnFontChangedEventArgs() With {
            .Font = newFont
        })
    End Sub

    Private Shared Function AreResourceDictionarySourcesEqual(ByVal first As Uri, ByVal second As Uri) As Boolean
        ' Only host and path are compared, ignoring case, so ".../Styles/LargeFonts.xaml" equals
        ' ".../styles/largefonts.xaml". Query and fragment are ignored.
        Return Uri.Compare(first, second, UriComponents.Host Or UriComponents.Path, UriFormat.SafeUnescaped, StringComparison.InvariantCultureIgnoreCase) = 0
    End Function
End Class
