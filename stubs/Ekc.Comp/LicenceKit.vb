' Stand-in for the licence kit (Ekc.Comp): key connection settings, key detection and key
' activation, written from the program's callers. The licence server cannot be reached and this
' stand-in holds no licence and can make none: IsRegistered is False, detection always asks for
' activation, and every activation, transfer or destroy is refused with its reason in ErrStr.
Imports System.ComponentModel

Namespace Ekc.Comp

    Public Enum TActiveKeyType
        LocalKey
    End Enum

    Public Enum TAgentStartup
        None
        Automatic
    End Enum

    Public Enum TDetectionMethod
        Normal
    End Enum

    Public Enum TEvaluationReminderIntervalUnit
        Days
    End Enum

    Public Enum TKeyLocation
        Standard
    End Enum

    Public Enum TRegIDFormat
        Standard
    End Enum

    Public Enum TTerminalServiceRestriction
        NoRestriction
        Restricted
    End Enum

    ''' <summary>Values stored in a key (settings only).</summary>
    Public Class KeyValue
        Public Property Key01 As UShort
        Public Property Key02 As UShort
        Public Property Key03 As UShort
        Public Property Key04 As UShort
        Public Property Key05 As UShort
        Public Property Key06 As UShort
        Public Property Key07 As UShort
        Public Property Key08 As UShort
        Public Property Key09 As UShort
        Public Property Key10 As UShort
        Public Property Value01 As UShort
        Public Property Value02 As UShort
        Public Property Value03 As UShort
        Public Property Value04 As UShort
        Public Property Value05 As UShort
        Public Property Value06 As UShort
        Public Property Value07 As UShort
        Public Property Value08 As UShort
        Public Property Value09 As UShort
        Public Property Value10 As UShort
        Public Property KeyValueCode As String = ""
        Public Property KeyValueIndex As Long
    End Class

    ''' <summary>Settings of a licence key kept on this computer.</summary>
    Public Class LocalKey
        Public Property AgentStartup As TAgentStartup
        Public Property InitLicenseKey As String = ""
        Public Property KeyID As UInteger
        Public Property KeyIDEx1 As UInteger
        Public Property KeyLocation As TKeyLocation
        Public Property KeyValue As New KeyValue
        Public Property ModuleID As Integer
        Public Property ProgramID As Integer
        Public Property RegIDFormat As TRegIDFormat
    End Class

    ''' <summary>Settings of a licence key on a removable device.</summary>
    Public Class MobileKey
        Public Property AgentStartup As TAgentStartup
        Public Property InitLicenseKey As String = ""
        Public Property KeyID As UInteger
        Public Property KeyIDEx1 As UInteger
        Public Property KeyValue As New KeyValue
        Public Property ModuleID As Integer
        Public Property ProgramID As Integer
    End Class

    ''' <summary>Settings of a licence key served over the network.</summary>
    Public Class NetworkKey
        Public Property AgentStartup As TAgentStartup
        Public Property ConfigurationFile As String = ""
        Public Property InitLicenseKey As String = ""
        Public Property KeyID As UInteger
        Public Property KeyIDEx1 As UInteger
        Public Property KeyLocation As TKeyLocation
        Public Property KeyValue As New KeyValue
        Public Property ModuleID As Integer
        Public Property ProgramID As Integer
        Public Property RegIDFormat As TRegIDFormat
        Public Property ServerAddress As String = ""
        Public Property ServerAddress2 As String = ""
        Public Property ServerAddress3 As String = ""
        Public Property ServerAddress4 As String = ""
        Public Property ServerHost As String = ""
        Public Property ServerHost2 As String = ""
        Public Property ServerHost3 As String = ""
        Public Property ServerHost4 As String = ""
        Public Property ServerPort As Integer
        Public Property ServerPort2 As Integer
        Public Property ServerPort3 As Integer
        Public Property ServerPort4 As Integer
        Public Property TimeOut As Integer
    End Class

    Public Class LocalKeyOptions
        Public Property BackgroundInterval As UInteger
        Public Property EvaluationReminderInterval As Integer
        Public Property EvaluationReminderIntervalUnit As TEvaluationReminderIntervalUnit
        Public Property TerminalServiceRestriction As TTerminalServiceRestriction
    End Class

    Public Class NetworkKeyOptions
        Public Property BackgroundInterval As UInteger
        Public Property ServerBackgroundInterval As UInteger
        Public Property TerminalServiceRestriction As TTerminalServiceRestriction
    End Class

    Public Class DetectionEventArgs
        Inherits EventArgs
        Public ReadOnly Property ActiveKeyType As TActiveKeyType

        Public Sub New(ByVal activeKeyType As TActiveKeyType)
            Me.ActiveKeyType = activeKeyType
        End Sub
    End Class

    Public Class DetectionErrorEventArgs
        Inherits EventArgs
        Public Property ErrStr As String = ""
        Public Property Terminated As Boolean
    End Class

    Public Class BackgroundErrorEventArgs
        Inherits EventArgs
        Public Property ErrStr As String = ""
        Public Property Terminated As Boolean
    End Class

    Public Class BackgroundEventArgs
        Inherits EventArgs
    End Class

    Public Class ExpirationEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>Which keys the program may use (settings only).</summary>
    Public Class KeyConnection
        Inherits Component

        Public Property AppPath As String = ""
        Public Property LocalKey As New LocalKey
        Public Property MobileKey As New MobileKey
        Public Property NetworkKey As New NetworkKey

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub
    End Class

    ''' <summary>
    ''' Looks for a licence once the first window of the program is shown (on the first idle
    ''' moment after that), if Active is still True then. No licence exists here, so it raises
    ''' OnActivationRequired for a local key.
    ''' </summary>
    Public Class KeyDetection
        Inherits Component
        Implements ISupportInitialize

        Private Waiting As Boolean

        Public Event OnActivationRequired(ByVal sender As Object, ByVal e As DetectionEventArgs)
        Public Event OnBackgroundError(ByVal sender As Object, ByVal e As BackgroundErrorEventArgs)
        Public Event OnDetectionError(ByVal sender As Object, ByVal e As DetectionErrorEventArgs)
        Public Event OnEvaluationReminder(ByVal sender As Object, ByVal e As BackgroundEventArgs)
        Public Event OnExpire(ByVal sender As Object, ByVal e As ExpirationEventArgs)

        Public Property Active As Boolean
        Public Property ApplicationName As String = ""
        Public Property AutoValidation As Boolean
        Public Property DetectionMethod As TDetectionMethod
        Public Property KeyConnection As KeyConnection
        Public Property LocalKeyOptions As New LocalKeyOptions
        Public Property ModuleName As String = ""
        Public Property NetworkKeyOptions As New NetworkKeyOptions
        Public Property UpdateExecCount As Boolean
        Public Property ValidationWebServiceURL As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>Waits for the first shown window; detection does not run inside form construction.</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Waiting Then Return
            Waiting = True
            AddHandler Application.Idle, AddressOf AppIdle
        End Sub

        Private Sub AppIdle(ByVal sender As Object, ByVal e As EventArgs)
            Dim Shown As Boolean = False
            For Each F As Form In Application.OpenForms
                If F.Visible Then Shown = True
            Next
            If Not Shown Then Return
            StopWaiting()
            If Active Then Detect()
        End Sub

        Private Sub StopWaiting()
            If Waiting Then RemoveHandler Application.Idle, AddressOf AppIdle
            Waiting = False
        End Sub

        ''' <summary>No licence of any key type can be found or made: activation is required.</summary>
        Private Sub Detect()
            RaiseEvent OnActivationRequired(Me, New DetectionEventArgs(TActiveKeyType.LocalKey))
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            StopWaiting()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>
    ''' Activation, transfer and destruction of the licence. Each of them needs the licence
    ''' server or a licence this stand-in cannot have, so each is refused and says why in ErrStr.
    ''' </summary>
    Public Class KeyActivation
        Inherits Component

        Public Property ActivationWebServiceURL As String = ""
        Public Property ActiveKeyType As TActiveKeyType
        Public Property KeyConnection As KeyConnection
        ''' <summary>Why the last call failed.</summary>
        Public ReadOnly Property ErrStr As String = ""
        ''' <summary>Proof of an offline destruction; empty, as no licence can be destroyed here.</summary>
        Public ReadOnly Property DestroyCode As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>False: this stand-in holds no licence.</summary>
        Public Function IsRegistered() As Boolean
            Return False
        End Function

        ''' <summary>Online activation with a typed licence key: refused, the licence server cannot be reached.</summary>
        Public Function ActivateLicense(ByVal key As String) As Boolean
            Return Refuse("Activation failed: the licence server" & Server() & " cannot be reached, so the licence key cannot be activated.")
        End Function

        ''' <summary>Offline activation by an activation code: refused, no code can be verified without the licence server.</summary>
        Public Function ActivateCode(ByVal code As String) As Boolean
            Return Refuse("Activation failed: activation codes are issued and verified by the licence server, which this copy cannot use.")
        End Function

        ''' <summary>Online deactivation (transfer of the licence back to the server): refused.</summary>
        Public Function AutoTransferLicense(ByVal key As String) As Boolean
            Return Refuse("Deactivation failed: the licence server" & Server() & " cannot be reached.")
        End Function

        ''' <summary>Offline deactivation: there is no licence on this computer to destroy.</summary>
        Public Function DestroyLicense() As Boolean
            _DestroyCode = ""
            Return Refuse("Deactivation failed: there is no licence on this computer to destroy.")
        End Function

        Private Function Server() As String
            Return If(ActivationWebServiceURL = "", "", " (" & ActivationWebServiceURL & ")")
        End Function

        Private Function Refuse(ByVal reason As String) As Boolean
            _ErrStr = reason
            Return False
        End Function
    End Class

End Namespace
