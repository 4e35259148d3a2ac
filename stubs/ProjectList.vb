' A stand-in for the host CAD program's project list and utilities interop. The project list is
' the *.ipj files of the folder HOST_PROJECTS, in name order. A project file is plain XML, for example
' <Project StylesFolder="styles" UseStyleLibrary="ReadOnly"/>, UseStyleLibrary being Yes, ReadOnly or No.
Namespace IPJPROJECTLISTLib

    Public Interface IIpjProjectListCtrl
        ReadOnly Property FileList As IpjFileList
    End Interface

    Public Class IpjProjectListCtrl
        Implements IIpjProjectListCtrl

        Public ReadOnly Property FileList As IpjFileList Implements IIpjProjectListCtrl.FileList
            Get
                Return New IpjFileList(Environment.GetEnvironmentVariable("HOST_PROJECTS"))
            End Get
        End Property
    End Class

    Public Class IpjFileList
        Private ReadOnly files As String()

        Public Sub New(folder As String)
            files = If(Directory.Exists(folder), Directory.GetFiles(folder, "*.ipj"), New String() {})
            Array.Sort(files)
        End Sub

        Public ReadOnly Property FileCount As Integer
            Get
                Return files.Length
            End Get
        End Property

        Public Function GetFileAt(index As Integer) As IPJPROJECTTREELib.IpjFile
            Return New IPJPROJECTTREELib.IpjFile(Path.GetFullPath(files(index)))
        End Function
    End Class

End Namespace

Namespace IPJPROJECTTREELib

    Public Class IpjFile
        Public ReadOnly Property PathName As String

        Public Sub New(fileName As String)
            PathName = fileName
        End Sub

        ''' <summary>
        ''' The styles folder (relative to the project's folder, or full), and locateOptions with bit 4
        ''' set when the project reads its style library (Yes, ReadOnly) and bit 2 when it may write to it (Yes).
        ''' </summary>
        Public Sub GetStylesFolder(kind As Integer, ByRef folder As String, ByRef locateOptions As Integer)
            Dim project = XDocument.Load(PathName).Root
            folder = Path.Combine(Path.GetDirectoryName(PathName), project.@StylesFolder)
            Select Case project.@UseStyleLibrary
                Case "Yes" : locateOptions = 4 Or 2
                Case "ReadOnly" : locateOptions = 4
                Case Else : locateOptions = 0
            End Select
        End Sub
    End Class

End Namespace

Namespace RxInventorUtilitiesInterop

    ''' <summary>A stand-in for the host's utilities interop: the locale is HOST_LOCALE, else the UI culture's.</summary>
    Public Class Utilities
        Public ReadOnly Property CurrentLocaleName As String
            Get
                Return If(Environment.GetEnvironmentVariable("HOST_LOCALE"), Globalization.CultureInfo.CurrentUICulture.Name)
            End Get
        End Property
    End Class

End Namespace
