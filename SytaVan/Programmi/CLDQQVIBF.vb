''' <summary>
''' Data access of the document viewer (BDQQVIBF). The viewer reads its documents and categories
''' through the Business File framework, so it has no queries of its own.
''' </summary>
Public Class CLDQQVIBF

    Inherits CLD__BASE

End Class
