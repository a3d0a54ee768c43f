Imports System.IO
Imports System.Reflection
Imports LogicNP.CryptoLicensing

''' <summary>
''' The step's licence.
''' </summary>
Public Class ActivityLicense

    ''' <summary>
    ''' The licence stored in activity.license beside the step's dll, where LicenseDialog's Apply
    ''' saves it, loaded from that file.
    ''' </summary>
    Public Shared Function CreateLicense() As CryptoLicense
        Dim license As New CryptoLicense
        license.StorageMode = LicenseStorageMode.ToFile
        license.FileStoragePath = Path.GetDirectoryName(New Uri(Assembly.GetExecutingAssembly(). _
          CodeBase).AbsolutePath) & "\" & "activity.license"
        license.Load()
        Return license
    End Function

End Class
