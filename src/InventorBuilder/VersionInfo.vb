Namespace InventorBuilder
Friend Class VersionInfo

#Region "Versioning"
    ''' <summary>
    ''' This is a four-part dotted version string. Its first part equals ProductVersionNumberMajor,
    ''' but nothing in code ties the two together, so they must be edited together.
    ''' </summary>
    Public Const AssemblyVersion As String = "29.0.16200.0000"
    Public Const ProductVersionYear As String = "2025"
    Public Const ProductVersionNumberMajor = "29"
    ' Copyright © current year
    Public Const CopyRightFrom1996 As String = "Copyright © 1996–2024 Contoso Ltd."
    ''' <summary>
    ''' In each constant, the year in the name is where the range in its text starts, and every
    ''' range ends at the same year. The existing comment above says that end year means the current
    ''' year.
    ''' </summary>
    Public Const CopyRightFrom1997 As String = "Copyright © 1997–2024 Contoso Ltd."
    Public Const CopyRightFrom1998 As String = "Copyright © 1998–2024 Contoso Ltd."
    Public Const CopyRightFrom1999 As String = "Copyright © 1999–2024 Contoso Ltd."
    Public Const CopyRightFrom2000 As String = "Copyright © 2000–2024 Contoso Ltd."
    Public Const CopyRightFrom2001 As String = "Copyright © 2001–2024 Contoso Ltd."
    Public Const CopyRightFrom2002 As String = "Copyright © 2002–2024 Contoso Ltd."
    Public Const CopyRightFrom2003 As String = "Copyright © 2003–2024 Contoso Ltd."
    Public Const CopyRightFrom2004 As String = "Copyright © 2004–2024 Contoso Ltd."
    Public Const CopyRightFrom2005 As String = "Copyright © 2005–2024 Contoso Ltd."
    Public Const CopyRightFrom2006 As String = "Copyright © 2006–2024 Contoso Ltd."
    Public Const CopyRightFrom2007 As String = "Copyright © 2007–2024 Contoso Ltd."
    Public Const CopyRightFrom2008 As String = "Copyright © 2008–2024 Contoso Ltd."
    Public Const CopyRightFrom2009 As String = "Copyright © 2009–2024 Contoso Ltd."
    Public Const CopyRightFrom2010 As String = "Copyright © 2010–2024 Contoso Ltd."
    Public Const CopyRightFrom2011 As String = "Copyright © 2011–2024 Contoso Ltd."
    Public Const CopyRightFrom2012 As String = "Copyright © 2012–2024 Contoso Ltd."
    Public Const CopyRightFrom2013 As String = "Copyright © 2013–2024 Contoso Ltd."
    Public Const CopyRightFrom2014 As String = "Copyright © 2014–2024 Contoso Ltd."
    Public Const CopyRightFrom2015 As String = "Copyright © 2015–2024 Contoso Ltd."
    Public Const CopyRightFrom2016 As String = "Copyright © 2016–2024 Contoso Ltd."
    Public Const CopyRightFrom2017 As String = "Copyright © 2017–2024 Contoso Ltd."
    ''' <summary>
    ''' From this constant onward the text holds only the end year, with no range, so the year in
    ''' the name no longer appears in the value.
    ''' </summary>
    Public Const CopyRightFrom2018 As String = "Copyright © 2024 Contoso Ltd."
    Public Const CopyRightFrom2019 As String = "Copyright © 2024 Contoso Ltd."
    Public Const CopyRightFrom2020 As String = "Copyright © 2024 Contoso Ltd."
    Public Const CopyRightFrom2021 As String = "Copyright © 2024 Contoso Ltd."
    Public Const CopyRightFrom2022 As String = "Copyright © 2024 Contoso Ltd."
    Public Const CopyRightFrom2023 As String = "Copyright © 2024 Contoso Ltd."
    Public Const CopyRightFrom2024 As String = "Copyright © 2024 Contoso Ltd."

#End Region

    ''' <summary>
    ''' The private constructor stops instantiation. Because every member is Const, each value is
    ''' compiled into calling code, so callers must be rebuilt to see any change.
    ''' </summary>
    Private Sub New()
    End Sub

End Class
End Namespace
