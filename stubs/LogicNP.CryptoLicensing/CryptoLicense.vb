' Stand-in for the LogicNP.CryptoLicensing licensing library, which can't be had here.
' It holds no validation key and can verify no licence code, so Status is never Valid: the
' step's licence check stays in force whatever code is stored. It has no evaluation limits.
Imports System.IO

Public Enum LicenseStatus
    Valid
    ''' <summary>No licence code is stored.</summary>
    NotFound
    ''' <summary>A code is stored, but this stand-in has no key to verify it.</summary>
    NotVerified
End Enum

Public Enum LicenseStorageMode
    None
    ToFile
End Enum

''' <summary>
''' A licence code kept in a file (StorageMode ToFile, FileStoragePath).
''' </summary>
Public Class CryptoLicense
    Implements IDisposable

    Public Property StorageMode As LicenseStorageMode
    Public Property FileStoragePath As String
    Public Property LicenseCode As String

    ''' <summary>
    ''' Reads the code from FileStoragePath; False when there is no such file.
    ''' </summary>
    Public Function Load() As Boolean
        If StorageMode <> LicenseStorageMode.ToFile OrElse Not File.Exists(FileStoragePath) Then
            Return False
        End If
        LicenseCode = File.ReadAllText(FileStoragePath)
        Return True
    End Function

    ''' <summary>
    ''' Writes the code to FileStoragePath and says whether it did.
    ''' </summary>
    Public Function Save() As Boolean
        If StorageMode <> LicenseStorageMode.ToFile Then Return False
        Try
            File.WriteAllText(FileStoragePath, LicenseCode)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub Remove()
        LicenseCode = Nothing
        If StorageMode = LicenseStorageMode.ToFile Then File.Delete(FileStoragePath)
    End Sub

    Public ReadOnly Property Status As LicenseStatus
        Get
            If String.IsNullOrEmpty(LicenseCode) Then Return LicenseStatus.NotFound
            Return LicenseStatus.NotVerified
        End Get
    End Property

    Public ReadOnly Property IsEvaluationLicense As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property HasMaxExecutions As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property RemainingExecutions As Integer
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property MaxExecutions As Integer
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property HasMaxUsageDays As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property RemainingUsageDays As Integer
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property MaxUsageDays As Integer
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Data that a verified code carries; empty, since no code is verified.
    ''' </summary>
    Public ReadOnly Property UserData As String
        Get
            Return String.Empty
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
