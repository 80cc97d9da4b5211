Imports System.IO

Public Module StoragePaths
    ''' <summary>C:\ProgramData\DalroVo\Court Date Calculator (returns path only)</summary>
    Public Function CommonDataRoot() As String
        ' Builds the path only; the functions below create the folder before returning a file path
        ' in it.
        Return Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
            "DalroVo", "Court Date Calculator")
    End Function

    Private Function SecretRoot() As String
        ' X8 pads the absolute hash to eight hex digits, so 255 gives 000000FF; changing
        ' ProductName changes the folder used by the three files below.
        Dim Tag = Math.Abs(Application.ProductName.GetHashCode()).ToString("X8")
        ' Under Microsoft\EventTelemetry\<Tag>\
        Return Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
            "Microsoft", "EventTelemetry", Tag)
    End Function

    ''' <summary>
    ''' CreateDirectory does not fail when the folder already exists, so it can run on every path
    ''' request.
    ''' </summary>
    Private Sub EnsureDirExists(path As String)
        Directory.CreateDirectory(path)
    End Sub

    ''' <summary>
    ''' These three paths share the hashed folder, which is created on the first call.
    ''' </summary>
    Public Function TrialFilePath() As String
        Dim root = SecretRoot()
        EnsureDirExists(root)
        Return Path.Combine(root, "cache.db")
    End Function

    Public Function TrialLockPath() As String
        Dim root = SecretRoot()
        EnsureDirExists(root)
        Return Path.Combine(root, "state.lock")
    End Function

    Public Function LicenseHistoryPath() As String
        Dim root = SecretRoot()
        EnsureDirExists(root)
        Return Path.Combine(root, "profile.json")
    End Function

    ''' <summary>C:\ProgramData\DalroVo\Court Date Calculator\license.dat</summary>
    Public Function LicenseDatPath() As String
        Dim root = CommonDataRoot()
        EnsureDirExists(root)
        Return Path.Combine(root, "license.dat")
    End Function

    ''' <summary>C:\ProgramData\DalroVo\Court Date Calculator\holidays.json</summary>
    Public Function HolidaysJsonPath() As String
        Dim root = CommonDataRoot()
        EnsureDirExists(root)
        Return Path.Combine(root, "holidays.json")
    End Function
End Module
