' Keeps one application-wide TopMost flag that callers read and set without creating an instance.
Imports System.Windows.Forms

Public Class SharedVariables
    ' Shared Properties
   Private Shared pTopMost As Boolean = False
    Public Shared Property TopMost() As Boolean
        Get

            Return pTopMost

        End Get
        Set(ByVal value As Boolean)

            pTopMost = value

        End Set
    End Property

End Class
