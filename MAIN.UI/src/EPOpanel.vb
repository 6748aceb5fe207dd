''' <summary>
''' Subclasses the Windows Forms Panel without adding or overriding any members.
''' </summary>
Public Class EPOpanel
    Inherits System.Windows.Forms.Panel
End Class
