' Gives the WPF project lazily created shared objects under the My namespace: the running
' Application, the Computer, User and Log helpers, and a MyWindows object with one property per
' window type. The four providers hand out their objects through ThreadSafeObjectProvider, so each
' thread that asks gets its own object, created on first use. Every window property follows one
' path. Its getter passes the backing field to Create__Instance__, which returns the stored window
' or builds a new one, and the getter stores the result back. Its setter accepts only Nothing,
' which goes through Dispose__Instance__ to clear the field, so the next read builds a fresh
' window. A thread-static table in MyWindows stops a window's own constructor from reading its
' property while that window is still being built.
#Region "Generated"

Option Strict On
Option Explicit On
Option Infer On
Imports System.Windows

Namespace My
    ''' <summary>
    ''' HideModuleName lets callers write My.Windows or My.Computer without naming MyWpfExtension in
    ''' between.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Module MyWpfExtension
        ''' <summary>
        ''' Each provider creates its object on the first GetInstance call from a thread and keeps
        ''' it for that thread, so two threads never share one Computer, User, Windows or Log object
        ''' through these properties.
        ''' </summary>
        Private s_Computer As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Devices.Computer)
        Private s_User As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.ApplicationServices.User)
        ''' <summary>
        ''' Because MyWindows comes from a per-thread provider, every window field it holds is per
        ''' thread too. A window read through My.Windows on a background thread is a separate
        ''' instance from the one on the UI thread, created by and kept for that thread.
        ''' </summary>
        Private s_Windows As New ThreadSafeObjectProvider(Of MyWindows)
        Private s_Log As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Logging.Log)
        ''' <summary>
        ''' Returns the Windows Presentation Foundation (WPF) Application object.
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Application() As AlreTia.Application
            Get
                ' Application.Current is Nothing when no WPF application is running, and then this
                ' returns Nothing. If the running application is not an AlreTia.Application, the
                ' CType throws InvalidCastException.
                Return CType(System.Windows.Application.Current, AlreTia.Application)
            End Get
        End Property
        ''' <summary>
        ''' Returns information about the host computer.
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Computer() As Global.Microsoft.VisualBasic.Devices.Computer
            Get
                ' Repeated reads on one thread return the same Computer object rather than
                ' building one per call.
                Return s_Computer.GetInstance()
            End Get
        End Property
        ''' <summary>
        ''' Returns information for the current Web user.
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property User() As Global.Microsoft.VisualBasic.ApplicationServices.User
            Get
                Return s_User.GetInstance()
            End Get
        End Property
        ''' <summary>
        ''' Returns the application Log object
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Log() As Global.Microsoft.VisualBasic.Logging.Log
            Get
                Return s_Log.GetInstance()
            End Get
        End Property
        ''' <summary>
        ''' Returns the collection of Windows (WPF Windows) defined in this project.
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Windows() As MyWindows
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                ' The first read on a thread also constructs MyWindows, which holds no windows
                ' until one of its properties is read.
                Return s_Windows.GetInstance()
            End Get
        End Property
        ''' <summary>
        ''' MyGroupCollection names the group's base type, System.Windows.Window, together with the
        ''' creation and disposal methods below that the window properties use. EditorBrowsable
        ''' Never hides the class from IntelliSense.
        ''' </summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), Global.Microsoft.VisualBasic.MyGroupCollection("System.Windows.Window", "Create__Instance__", "Dispose__Instance__", "My.MyWpfExtenstionModule.Windows")> _
        Friend NotInheritable Class MyWindows
            ''' <summary>
            ''' ThreadStatic gives each thread its own table of window types that are currently
            ''' inside their constructors, starting as Nothing. Create__Instance__ builds the table
            ''' lazily, and once built it stays for the thread, emptied again as each construction
            ''' finishes.
            ''' </summary>
            <Global.System.[ThreadStatic]()> Private Shared s_WindowBeingCreated As Global.System.Collections.Hashtable
            ''' <summary>
            ''' Returns instance unchanged when it is not Nothing, so a stored window is reused.
            ''' Otherwise it builds a new T through the parameterless constructor that the New
            ''' constraint guarantees, and the caller stores the result in its field. Nothing here
            ''' checks whether a stored window has been closed, so a closed window is still returned
            ''' as is.
            ''' </summary>
            <Global.System.Diagnostics.DebuggerHidden()> _
            Private Shared Function Create__Instance__(Of T As {New, Global.System.Windows.Window})(ByVal instance As T) As T
                If instance Is Nothing Then
                    If s_WindowBeingCreated IsNot Nothing Then
                        ' Finding T already in the table means this thread is inside T's own
                        ' constructor and has asked for T again. For example, if MainWindow's
                        ' constructor reads My.Windows.MainWindow, the field is still Nothing
                        ' because the assignment happens only after New T returns, and MainWindow
                        ' is marked. Building another T here would recurse without end, so the
                        ' call fails instead.
                        If s_WindowBeingCreated.ContainsKey(GetType(T)) Then
                            Throw New Global.System.InvalidOperationException("The window cannot be accessed via My.Windows from the Window constructor.")
                        End If
                    Else
                        ' The first creation on this thread finds no table yet.
                        s_WindowBeingCreated = New Global.System.Collections.Hashtable()
                    End If
                    ' Marking T before constructing it is what lets a nested request for the same
                    ' type be caught. A nested request for a different type is allowed: if
                    ' MainWindow's constructor reads SplashWindow, the table holds both types
                    ' until SplashWindow's constructor returns.
                    s_WindowBeingCreated.Add(GetType(T), Nothing)
                    Try
                        ' If the window's constructor throws, the exception reaches the caller and
                        ' its field stays Nothing.
                        Return New T()
                    Finally
                        ' Finally removes the mark whether the constructor finished or threw, so a
                        ' failed construction does not make every later read of that property
                        ' throw InvalidOperationException.
                        s_WindowBeingCreated.Remove(GetType(T))
                    End Try
                End If
                Return instance
            End Function

            ''' <summary>
            ''' Clears only the caller's field, which it reaches through ByRef. It does not close or
            ''' release the window, so a window still shown on screen stays open after its property
            ''' is set to Nothing.
            ''' </summary>
            <Global.System.Diagnostics.DebuggerHidden()> _
            Private Sub Dispose__Instance__(Of T As Global.System.Windows.Window)(ByRef instance As T)
                instance = Nothing
            End Sub

            ''' <summary>
            ''' A public parameterless constructor is required because ThreadSafeObjectProvider
            ''' constrains its type to New and creates MyWindows that way.
            ''' </summary>
            <Global.System.Diagnostics.DebuggerHidden()> _
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Sub New()
                MyBase.New()
            End Sub

            ''' <summary>
            ''' Equals, GetHashCode and ToString only defer to Object. They are hidden from
            ''' IntelliSense, leaving the window properties as the visible members.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Overrides Function Equals(ByVal o As Object) As Boolean
                Return MyBase.Equals(o)
            End Function

            <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Overrides Function GetHashCode() As Integer
                Return MyBase.GetHashCode
            End Function

            ''' <summary>
            ''' Friend Overloads hides Object.GetType from code in this assembly and always answers
            ''' MyWindows, the same type Object.GetType would report on this NotInheritable class.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Friend Overloads Function [GetType]() As Global.System.Type
                Return GetType(MyWindows)
            End Function

            <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Overrides Function ToString() As String
                Return MyBase.ToString
            End Function

            ''' <summary>
            ''' Reading creates the window on first use on this thread and returns that same
            ''' instance afterwards. Setting the property to Nothing clears the field so that the
            ''' next read builds a fresh window. Setting any other value that differs from the
            ''' stored one throws ArgumentException, so a caller cannot put in a window it built
            ''' itself.
            ''' </summary>
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property AjustarFotoWindow() As AjustarFotoWindow
                Get
                    ' The assignment back to the field is what caches the new window, since
                    ' Create__Instance__ itself stores nothing.
                    Me.m_AjustarFotoWindow = Create__Instance__(Me.m_AjustarFotoWindow)
                    Return Me.m_AjustarFotoWindow
                End Get
                Set(ByVal value As AjustarFotoWindow)
                    ' Comparing by reference first means that assigning the stored window to
                    ' itself, or assigning Nothing when the field is already Nothing, does nothing
                    ' and does not throw.
                    If value IsNot Me.m_AjustarFotoWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Me.m_AjustarFotoWindow)
                    End If
                End Set
            End Property
            ''' <summary>
            ''' Reading the public backing field does not trigger creation, so it returns Nothing
            ''' until the property has been read on this thread. Writing it directly skips the
            ''' setter's rule that only Nothing is accepted.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AjustarFotoWindow As AjustarFotoWindow

            ''' <summary>
            ''' AtivarWindow keeps the same rules: a read creates and caches the window, and a set
            ''' accepts only Nothing.
            ''' </summary>
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property AtivarWindow() As AtivarWindow
                Get
                    Me.m_AtivarWindow = Create__Instance__(Me.m_AtivarWindow)
                    Return Me.m_AtivarWindow
                End Get
                Set(ByVal value As AtivarWindow)
                    If value IsNot Me.m_AtivarWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Me.m_AtivarWindow)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_AtivarWindow As AtivarWindow

            ''' <summary>
            ''' Clearing BackupWindow and reading it again gives a new window object, not the
            ''' earlier one.
            ''' </summary>
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property BackupWindow() As BackupWindow
                Get
                    Me.m_BackupWindow = Create__Instance__(Me.m_BackupWindow)
                    Return Me.m_BackupWindow
                End Get
                Set(ByVal value As BackupWindow)
                    If value IsNot Me.m_BackupWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Me.m_BackupWindow)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_BackupWindow As BackupWindow

            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property BloqueadoWindow() As BloqueadoWindow
                Get
                    Me.m_BloqueadoWindow = Create__Instance__(Me.m_BloqueadoWindow)
                    Return Me.m_BloqueadoWindow
                End Get
                Set(ByVal value As BloqueadoWindow)
                    If value IsNot Me.m_BloqueadoWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Me.m_BloqueadoWindow)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_BloqueadoWindow As BloqueadoWindow

            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property BloquearWindow() As BloquearWindow
                Get
                    Me.m_BloquearWindow = Create__Instance__(Me.m_BloquearWindow)
                    Return Me.m_BloquearWindow
                End Get
                Set(ByVal value As BloquearWindow)
                    If value IsNot Me.m_BloquearWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Me.m_BloquearWindow)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_BloquearWindow As BloquearWindow

            ''' <summary>
            ''' Two reads on the same thread give the same CategoriasWindow object, so any state one
            ''' caller leaves on it is seen by the next.
            ''' </summary>
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property CategoriasWindow() As CategoriasWindow
                Get
                    Me.m_CategoriasWindow = Create__Instance__(Me.m_CategoriasWindow)
                    Return Me.m_CategoriasWindow
                End Get
                Set(ByVal value As CategoriasWindow)
                    If value IsNot Me.m_CategoriasWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Me.m_CategoriasWindow)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_CategoriasWindow As CategoriasWindow

            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property ContatosWindow() As ContatosWindow
                Get
                    Me.m_ContatosWindow = Create__Instance__(Me.m_ContatosWindow)
                    Return Me.m_ContatosWindow
                End Get
                Set(ByVal value As ContatosWindow)
                    If value IsNot Me.m_ContatosWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Me.m_ContatosWindow)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_ContatosWindow As ContatosWindow

            ''' <summary>
            ''' If ImportarWindow's constructor throws, the exception reaches whoever read this
            ''' property and m_ImportarWindow stays Nothing, so the next read tries construction
            ''' again.
            ''' </summary>
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property ImportarWindow() As ImportarWindow
                Get
                    Me.m_ImportarWindow = Create__Instance__(Me.m_ImportarWindow)
                    Return Me.m_ImportarWindow
                End Get
                Set(ByVal value As ImportarWindow)
                    If value IsNot Me.m_ImportarWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Me.m_ImportarWindow)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_ImportarWindow As ImportarWindow

            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property ImprimirWindow() As ImprimirWindow
                Get
                    Me.m_ImprimirWindow = Create__Instance__(Me.m_ImprimirWindow)
                    Return Me.m_ImprimirWindow
                End Get
                Set(ByVal value As ImprimirWindow)
                    If value IsNot Me.m_ImprimirWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Me.m_ImprimirWindow)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_ImprimirWindow As ImprimirWindow

            ''' <summary>
            ''' MainWindow follows the same get and set rules. The instance it returns is whatever
            ''' this thread created through it or wrote into m_MainWindow, and nothing here ties it
            ''' to any other window reference the application keeps.
            ''' </summary>
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property MainWindow() As MainWindow
                Get
                    Me.m_MainWindow = Create__Instance__(Me.m_MainWindow)
                    Return Me.m_MainWindow
                End Get
                Set(ByVal value As MainWindow)
                    If value IsNot Me.m_MainWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        ' For example, a read builds window A and setting the property to Nothing
                        ' clears m_MainWindow. The next read then finds Nothing and builds window
                        ' B, while A, if still shown, carries on by itself.
                        Me.Dispose__Instance__(Me.m_MainWindow)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_MainWindow As MainWindow

            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property OpcoesWindow() As OpcoesWindow
                Get
                    Me.m_OpcoesWindow = Create__Instance__(Me.m_OpcoesWindow)
                    Return Me.m_OpcoesWindow
                End Get
                Set(ByVal value As OpcoesWindow)
                    If value IsNot Me.m_OpcoesWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Me.m_OpcoesWindow)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_OpcoesWindow As OpcoesWindow

            ''' <summary>
            ''' Setting PassaporteWindow to a window other than the stored one throws even when the
            ''' stored field is Nothing, because only Nothing is accepted.
            ''' </summary>
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property PassaporteWindow() As PassaporteWindow
                Get
                    Me.m_PassaporteWindow = Create__Instance__(Me.m_PassaporteWindow)
                    Return Me.m_PassaporteWindow
                End Get
                Set(ByVal value As PassaporteWindow)
                    If value IsNot Me.m_PassaporteWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Me.m_PassaporteWindow)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_PassaporteWindow As PassaporteWindow

            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property SobreWindow() As SobreWindow
                Get
                    Me.m_SobreWindow = Create__Instance__(Me.m_SobreWindow)
                    Return Me.m_SobreWindow
                End Get
                Set(ByVal value As SobreWindow)
                    If value IsNot Me.m_SobreWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Me.m_SobreWindow)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_SobreWindow As SobreWindow

            ''' <summary>
            ''' Reading SplashWindow from inside another window's constructor is allowed. Only a
            ''' read of SplashWindow from SplashWindow's own constructor throws.
            ''' </summary>
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property SplashWindow() As SplashWindow
                Get
                    Me.m_SplashWindow = Create__Instance__(Me.m_SplashWindow)
                    Return Me.m_SplashWindow
                End Get
                Set(ByVal value As SplashWindow)
                    If value IsNot Me.m_SplashWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Me.m_SplashWindow)
                    End If
                End Set
            End Property
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_SplashWindow As SplashWindow

            ''' <summary>
            ''' TelefoneWindow, like every property here, gives a thread its own window, so touching
            ''' it from a worker thread builds a window there rather than returning the UI thread's
            ''' one.
            ''' </summary>
            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> Public Property TelefoneWindow() As TelefoneWindow
                Get
                    Me.m_TelefoneWindow = Create__Instance__(Me.m_TelefoneWindow)
                    Return Me.m_TelefoneWindow
                End Get
                Set(ByVal value As TelefoneWindow)
                    If value IsNot Me.m_TelefoneWindow Then
                        If value IsNot Nothing Then
                            Throw New Global.System.ArgumentException("Property can only be set to Nothing")
                        End If
                        Me.Dispose__Instance__(Me.m_TelefoneWindow)
                    End If
                End Set
            End Property
            ''' <summary>
            ''' Like the other backing fields, this one starts as Nothing in each thread's MyWindows
            ''' and is filled only by the property getter or by direct assignment.
            ''' </summary>
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> Public m_TelefoneWindow As TelefoneWindow
        End Class
    End Module

End Namespace

#End Region
