Imports System.Threading

Partial Public Class formLD
    Inherits System.Windows.Forms.Form

#Region " attributes "

    'These objects are the main dimensions for Liquid Dream

#Region "Form Controls"

#End Region

#End Region

End Class
