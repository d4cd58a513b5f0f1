''' <summary>
''' Holds the updater's shared settings: the title, the target version written after an upgrade, the
''' integer array that Security.Decrypt turns into the database password, and the current language.
''' Setting CurrentLanguage switches the application culture, then reapplies localized resources to
''' the open forms through Atualizar_Idioma and the recursive ApplyResources.
''' </summary>
Module Geral
    Public Const TITLE As String = "SIC.Updater 1.0.0"
    ''' <summary>
    ''' These values are written to Sistema after an upgrade, and a stored major version of 2015
    ''' counts as already up to date.
    ''' </summary>
    Public Const VERSION_MAJOR As String = "2015"
    Public Const VERSION_MINOR As String = "0"
    Public Const VERSION_REVISION As String = "0"

    Public Const DEFAULT_PROVIDER As String = "Microsoft.JET.OLEDB.4.0"
    Public Code() As Integer = {-31, 1102, 4037, 410, 1101, 7758, 2679, 3965, 2810, 3929, 2084, 3542, 3047, 3666, 2484, 3276, 3849, 3682, 2437, 3482, 3805}


    Public Security As New SIC.Functions.Sistema
    ''' <summary>
    ''' The values match the number passed as the first command-line argument.
    ''' </summary>
    Public Enum eLanguage As Byte
        PORTUGUES = 1
        INGLES = 2
        ESPANHOL = 3
        TALIAN = 4
    End Enum

    Private _CurrentLanguage As eLanguage = eLanguage.PORTUGUES
    Public Property CurrentLanguage As eLanguage
        Get
            Return _CurrentLanguage
        End Get
        Set(ByVal value As eLanguage)
            Select Case value
                Case eLanguage.PORTUGUES
                    My.Application.ChangeCulture("pt-BR")
                    My.Application.ChangeUICulture("pt-BR")
                    _CurrentLanguage = value
                Case eLanguage.INGLES
                    My.Application.ChangeCulture("en-US")
                    My.Application.ChangeUICulture("en-US")
                    _CurrentLanguage = value
                Case eLanguage.ESPANHOL
                    My.Application.ChangeCulture("es-ES")
                    My.Application.ChangeUICulture("es-ES")
                    _CurrentLanguage = value
                Case eLanguage.TALIAN
                    My.Application.ChangeCulture("it-IT")
                    My.Application.ChangeUICulture("it-IT")
                    _CurrentLanguage = value
                ' Any other value, including 0, falls back to Portuguese but leaves the culture
                ' unchanged and skips reapplying resources.
                Case Else
                    _CurrentLanguage = eLanguage.PORTUGUES
                    Exit Property
            End Select
            Atualizar_Idioma()
        End Set
    End Property

    Private Sub Atualizar_Idioma()
        For Each WForm As Object In My.Application.OpenForms
            ' A form owned by another thread stops the loop, which leaves that form and every form
            ' after it untouched.
            If WForm.InvokeRequired = True Then
                Exit Sub
            End If

            Dim Resources As New System.ComponentModel.ComponentResourceManager(WForm.GetType)
            Dim fws As FormWindowState = WForm.WindowState
            ' Resources are applied while the form is in Normal state, and the saved state is
            ' restored afterward, so a maximized or minimized form keeps its state.
            WForm.WindowState = FormWindowState.Normal
            ApplyResources(WForm, Resources)
            WForm.WindowState = fws
        Next
    End Sub

    ''' <summary>
    ''' Recurses through every child control and looks each one up by its Name in the form's single
    ''' resource manager; a form itself is looked up under the reserved "$this" key.
    ''' </summary>
    Private Sub ApplyResources(ByRef Parent As Control, ByRef Resources As System.ComponentModel.ComponentResourceManager)
        Resources.ApplyResources(Parent, If(TypeOf Parent Is Form, "$this", Parent.Name))

        For Each Ctl As Control In Parent.Controls
            ApplyResources(Ctl, Resources)
        Next
    End Sub

End Module
