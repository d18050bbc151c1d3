Imports System
Imports System.IO
''' <summary>
''' The lock is held by keeping the file open with FileShare.None until LockRelease or Dispose. The
''' file itself stays on disk after release.
''' </summary>
Public Class clsLockFileHelper
    Implements IDisposable
    Private _lockFileName As String
    Private _ioStream As FileStream
    Private _acquiredLock As Boolean = False
    Private _wasLocked As Boolean = False
    Public Sub New(LockFileName As String)
        _lockFileName = LockFileName
    End Sub
    Public ReadOnly Property LockFileName() As String
        Get
            Return _lockFileName
        End Get
    End Property
    Public ReadOnly Property WasLocked() As Boolean
        Get
            Return _wasLocked
        End Get
    End Property
    Public Function Exists() As Boolean
        Return File.Exists(_lockFileName)
    End Function
    ''' <summary>
    ''' FileMode.Create creates or empties the file, which is closed again at once, so checking
    ''' never holds the lock. A lock held by this same instance also opens with an IOException here,
    ''' so it reads as locked.
    ''' </summary>
    Public Function IsLocked() As Boolean
        Dim returnValue As Boolean = False
        Try
            ' Check whether the file is already locked by opening it in exclusive mode
            _ioStream = File.Open(_lockFileName, FileMode.Create, FileAccess.ReadWrite, FileShare.None)
            ' If we get to this point, the file was unlocked and we close it again
            _ioStream.Close()
        Catch ex As IOException
            ' Failed to open the file in exclusive mode, that must mean its already locked by another instance of this function
            returnValue = True
        Catch ex As Exception
            ' Unexpected other error. Can occur if code has insufficient security permissions to create the lock file, etc.
            Throw ex ' Re-throw exception, so to inform caller about the unexpected error
        End Try
        Return returnValue
    End Function
    Public Sub LockAcquireWithException(TimeOutMilliseconds As Integer)
        If (LockAcquire(TimeOutMilliseconds) = False) Then
            Throw New Exception("Timed out trying to acquire a lock on the file " & _lockFileName)
        End If
    End Sub
    Public Function LockAcquire(TimeOutMilliseconds As Integer) As Boolean
        ' A repeat call while holding the lock returns True without reopening.
        If _acquiredLock Then Return _acquiredLock ' Already locked, no need to re-lock
        Dim waitUntilTickCount As Integer
        Dim attemptLock As Boolean

        ' WasLocked is reset on each call. It becomes True if any attempt hit an existing lock.
        _wasLocked = False
        waitUntilTickCount = System.Environment.TickCount
        attemptLock = False

        ' A missing folder is created first, so failed opens come from the file being held rather
        ' than from the path.
        If (Not Directory.Exists(Path.GetDirectoryName(_lockFileName))) Then
            Directory.CreateDirectory(Path.GetDirectoryName(_lockFileName))
        End If

        Do
            Try
                ' Try open the file with read/write access, but lock out other processes from reading and writing
                _ioStream = File.Open(_lockFileName, FileMode.Create, FileAccess.ReadWrite, FileShare.None)
                _acquiredLock = True
            Catch ex As IOException
                ' File.Open on an already locked file throws an IOException, we just catch the exception and try again below
                _wasLocked = True
                ' Waits 100 ms between attempts.
                Threading.Thread.Sleep(100)
            Catch ex As Exception
                ' Unexpected other error. Can occur if code has insufficient security permissions to create the lock file, etc.
                Throw ex ' Re-throw exception, so to inform caller about the unexpected error
            End Try

            ' Grab current system tick count (number of ms since system startup) AFTER the attempted locking
            attemptLock = (System.Environment.TickCount - waitUntilTickCount) >= TimeOutMilliseconds

        Loop Until _acquiredLock OrElse attemptLock
        Return _acquiredLock
    End Function
    Public Sub LockRelease()
        If (_acquiredLock) Then
            ' Only the handle is closed, and the lock file is left in place.
            _acquiredLock = False
            If Not IsNothing(_ioStream) Then
                _ioStream.Close() ' Release lock
                _ioStream = Nothing
            End If
        End If
    End Sub
    Private disposedValue As Boolean = False        ' To detect redundant calls
    ''' <summary>
    ''' With disposing False nothing is released. Any later call does nothing once disposedValue is
    ''' set.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                LockRelease()

            End If

        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
