Imports raltadex.Layout
Imports System.IO
Imports System.Security.Cryptography

Namespace Strategies
Friend Interface SiteMap

    ''' <summary>
    ''' Build a sitemap which references all media resources links.
    ''' </summary>
    ''' <remarks>The site map is built relative to the hml file.</remarks>
    Sub Build()

    ''' <summary>
    ''' Read-only location that the sitemap is built for.
    ''' </summary>
    ReadOnly Property Directory As String

End Interface
End Namespace
