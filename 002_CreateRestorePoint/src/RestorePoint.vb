Imports System.Runtime.InteropServices

''' <summary>
''' Creates System Restore points through Windows' SRSetRestorePointA in srclient.dll: StartRestore
''' begins a system change, EndRestore ends it.
''' </summary>
Public Class RestorePoint

  ''' <summary>The restore point types, numbered as the System Restore API numbers them.</summary>
  Public Enum RestoreType
    ApplicationInstall = 0
    ApplicationUninstall = 1
    BackupRecovery = 14
    Checkpoint = 7
    DeviceDriverInstall = 10
    FirstRun = 11
    ModifySettings = 12
  End Enum

  Private Const BEGIN_SYSTEM_CHANGE As Integer = 100
  Private Const END_SYSTEM_CHANGE As Integer = 101

  <StructLayout(LayoutKind.Sequential, Pack:=1, CharSet:=CharSet.Ansi)> _
  Private Structure RESTOREPOINTINFO
    Dim dwEventType As Integer
    Dim dwRestorePtType As Integer
    Dim llSequenceNumber As Long
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Dim szDescription As String
  End Structure

  <StructLayout(LayoutKind.Sequential, Pack:=1)> _
  Private Structure STATEMGRSTATUS
    Dim nStatus As Integer
    Dim llSequenceNumber As Long
  End Structure

  Private Declare Function SRSetRestorePointA Lib "srclient.dll" (ByRef pRestorePtSpec As RESTOREPOINTINFO, ByRef pSMgrStatus As STATEMGRSTATUS) As Boolean

  ''' <summary>The sequence number of the restore point that StartRestore began, for EndRestore.</summary>
  Private sequenceNumber As Long

  ''' <summary>Whether this system has System Restore: srclient.dll and its SRSetRestorePointA load.</summary>
  Public ReadOnly Property RestoreAvailable() As Boolean
    Get
      Try
        Marshal.Prelink(GetType(RestorePoint).GetMethod("SRSetRestorePointA", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static))
        Return True
      Catch ex As Exception
        Return False
      End Try
    End Get
  End Property

  Public Function StartRestore(ByVal description As String, ByVal type As RestoreType) As Boolean
    Dim info As RESTOREPOINTINFO
    Dim status As STATEMGRSTATUS
    info.dwEventType = BEGIN_SYSTEM_CHANGE
    info.dwRestorePtType = type
    info.szDescription = description
    Dim result As Boolean = SRSetRestorePointA(info, status)
    sequenceNumber = status.llSequenceNumber
    Return result
  End Function

  Public Sub EndRestore()
    Dim info As RESTOREPOINTINFO
    Dim status As STATEMGRSTATUS
    info.dwEventType = END_SYSTEM_CHANGE
    info.llSequenceNumber = sequenceNumber
    info.szDescription = ""
    SRSetRestorePointA(info, status)
  End Sub

End Class
