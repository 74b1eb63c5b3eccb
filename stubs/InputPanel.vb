' Stand-in for Microsoft.WindowsCE.Forms.InputPanel, Windows CE's soft keyboard. A desktop has
' no soft keyboard, so this only keeps the Enabled flag the forms set.
Imports System.ComponentModel

Namespace Microsoft.WindowsCE.Forms
    Public Class InputPanel
        Inherits Component

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Enabled() As Boolean
            Get
                Return _Enabled
            End Get
            Set(ByVal Value As Boolean)
                _Enabled = Value
            End Set
        End Property
        Private _Enabled As Boolean
    End Class
End Namespace
