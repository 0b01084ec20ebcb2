''' <summary>
''' Stand-in for the Windows Task Scheduler wrapper (Microsoft.Win32.TaskScheduler), whose package
''' cannot start under Mono (its type initializer looks for the Windows service). Only the members
''' programator_Form calls, plus Task.Definition and ExecAction.Path to read a task back. The
''' registered task definitions are kept in memory, by name (case-insensitive, as Windows names
''' them), for the program's life; nothing is run at the trigger times.
''' </summary>
Namespace Global.Microsoft.Win32.TaskScheduler

    Public Enum DaysOfTheWeek As Short
        Sunday = &H1
        Monday = &H2
        Tuesday = &H4
        Wednesday = &H8
        Thursday = &H10
        Friday = &H20
        Saturday = &H40
    End Enum

    Public NotInheritable Class TaskService
        Implements IDisposable

        ' Folderul radacina este comun tuturor instantelor, ca si serviciul real.
        Private Shared ReadOnly radacina As New TaskFolder()

        Public Property UserName As String
        Public Property UserPassword As String

        Public ReadOnly Property RootFolder As TaskFolder
            Get
                Return radacina
            End Get
        End Property

        Public Function NewTask() As TaskDefinition
            Return New TaskDefinition()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public NotInheritable Class TaskFolder
        Private ReadOnly taskuri As New Dictionary(Of String, Task)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New()
        End Sub

        ''' <summary>Registers the definition under the name; an existing task of that name is replaced.</summary>
        Public Function RegisterTaskDefinition(ByVal path As String, ByVal definition As TaskDefinition) As Task
            Dim tsk As New Task(path, definition)
            SyncLock taskuri
                taskuri(path) = tsk
            End SyncLock
            Return tsk
        End Function

        Public Sub DeleteTask(ByVal name As String)
            SyncLock taskuri
                If Not taskuri.Remove(name) Then Throw New IO.FileNotFoundException("The task does not exist.", name)
            End SyncLock
        End Sub

        ''' <summary>A copy of the registered tasks, so that a task may be deleted while they are listed.</summary>
        Public ReadOnly Property Tasks As List(Of Task)
            Get
                SyncLock taskuri
                    Return New List(Of Task)(taskuri.Values)
                End SyncLock
            End Get
        End Property
    End Class

    Public NotInheritable Class Task
        Private ReadOnly _nume As String
        Private ReadOnly _definitie As TaskDefinition

        Friend Sub New(ByVal nume As String, ByVal definitie As TaskDefinition)
            _nume = nume
            _definitie = definitie
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _nume
            End Get
        End Property

        Public ReadOnly Property Definition As TaskDefinition
            Get
                Return _definitie
            End Get
        End Property
    End Class

    Public NotInheritable Class TaskDefinition
        Public ReadOnly Property RegistrationInfo As New TaskRegistrationInfo()
        Public ReadOnly Property Settings As New TaskSettings()
        Public ReadOnly Property Triggers As New TriggerCollection()
        Public ReadOnly Property Actions As New ActionCollection()
        Friend Sub New()
        End Sub
    End Class

    Public NotInheritable Class TaskRegistrationInfo
        Public Property Description As String
        Public Property Author As String
    End Class

    Public NotInheritable Class TaskSettings
        Public Property StopIfGoingOnBatteries As Boolean = True
        Public Property DisallowStartIfOnBatteries As Boolean = True
        Public Property WakeToRun As Boolean
        Public Property Priority As System.Diagnostics.ProcessPriorityClass = System.Diagnostics.ProcessPriorityClass.Normal
    End Class

    Public NotInheritable Class TriggerCollection
        Inherits System.Collections.ObjectModel.Collection(Of Trigger)
    End Class

    Public NotInheritable Class ActionCollection
        Inherits System.Collections.ObjectModel.Collection(Of Action)
    End Class

    Public MustInherit Class Trigger
        Public Property StartBoundary As DateTime = DateTime.Now
    End Class

    Public NotInheritable Class DailyTrigger
        Inherits Trigger
        Public Property DaysInterval As Short
        Public Sub New(Optional ByVal daysInterval As Short = 1)
            Me.DaysInterval = daysInterval
        End Sub
    End Class

    Public NotInheritable Class WeeklyTrigger
        Inherits Trigger
        Public Property DaysOfWeek As DaysOfTheWeek
        Public Property WeeksInterval As Short
        Public Sub New(Optional ByVal daysOfWeek As DaysOfTheWeek = DaysOfTheWeek.Sunday, Optional ByVal weeksInterval As Short = 1)
            Me.DaysOfWeek = daysOfWeek
            Me.WeeksInterval = weeksInterval
        End Sub
    End Class

    Public NotInheritable Class LogonTrigger
        Inherits Trigger
    End Class

    Public MustInherit Class Action
    End Class

    Public NotInheritable Class ExecAction
        Inherits Action
        Public Property Path As String
        Public Sub New(ByVal path As String)
            Me.Path = path
        End Sub
    End Class

End Namespace
