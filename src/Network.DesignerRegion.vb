#Region "Imports"

Imports System.ComponentModel
Imports System.Runtime.CompilerServices

#End Region

Partial Public Class Network
    Inherits System.Windows.Forms.Form

#Region "Designer"

#End Region

End Class
